' Builds and runs the Oracle queries that fill the detail and total tables of this monitor form.
' subMain_Syori drives the work: subORDER_Get first turns the sort priorities in gPara基本 into the
' mintOrder array, then a table-specific builder assembles mstrSQLM from five module-level string
' parts (Head, Item, From, Where, Order), and FncDATA_GetM or FncDATA_GetT runs it into mdtbDataM
' or mdtbDataT. The join helpers append to the From and Where parts and set mblnTable flags, which
' subTable_Chk_Clear resets before each build. Failures are reported through the log, gblnCancel
' and a -1 return rather than by throwing.
Partial Public Class mFrmモニター明細
    Inherits System.Windows.Forms.Form

    '---テーブルの取得

    '---どこ処理を行うか(明細や合計)

    '---基本

    '---取得


    '---接続

    '---OrderBy

#Region " OrderBY "

    ''' <summary>
    ''' Appends one sort column per priority slot, from 1 up to mintOrder_Max. Each slot holds an
    ''' item number from gPara基本, not a column. Item numbers with no text here (2, 12, 13, 15, 16
    ''' and others) and empty slots (0) add nothing. Items 19 and 40 add the same column. Example:
    ''' mintOrder(1)=3, mintOrder(2)=1 gives " A.TENPO  ,  A.S_DATE ,  A.DENP , A.SEQ , A.GYO ,
    ''' A.BGYO ". The caller must already have set mstrSQLM_Order to " ORDER BY ".
    ''' </summary>
    Private Sub subIDOTZ_Order()
        Dim intCnt As Integer

        For intCnt = 1 To mintOrder_Max
            Select Case mintOrder(intCnt)
                Case 1      '---日付
                    mstrSQLM_Order &= " A.S_DATE , "
                Case 2      '---移動№
                Case 3      '---場所（店）
                    mstrSQLM_Order &= " A.TENPO  , "
                Case 4      '---場所（ｸﾞﾙｰﾌﾟ）
                    ' Columns qualified with B, C or D are valid only if the matching join has
                    ' been added to the From and Where parts.
                    mstrSQLM_Order &= " C.GRUP   , "
                Case 5      '---場所（ｶﾃｺﾞﾘ）
                    mstrSQLM_Order &= " B.GRUP   , "
                Case 6      '---場所（部門）
                    mstrSQLM_Order &= " A.BUMON  , "
                Case 7      '---仕入先
                    mstrSQLM_Order &= " A.SIIRE  , "
                Case 8      '---ﾒｰｶｰ
                    mstrSQLM_Order &= " A.MAKER  , "
                Case 9      '---分類
                    mstrSQLM_Order &= " D.CLASS  , "
                Case 10     '---品番
                    mstrSQLM_Order &= " A.JAN    , "
                Case 11     '---担当者
                    mstrSQLM_Order &= " A.TANTO  , "
                Case 12     '---区分
                Case 13     '---入力区分
                Case 14     '---周期
                    mstrSQLM_Order &= " D.SYUKYU , "
                Case 15     '---No.
                Case 16     '---営業№
                Case 17     '---転筆№
                    mstrSQLM_Order &= " A.TNMTNO , "
                Case 18     '---変更区分１
                    mstrSQLM_Order &= " A.KUBN   , "
                Case 19     '---転送区分
                    mstrSQLM_Order &= " A.FRKUBN   , "
                Case 20     '---日付２
                Case 21     '---店移動№
                Case 22     '---仲卸№
                    mstrSQLM_Order &= " A.ITAK  , "
                Case 23     '---仕入先№
                    mstrSQLM_Order &= " A.ATEN  , "
                Case 24     '---臨時ＭＧ
                Case 25     '---訂正日付
                    mstrSQLM_Order &= " A.DDATE  , "
                Case 26     '---日付(当日)
                    mstrSQLM_Order &= " A.NDATE  , "
                Case 27     '---違算№
                Case 28     '---SIGN
                Case 29     '---処理月(帳合)
                Case 30     '---季節№
                    mstrSQLM_Order &= " A.KISETU  , "
                Case 31     '---品番(平変用)
                    mstrSQLM_Order &= " A.HINBAN  , "
                Case 32     '---色№(平変用)
                    mstrSQLM_Order &= " A.COLONO  , "
                Case 33     '---サイズ№
                    mstrSQLM_Order &= " A.SIZENO  , "
                Case 34     '---ＳＯ
                Case 35     '---色(フリー)
                    mstrSQLM_Order &= " A.COLOR   , "
                Case 36     '---サイズ(フリー)
                    mstrSQLM_Order &= " A.SSIZE   , "
                Case 37     '---ＪＡＮサインマーク
                Case 38     '---検収区分
                Case 39     '---売価
                Case 40     '---転送区分
                    mstrSQLM_Order &= " A.FRKUBN  , "
            End Select
        Next

        ' The fixed key columns always close the list. This makes the ORDER BY valid even when no
        ' slot adds anything, and it absorbs the trailing comma each added column leaves.
        mstrSQLM_Order &= " A.DENP , A.SEQ , A.GYO , A.BGYO "
    End Sub

#End Region

#Region " Main_Syori "

    ''' <summary>
    ''' Steps the progress bar from 1 to 6 while the statements are built and run. The return values
    ''' of the data functions are ignored here; a failure is seen only through gblnCancel.
    ''' </summary>
    Private Sub subMain_Syori()
        '-----------------------------------------
        '---メインの処理を行う
        '-----------------------------------------

        pbrsyori.Maximum = 6
        pbrsyori.Value = 1

        ' Must run before any SQL builder, because the ORDER BY is built from mintOrder.
        subORDER_Get()

        pbrsyori.Value = 2
        ' Lets the form repaint the progress bar before the query may block the UI thread.
        Application.DoEvents()

        If gblnGeT明細 Then
            '---明細を処理（メインデーターの取得）
            Select Case gintTABLE
                Case 36 '--- ＳＩＴＺＭの作成
                    subMake_SQL_SITZM()
                Case 34 '--- ＵＲＴＺＭの作成
                    subMake_SQL_URTZM()
                Case 38 '--- ＩＤＯＴＺの作成
                    subMake_SQL_IDOTZ()
                Case 32 '--- ＨＡＣＦＬの作成
                    subMake_SQL_HACFL()
                Case 33 '--- ＨＡＣＹＵの作成
                    subMake_SQL_HACYU()
                Case 331 '--- ＨＡＣＹＵ＿ＳＫの作成
                    subMake_SQL_HACYU_SK()
                Case 39 '--- ＴＮＡＴＺの作成
                    subMake_SQL_TNATZ()
                Case 71 '-----売価移動用
                    subMake_SQL_TRTZM()
            End Select

            ' Runs whatever mstrSQLM holds. If gintTABLE matched none of the cases above, no
            ' builder ran and the statement is left over from earlier.
            FncDATA_GetM()  '---データ取得
        End If

        pbrsyori.Value = 4

        ' Totals are built only for tables 36, 34 and 71; for any other table this block does
        ' nothing.
        If gblnGet合計 Then
            '---合計を処理（合計データーの取得）
            Select Case gintTABLE
                Case 36 '--- ＳＩＴＺＭの作成
                    subMake_SQL_SITZT()
                    FncDATA_GetT()  '---データ取得
                Case 34 '--- ＵＲＴＺＭの作成
                    subMake_SQL_URTZT()
                    FncDATA_GetT()  '---データ取得
                Case 71 '-----売価移動用
                    subMake_SQL_TRTZT()
                    FncDATA_GetT()  '---データ取得
            End Select
        End If

        pbrsyori.Value = 6

    End Sub

#End Region

#Region " テーブルの結合 "

    ''' <summary>
    ''' Adds BUMON as alias B using Oracle's (+) outer-join syntax, so rows of A with no matching
    ''' department are still returned, with null B columns.
    ''' </summary>
    Private Sub subBUMON_Add()
        '------------------------
        '---部門を結合
        '------------------------

        mstrSQLM_From &= " , BUMON B "
        mstrSQLM_Where &= "  AND  A.KAISYA = B.KAISYA(+) "
        mstrSQLM_Where &= "  AND  A.BUMON = B.CD(+) "

        mblnTable(1) = True
    End Sub

    ''' <summary>
    ''' Joins BUNRI as C on B.GRUP. It depends on alias B, so subBUMON_Add must already have run in
    ''' the same build.
    ''' </summary>
    Private Sub subBUNRI_Add()
        '------------------------
        '---分類を結合
        '------------------------

        mstrSQLM_From &= " , BUNRI C "
        mstrSQLM_Where &= "  AND  B.KAISYA = C.KAISYA(+) "
        mstrSQLM_Where &= "  AND  B.GRUP  = C.CD(+) "

        mblnTable(2) = True
    End Sub

    ''' <summary>
    ''' Outer-joins SYOHN as D on company, store and JAN code together, so a product row only
    ''' matches for the same store as the detail row.
    ''' </summary>
    Private Sub subSYOHN_Add()
        '------------------------
        '---商品を結合
        '------------------------

        mstrSQLM_From &= " , SYOHN D "
        mstrSQLM_Where &= "  AND  A.KAISYA = D.KAISYA(+) "
        mstrSQLM_Where &= "  AND  A.TENPO = D.TENPO(+) "
        mstrSQLM_Where &= "  AND  A.JAN = D.CD(+) "

        mblnTable(3) = True
    End Sub

#End Region

#Region " ﾃｰﾌﾞﾙﾁｪｯｸ用のＦＬＡＧを全てクリアー "

    ''' <summary>
    ''' Runs at the start of each build, right after the From and Where parts are reset. This keeps
    ''' flags set while building an earlier statement from describing the new one. Slots 1 to C_商品
    ''' are cleared, which covers the indexes 1 to 3 used by the join helpers.
    ''' </summary>
    Private Sub subTable_Chk_Clear()
        '------------------------------------------------------------------
        '---部門や分類等のテーブルチェックようのフラグを一旦全てクリアー
        '------------------------------------------------------------------
        Dim intcnt As Integer

        For intcnt = 1 To C_商品
            mblnTable(intcnt) = False
        Next
    End Sub

#End Region

#Region " OrderByの取得(配列に) "

    ''' <summary>
    ''' For each gPara基本 item with a nonzero intOrderBy, stores the item's index at that priority
    ''' and raises mintOrder_Max. Example: item 3 at priority 1 and item 1 at priority 2 give
    ''' mintOrder(1)=3, mintOrder(2)=1 and a maximum of 2. If two items share a priority, the later
    ''' index overwrites the earlier one. The array and the maximum are not reset here; slots are
    ''' only overwritten and the maximum only grows.
    ''' </summary>
    Private Sub subORDER_Get()
        Dim intCnt As Integer

        For intCnt = 1 To UBound(gPara基本)
            With gPara基本(intCnt)
                If .intOrderBy <> 0 Then
                    mintOrder(.intOrderBy) = intCnt
                    If .intOrderBy > mintOrder_Max Then
                        mintOrder_Max = .intOrderBy
                    End If
                End If
            End With
        Next
    End Sub

#End Region

#Region " データーの読込み(MZDAT) "

    ''' <summary>
    ''' Runs mstrSQLM through the shared gcmdMate on gcnnMate and loads the reader into mdtbDataM.
    ''' Unlike FncDATA_GetT, the table is not cleared first, so rows already in it remain. The
    ''' returned count is the table's total, which can exceed the rows read now.
    ''' </summary>
    Private Function FncDATA_GetM() As Integer
        '-----------------------------------
        'Return 0    取得ゼロ
        '       1〜  取得件数
        '      -1    エラー
        '-----------------------------------
        Dim drData As OracleClient.OracleDataReader = Nothing

        Try

            With gcmdMate
                .CommandText = mstrSQLM
                .Connection = gcnnMate
            End With

            drData = gcmdMate.ExecuteReader

            mdtbDataM.Load(drData, LoadOption.PreserveChanges)

            FncDATA_GetM = mdtbDataM.Rows.Count
        Catch objExcept As Exception
            ' Logs the failing SQL text, then sets the shared cancel flag and returns -1. The
            ' reader is closed only if it was opened before the failure.
            gobjCommDB.psbログ出力ERR("," & gstrPGMID, mstrSQLM, Nothing)
            gblnCancel = True
            FncDATA_GetM = -1
            If drData IsNot Nothing AndAlso drData.IsClosed = False Then drData.Close()
            Exit Function
        End Try

        '---クリーズ
        drData.Close()

    End Function

    ''' <summary>
    ''' Same flow as FncDATA_GetM, but uses mstrSQLT and mdtbDataT.
    ''' </summary>
    Private Function FncDATA_GetT() As Integer
        '-----------------------------------
        'Return 0    取得ゼロ
        '       1〜  取得件数
        '      -1    エラー
        '-----------------------------------
        Dim drData As OracleClient.OracleDataReader = Nothing

        Try

            With gcmdMate
                .CommandText = mstrSQLT
                .Connection = gcnnMate
            End With

            drData = gcmdMate.ExecuteReader

            ' Clearing before Load makes the returned count exactly the rows read by this query.
            mdtbDataT.Clear()
            mdtbDataT.Load(drData, LoadOption.PreserveChanges)

            FncDATA_GetT = mdtbDataT.Rows.Count
        Catch objExcept As Exception

            gobjCommDB.psbログ出力ERR("," & gstrPGMID, mstrSQLT, Nothing)
            gblnCancel = True
            FncDATA_GetT = -1
            If drData IsNot Nothing AndAlso drData.IsClosed = False Then drData.Close()
            Exit Function
        End Try

        '---クリーズ
        drData.Close()

    End Function

#End Region

#Region " ＳＩＴＺＭのＳＱＬ作成 "

    ''' <summary>
    ''' Resets every SQL part, so nothing from an earlier table's statement leaks into this one.
    ''' </summary>
    Private Sub subMake_SQL_SITZM()

        mstrSQLM = ""

        ' KAISYA is always the first selected column, so every column the Item part adds starts
        ' with a comma.
        mstrSQLM_Head = " SELECT NVL(A.KAISYA,0) AS KAISYA "
        mstrSQLM_Item = ""
        mstrSQLM_From = " FROM  SITZM A "
        ' The company number is concatenated directly into the SQL text.
        mstrSQLM_Where = " WHERE  A.KAISYA = " & gintIni会社
        ' When gblnSIIRE_ERR is False, only rows with DELDATE 0 are read. When it is True, rows
        ' marked 99999999 are included as well.
        If gblnSIIRE_ERR = False Then
            mstrSQLM_Where &= " AND A.DELDATE = 0 "
        Else
            mstrSQLM_Where &= " AND ( A.DELDATE = 0 OR A.DELDATE = 99999999 )"
        End If
        mstrSQLM_Order = " ORDER BY "

        ' Must come before the Item, Where and Order helpers, since any of them may add joins and
        ' set flags.
        Call subTable_Chk_Clear()

        '---素単価の場合は 素(0)、変(2) 店(1) 原(3)
        If gintBaraType = 0 Then
            ' gintBaraType 0 keeps MKUBN 0 and 1; any other value keeps 0 and 2. MKUBN 3 is
            ' excluded either way.
            mstrSQLM_Where &= " AND A.MKUBN IN ( 0 , 1 ) "
        Else
            mstrSQLM_Where &= " AND A.MKUBN IN ( 0 , 2 ) "
        End If

        Call subSITZM_Item()
        Call subSITZM_Where()
        Call subSITZM_Order()

        ' Parts are joined in SQL clause order. Example: " SELECT NVL(A.KAISYA,0) AS KAISYA
        ' ,NVL(A.S_DATE    ,0 )  AS  S_DATE  FROM  SITZM A  WHERE  A.KAISYA = …" followed by the
        ' filters and the ORDER BY.
        mstrSQLM = mstrSQLM_Head & mstrSQLM_Item & mstrSQLM_From & _
                    mstrSQLM_Where & mstrSQLM_Order

    End Sub

    ''' <summary>
    ''' Adds one select column for each gPara取得M index whose blnGetFlag is True. The index-to-column
    ''' mapping is fixed by the cases below. Index 1 and any index with no case (59 to 70, 73 to 94,
    ''' above 98) add nothing. Each value is wrapped in NVL or COALESCE so nulls arrive as 0, or as
    ''' ' ' for text columns. Each alias repeats the column name, so callers can read results by
    ''' name.
    ''' </summary>
    Private Sub subSITZM_Item()
        '-------------------------------
        '---ＳＩＴＺＭの項目を取得
        '-------------------------------
        Dim intCnt As Integer

        For intCnt = 1 To UBound(gPara取得M)
            If gPara取得M(intCnt).blnGetFlag = True Then

                Select Case intCnt
                    Case 2
                        mstrSQLM_Item &= " ,NVL(A.S_DATE    ,0 )  AS  S_DATE "
                    Case 3
                        mstrSQLM_Item &= " ,NVL(A.TENPO     ,0 )  AS  TENPO  "
                    Case 4
                        mstrSQLM_Item &= " ,NVL(A.KUBN      ,0 )  AS  KUBN   "
                    Case 5
                        mstrSQLM_Item &= " ,NVL(A.MKUBN     ,0 )  AS  MKUBN  "
                    Case 6
                        mstrSQLM_Item &= " ,NVL(A.SIIRE     ,0 )  AS  SIIRE  "
                    Case 7
                        mstrSQLM_Item &= " ,NVL(A.SEQ       ,0 )  AS  SEQ    "
                    Case 8
                        mstrSQLM_Item &= " ,NVL(A.DDATE     ,0 )  AS  DDATE  "
                    Case 9
                        mstrSQLM_Item &= " ,NVL(A.DENP      ,0 )  AS  DENP   "
                    Case 10
                        mstrSQLM_Item &= " ,NVL(A.GYO       ,0 )  AS  GYO    "
                    Case 11
                        mstrSQLM_Item &= " ,NVL(A.BGYO      ,0 )  AS  BGYO   "
                    Case 12
                        mstrSQLM_Item &= " ,NVL(A.TANTO     ,0 )  AS  TANTO  "
                    Case 13
                        mstrSQLM_Item &= " ,NVL(A.MAKER     ,0 )  AS  MAKER  "
                    Case 14
                        mstrSQLM_Item &= " ,NVL(A.BUMON     ,0 )  AS  BUMON  "
                    Case 15
                        mstrSQLM_Item &= " ,NVL(A.JAN       ,0 )  AS  JAN    "
                    Case 16
                        mstrSQLM_Item &= " ,NVL(A.TOKUBAI   ,0 )  AS  TOKUBAI"
                    Case 17
                        mstrSQLM_Item &= " ,NVL(A.HAHOU     ,0 )  AS  HAHOU  "
                    Case 18
                        mstrSQLM_Item &= " ,NVL(A.ITAK      ,0 )  AS  ITAK   "
                    Case 19
                        mstrSQLM_Item &= " ,NVL(A.TAXKUBN   ,0 )  AS  TAXKUBN"
                    Case 20
                        mstrSQLM_Item &= " ,NVL(A.KOSU      ,0 )  AS  KOSU   "
                    Case 21
                        mstrSQLM_Item &= " ,NVL(A.DKIN      ,0 )  AS  DKIN   "
                    Case 22
                        mstrSQLM_Item &= " ,NVL(A.DKINS     ,0 )  AS  DKINS  "
                    Case 23
                        mstrSQLM_Item &= " ,NVL(A.DKINN     ,0 )  AS  DKINN  "
                    Case 24
                        mstrSQLM_Item &= " ,NVL(A.UKIN      ,0 )  AS  UKIN   "
                    Case 25
                        mstrSQLM_Item &= " ,NVL(A.UKINS     ,0 )  AS  UKINS  "
                    Case 26
                        mstrSQLM_Item &= " ,NVL(A.UKINN     ,0 )  AS  UKINN  "
                    Case 27
                        mstrSQLM_Item &= " ,NVL(A.DKEI      ,0 )  AS  DKEI   "
                    Case 28
                        mstrSQLM_Item &= " ,NVL(A.DKEIS     ,0 )  AS  DKEIS  "
                    Case 29
                        mstrSQLM_Item &= " ,NVL(A.DKEIN     ,0 )  AS  DKEIN  "
                    Case 30
                        mstrSQLM_Item &= " ,NVL(A.UKEI      ,0 )  AS  UKEI   "
                    Case 31
                        mstrSQLM_Item &= " ,NVL(A.UKEIS     ,0 )  AS  UKEIS  "
                    Case 32
                        mstrSQLM_Item &= " ,NVL(A.UKEIN     ,0 )  AS  UKEIN  "
                    Case 33
                        mstrSQLM_Item &= " ,NVL(A.ZKOSIN    ,0 )  AS  ZKOSIN "
                    Case 34
                        mstrSQLM_Item &= " ,NVL(A.SETDATE   ,0 )  AS  SETDATE"
                    Case 35
                        mstrSQLM_Item &= " ,NVL(A.HENDATE   ,0 )  AS  HENDATE"
                    Case 36
                        mstrSQLM_Item &= " ,NVL(A.DELDATE   ,0 )  AS  DELDATE"
                    Case 37
                        mstrSQLM_Item &= " ,NVL(A.KOSDATE   ,0 )  AS  KOSDATE"
                    Case 38
                        mstrSQLM_Item &= " ,NVL(A.KOSTIME   ,0 )  AS  KOSTIME"
                    Case 39
                        mstrSQLM_Item &= " ,NVL(A.TNMTNO    ,0 )  AS  TNMTNO "
                    ' PGMID is text, so its null default is a single space rather than 0.
                    Case 40
                        'Wd路線複写対応
                        mstrSQLM_Item &= " ,NVL(A.PGMID   , ' ')  AS  PGMID "

                    Case 41
                        mstrSQLM_Item &= " ,NVL(A.HINBAN  , ' ')  AS  HINBAN "
                    Case 42
                        mstrSQLM_Item &= " ,NVL(A.COLONO    ,0 )  AS  COLONO "
                    Case 43
                        mstrSQLM_Item &= " ,NVL(A.SIZENO    ,0 )  AS  SIZENO "
                    Case 44
                        mstrSQLM_Item &= " ,NVL(A.KISETU    ,0 )  AS  KISETU "
                    Case 45
                        mstrSQLM_Item &= " ,NVL(A.KKEI      ,0 )  AS  KKEI   "
                    Case 46
                        mstrSQLM_Item &= " ,NVL(A.KKEIS     ,0 )  AS  KKEIS  "
                    Case 47
                        mstrSQLM_Item &= " ,NVL(A.KKEIN     ,0 )  AS  KKEIN  "
                    Case 48
                        mstrSQLM_Item &= " ,NVL(A.PKEIN     ,0 )  AS  PKEIN  "
                    Case 49
                        mstrSQLM_Item &= " ,NVL(A.NDATE     ,0 )  AS  NDATE  "
                    Case 50
                        mstrSQLM_Item &= " ,NVL(A.HSDATE    ,0 )  AS  HSDATE "
                    Case 51
                        mstrSQLM_Item &= " ,NVL(A.HDENP     ,0 )  AS  HDENP  "
                    Case 52
                        mstrSQLM_Item &= " ,NVL(A.HGYO      ,0 )  AS  HGYO   "
                    Case 53
                        mstrSQLM_Item &= " ,NVL(A.MGYO      ,0 )  AS  MGYO   "
                    Case 54
                        mstrSQLM_Item &= " ,NVL(A.CYOUAI    ,0 )  AS  CYOUAI "

                    ' COLOR and SSIZE are free-text columns and default to a space, unlike the
                    ' numeric COLONO and SIZENO.
                    Case 55
                        mstrSQLM_Item &= " ,NVL(A.COLOR    ,' ' ) AS COLOR "
                    Case 56
                        mstrSQLM_Item &= " ,NVL(A.SSIZE    ,' ' ) AS SSIZE "
                    Case 57
                        mstrSQLM_Item &= " ,NVL(A.SIZEPAT  ,0   ) AS SIZEPAT "
                    Case 58
                        mstrSQLM_Item &= " ,NVL(A.MPOS     ,0   ) AS MPOS  "
                    Case 71
                        mstrSQLM_Item &= " ,NVL(A.WDKIN    ,0   ) AS WDKIN   "      '20040715 売価
                    Case 72
                        mstrSQLM_Item &= " ,NVL(A.SENDFLAG ,0   ) AS SENDFLAG "     '20040729
                    ' Tax columns use COALESCE, which with two arguments gives the same result as
                    ' the NVL used above.
                    Case 95
                        '20140225 消費税増税対応 ADD START
                        mstrSQLM_Item &= " ,COALESCE(A.TAXNO, 0) AS TAXNO "
                        '20140225 消費税増税対応 ADD END
                    Case 96
                        '20140225 消費税増税対応 ADD START
                        mstrSQLM_Item &= " ,COALESCE(A.TAXRATE, 0) AS TAXRATE "
                        '20140225 消費税増税対応 ADD END
                    Case 97
                        '20140225 消費税増税対応 ADD START
                        mstrSQLM_Item &= " ,COALESCE(A.TAXNO_D, 0) AS TAXNO_D "
                        '20140225 消費税増税対応 ADD END
                    Case 98
                        '20140225 消費税増税対応 ADD START
                        mstrSQLM_Item &= " ,COALESCE(A.TAXRATE_D, 0) AS TAXRATE_D "
                        '20140225 消費税増税対応 ADD END
                End Select
            End If
        Next
    End Sub

#End Region

End Class
