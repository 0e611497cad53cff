' Builds Oracle SELECT statements for the HACYU and IDOTZ tables as part of the form class,
' filling the shared fragments mstrSQLM_Head, mstrSQLM_Item, mstrSQLM_From, mstrSQLM_Where and
' mstrSQLM_Order and then joining them into mstrSQLM. Each builder resets the fragments, sets the
' company and deletion filters from global settings, and calls the per-table item, where and order
' routines. Only then does it concatenate the pieces. The column list depends on which entries of
' gPara取得M are flagged.
Imports System.Data.OracleClient
Imports clsCommDB

Partial Public Class mFrmモニター明細
    Inherits System.Windows.Forms.Form

#Region "グローバル定数(クラス内)"
#End Region

#Region "変数設定"
#End Region

#Region "SQL文作成(共通)"
#End Region

#Region "SQL文作成(HACYU_SK)"
    ''' <summary>
    ''' Builds the HACYU query in mstrSQLM. Unlike the IDOTZ builder, it also appends a date-range
    ''' filter taken from gPara基本(1) between the where and order fragments.
    ''' </summary>
    Private Sub subMake_SQL_HACYU_SK()

        mstrSQLM = ""
        ' The SELECT always starts with KAISYA, so every column added to mstrSQLM_Item must begin
        ' with a comma.
        mstrSQLM_Head = " SELECT NVL(A.KAISYA,0) AS KAISYA "

        mstrSQLM_Item = ""

        mstrSQLM_From = " FROM  HACYU A "

        ' The company value is concatenated directly as a literal, not bound as a parameter.
        mstrSQLM_Where = " WHERE  A.KAISYA = " & gintIni会社

        '削除データ取込み 0.取込む 1.取込まない
        If gblnHACYU_ERR = False Then
            ' When gblnHACYU_ERR is False, only rows with DELDATE 0 are read. When it is True,
            ' rows with DELDATE 99999999 are also included.
            mstrSQLM_Where = mstrSQLM_Where & " AND A.DELDATE = 0 "
        Else
            mstrSQLM_Where = mstrSQLM_Where & " AND ( A.DELDATE = 0 OR A.DELDATE = 99999999 )"
        End If

        ' Only the keyword is set here, and the sort columns follow it. If nothing is appended
        ' after it, the statement ends in a bare ORDER BY.
        mstrSQLM_Order = " ORDER BY "

        ' Runs after all fragments are reset and before the item, where and order routines append
        ' to them.
        Call subTable_Chk_Clear()
        '項目
        Call subHACYU_Item()
        Call subHACYU_Where()
        Call subHACYU_Order()

        Dim wstr対象日付 As String
        ' A row passes if S_DATE falls in the range, or SIDATE is 0, or SIDATE falls in the range.
        ' For example, with lngFrom 100 and lngTo 200, a row with S_DATE 50 and SIDATE 0 is kept,
        ' and one with S_DATE 50 and SIDATE 300 is dropped. The outer parentheses keep these ORs
        ' from escaping the preceding ANDs.
        wstr対象日付 = " AND ( ( A.S_DATE BETWEEN " & gPara基本(1).lngFrom & " AND " & gPara基本(1).lngTo & ")" & _
                       " OR A.SIDATE = 0 " & _
                       " OR A.SIDATE BETWEEN " & gPara基本(1).lngFrom & _
                       "      AND " & gPara基本(1).lngTo & ")"

        ' The date filter must sit after the where fragment and before ORDER BY for the statement
        ' to be valid.
        mstrSQLM = mstrSQLM_Head & mstrSQLM_Item & mstrSQLM_From & mstrSQLM_Where & wstr対象日付 & mstrSQLM_Order


    End Sub

#End Region

#Region "SQL文作成(IDOTZ)"
    ''' <summary>
    ''' Builds the IDOTZ query in mstrSQLM using the same fragment fields as the HACYU builder.
    ''' There is no date-range filter; instead it adds an MKUBN filter chosen by gintBaraType.
    ''' </summary>
    Private Sub subMake_SQL_IDOTZ()

        mstrSQLM = ""
        mstrSQLM_Head = " SELECT NVL(A.KAISYA,0) AS KAISYA "

        mstrSQLM_Item = ""

        mstrSQLM_From = " FROM  IDOTZ A "

        ' The flag test here is written the other way round from the HACYU builder, but it has the
        ' same effect.
        mstrSQLM_Where = " WHERE  A.KAISYA = " & gintIni会社

        '削除データ取込み 0.取込む 1.取込まない
        If gblnIDO_ERR = True Then
            ' With gblnIDO_ERR True, rows with DELDATE 0 or 99999999 are read. Otherwise only
            ' DELDATE 0 is read.
            mstrSQLM_Where = mstrSQLM_Where & " AND A.DELDATE IN ( 0 , 99999999 ) "
        Else
            mstrSQLM_Where = mstrSQLM_Where & " AND A.DELDATE = 0 "
        End If

        mstrSQLM_Order = " ORDER BY "

        ' The MKUBN condition below is appended after this call, so it is already in
        ' mstrSQLM_Where when subIDOTZ_Where adds its conditions.
        Call subTable_Chk_Clear()
        '項目
        If gintBaraType = 0 Then
            ' gintBaraType 0 keeps MKUBN values 0 and 1. Any other value, not just 1, keeps 0 and
            ' 2.
            mstrSQLM_Where = mstrSQLM_Where & " AND A.MKUBN IN ( 0 , 1 ) "
        Else
            mstrSQLM_Where = mstrSQLM_Where & " AND A.MKUBN IN ( 0 , 2 ) "
        End If

        Call subIDOTZ_Item()
        Call subIDOTZ_Where()
        Call subIDOTZ_Order()

        ' No date condition is inserted here, so the whole selection rests on the company,
        ' deletion, MKUBN and subIDOTZ_Where conditions.
        mstrSQLM = mstrSQLM_Head & mstrSQLM_Item & mstrSQLM_From & mstrSQLM_Where & mstrSQLM_Order

    End Sub

    ''' <summary>
    ''' Appends one IDOTZ column to mstrSQLM_Item for each flagged index of gPara取得M. The index
    ''' fixes which column is added, so the array order must match these cases.
    ''' </summary>
    Private Sub subIDOTZ_Item()

        Dim i As Integer

        ' Starts at 1, so element 0 of gPara取得M is never looked at.
        For i = 1 To UBound(gPara取得M)

            If gPara取得M(i).blnGetFlag = True Then

                ' Indexes with no case, such as 1 and 52 through 63, add nothing even when
                ' flagged. KAISYA is already in the head, so index 1 is not needed here.
                Select Case i

                    Case 2 '対象日付
                        ' Each column is wrapped so nulls come back as 0 (or a space for text
                        ' columns). For example, flags on 2 and 17 yield S_DATE and JAN after
                        ' KAISYA.
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.S_DATE ,0    )  AS  S_DATE "

                    Case 3 '店舗
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TENPO  ,0   )   AS  TENPO  "

                    Case 4 '新旅窓
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.ATEN   ,0   )   AS  ATEN   "

                    Case 5 '単品訂正区分
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KUBN   ,0   )   AS  KUBN   "

                    Case 6 '昨日移動区分
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MKUBN  ,0   )   AS  MKUBN  "

                    Case 7 '売上日付
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DDATE  ,0   )   AS  DDATE  "

                    Case 8 '移動SEQ
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SEQ    ,0   )   AS  SEQ    "

                    Case 9 '伝票番号
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DENP   ,0   )   AS  DENP   "

                    Case 10 '行番号
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.GYO    ,0   )   AS  GYO    "

                    Case 11 '分類行番号
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.BGYO   ,0   )   AS  BGYO   "

                    Case 12 '担当者
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TANTO  ,0   )   AS  TANTO  "

                    Case 13 '仕入先
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIIRE  ,0   )   AS  SIIRE  "

                    Case 14 'メーカー
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MAKER  ,0   )   AS  MAKER  "

                    Case 15 '売上部門
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.BUMON  ,0   )   AS  BUMON  "

                    Case 16 'A＊B部門
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.ABUMON ,0   )   AS  ABUMON "

                    Case 17 '商品ｺｰﾄﾞ
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.JAN    ,0   )   AS  JAN    "

                    Case 18 'ｲﾝﾀｰ
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.ITAK   ,0   )   AS  ITAK   "

                    Case 19 '消費税区分
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TAXKUBN,0   )   AS  TAXKUBN"

                    Case 20 '個数
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KOSU   ,0   )   AS  KOSU   "

                    Case 21 '売上金額
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKIN   ,0   )   AS  DKIN   "

                    Case 22 '売上値増金額
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKINS  ,0   )   AS  DKINS  "

                    Case 23 '売上移動金額
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKIN   ,0   )   AS  UKIN   "

                    Case 24 '売上値増移動
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKINS  ,0   )   AS  UKINS  "

                    Case 25 '売上原価
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKEI   ,0   )   AS  DKEI   "

                    Case 26 '売上原価値増
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKEIS  ,0   )   AS  DKEIS  "

                    Case 27 '売上原価移動金額
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKEI   ,0   )   AS  UKEI   "

                    Case 28 '売上原価値増移動
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKEIS  ,0   )   AS  UKEIS  "

                    Case 29 '振分区分
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.FRKUBN ,0   )   AS  FRKUBN "

                    Case 30 '作業区分
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SKUBN  ,0   )   AS  SKUBN  "

                    Case 31 '備考
                        ' Text columns default to a single space rather than 0.
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MEMO   ,' ' )   AS  MEMO   "

                    Case 32 'ﾃｽﾄ環境コピー用
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.ZKOSIN ,0   )   AS  ZKOSIN "

                    Case 33 '入力日付
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.NDATE  ,0   )   AS  NDATE  "

                    Case 34 '設定日付
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SETDATE,0   )   AS  SETDATE"

                    Case 35 '変更日付
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.HENDATE,0   )   AS  HENDATE"

                    Case 36 '削除日付
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DELDATE,0   )   AS  DELDATE"

                    Case 37 '更新日付
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KOSDATE,0   )   AS  KOSDATE"

                    Case 38 '更新時間
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KOSTIME,0   )   AS  KOSTIME"

                    Case 39 '取引先元帳番号
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TNMTNO ,0   )   AS  TNMTNO "

                    Case 40 'ﾌﾟﾛｸﾞﾗﾑID
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.PGMID  ,' ' )   AS  PGMID  "

                    Case 41 '前伝票番号
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DENPR  ,0   )   AS  DENPR  "

                    Case 42 '品番 02/10/21
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.HINBAN ,' ' )   AS  HINBAN  "

                    Case 43 '色番 02/10/21
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.COLONO ,0   )   AS  COLONO  "

                    Case 44 'サイズ番 02/10/21
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIZENO ,0   )   AS  SIZENO  "

                    Case 45 '季節 02/10/21
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KISETU ,0   )   AS  KISETU  "

                    Case 46    '/* Add start 2006/12/15 */
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.COLOR    ,' ' ) AS COLOR "
                    Case 47
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SSIZE    ,' ' ) AS SSIZE "
                    Case 48
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIDATE   ,0   ) AS SIDATE "

                    Case 49
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SISEQ    ,0   ) AS SISEQ  "

                    Case 50
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIMGYO   ,0   ) AS SIMGYO "

                    Case 51
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SENDFLAG ,0   ) AS SENDDATE "

                        '/* Add start 2007/6/26 */
                    Case 64
                        ' COALESCE here gives the same null-to-0 result as NVL in the earlier
                        ' cases.
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXNO, 0) AS TAXNO "

                    Case 65
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXRATE, 0) AS TAXRATE "

                    Case 66
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXNO_D, 0) AS TAXNO_D "

                    Case 67
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXRATE_D, 0) AS TAXRATE_D "
                        '/* Add end 2007/6/26 */
                End Select

            End If

        Next

    End Sub
#End Region


End Class
