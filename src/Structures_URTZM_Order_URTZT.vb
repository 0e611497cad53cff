' Builds the Oracle SELECT text for table URTZT and the ORDER BY text for the URTZM query, and
' gives the temporary DataTables their key columns. subMake_SQL_URTZT drives the URTZT side. It
' first adds key columns to mdtbDataT and gdtbOutTableT, then resets the head, item, from, where
' and order pieces. It then has subURTZT_Item, subURTZT_Where and subURTZT_Order append to those
' pieces and joins them into mstrSQLT. The selected columns and the conditions come from the
' shared arrays gPara取得T and gPara基本, and both ORDER BY builders read the shared sort codes
' mintOrder(1..mintOrder_Max). Every piece is built only by appending, so each needs its starting
' text set before its builder runs.
Imports VB = Microsoft.VisualBasic
Imports clsCommDB
Imports System.Data.OracleClient

Partial Public Class mFrmモニター明細
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-criterion settings held in gPara基本; the URTZT where builder reads only blnWhereFlag and
    ''' the numeric range lngFrom to lngTo, where From equal to To asks for one exact value.
    ''' </summary>
    Public Structure 基本項目
        Dim intOrderBy As Integer       'ORDER BY項目(数値)
        Dim blnWhereFlag As Boolean     'WHERE条件有りフラグ
        Dim lngFrom As Long             'firststring 数値⇒数値
        Dim lngTo As Long               'Laststring  数値⇒数値
        Dim strFrom As String           'firststring 文字⇒文字
        Dim strTo As String             'Laststring  文字⇒文字
    End Structure

    ''' <summary>
    ''' Per-column flag held in gPara取得T; a set flag makes subURTZT_Item select that index's column,
    ''' and the flag at C_商品 switches the temporary table key to the version that includes GYO.
    ''' </summary>
    Public Structure 取得項目
        Dim blnGetFlag As Boolean       '指定指定フラグ
    End Structure


    '===============================================================================================
    '処  理  名：指定項目ORDER設定(URTZM)
    '関  数  名：Sub subURTZM_Order()
    '機      能：指定項目の取得
    '返  り  値：なし
    '===============================================================================================
    Private Sub subURTZM_Order()


        '指定指定項目の返却
        For i As Integer = 1 To mintOrder_Max

            ' Turns each sort code in mintOrder(1..mintOrder_Max) into a URTZM column, keeping the
            ' user's order; aliases B, C and D refer to other tables joined in the URTZM query.
            ' Codes with an empty branch, such as 16, 19 or 34, or with no branch at all, add
            ' nothing. The method only appends, so mstrSQLM_Order must already hold the start of
            ' the clause.
            Select Case mintOrder(i)
                Case 1
                    mstrSQLM_Order &= " A.S_DATE , "
                Case 2
                    mstrSQLM_Order &= " A.UTIME  , "
                Case 3
                    mstrSQLM_Order &= " A.TENPO  , "
                Case 4
                    mstrSQLM_Order &= " C.GRUP   , "
                Case 5
                    mstrSQLM_Order &= " B.GRUP   , "
                Case 6
                    mstrSQLM_Order &= " A.BUMON  , "
                Case 7
                    mstrSQLM_Order &= " A.SIIRE  , "
                Case 8
                    mstrSQLM_Order &= " A.MAKER  , "
                Case 9
                    mstrSQLM_Order &= " D.CLASS  , "
                Case 10
                    mstrSQLM_Order &= " A.JAN    , "
                Case 11
                    mstrSQLM_Order &= " A.TANTO  , "
                Case 12
                    mstrSQLM_Order &= " A.KYAKU  , "
                Case 13
                    mstrSQLM_Order &= " A.KYKSO  , "
                Case 14
                    mstrSQLM_Order &= " D.SYUKYU , "
                Case 15
                    mstrSQLM_Order &= " A.REGNO  , "
                Case 16

                Case 17
                    mstrSQLM_Order &= " A.TNMTNO , "
                Case 18
                    mstrSQLM_Order &= " A.KUBN   , "
                Case 19

                Case 20

                Case 21
                    mstrSQLM_Order &= " A.TOKUBAI   , "
                Case 22
                    mstrSQLM_Order &= " A.ITAK   , "
                Case 23

                Case 24

                Case 25
                    mstrSQLM_Order &= " A.DDATE   , "
                Case 26

                Case 27

                Case 28

                Case 29

                Case 30
                    mstrSQLM_Order &= " A.KISETU   , "
                Case 31
                    mstrSQLM_Order &= " A.HINBAN  , "
                Case 32
                    mstrSQLM_Order &= " A.COLONO  , "
                Case 33
                    mstrSQLM_Order &= " A.SIZENO  , "
                Case 34

                Case 35
                    mstrSQLM_Order &= " A.COLOR   , "
                Case 36
                    mstrSQLM_Order &= " A.SSIZE   , "
                Case 41
                    mstrSQLM_Order &= " A.SENDFLAG   , "
                Case 43
                    mstrSQLM_Order &= " A.MENKUBN  , "
                Case 44
                    mstrSQLM_Order &= " A.MEN_STATE_CD  , "
            End Select
        Next

        ' Every column above ends with a comma, so this fixed tail closes the list and keeps the
        ' clause valid even when no code matched. For codes 3 then 10 the appended text is
        ' A.TENPO, A.JAN, A.DENP, A.GYO, A.BGYO, and ending on these three columns gives rows that
        ' tie on the chosen keys a fixed order.
        mstrSQLM_Order &= " A.DENP , A.GYO , A.BGYO "

    End Sub

    '===============================================================================================
    '処  理  名：クエリー文の作成（取引マスター）
    '関  数  名：Sub subMake_SQL_URTZT()
    '機      能：クエリー文の作成（取引マスター）
    '返  り  値：なし
    '===============================================================================================
    Private Sub subMake_SQL_URTZT()

        ' The key columns must exist before any row is loaded into mdtbDataT or gdtbOutTableT;
        ' when the C_商品 flag is set the key also includes GYO, so rows that agree on every other
        ' key value but differ in GYO stay distinct.
        If gPara取得T(C_商品).blnGetFlag Then
            subURTZT_Key_9_Set()
        Else
            subURTZT_Key_Set()
        End If

        ' Each piece is reset here because the helper methods below only append; without the
        ' reset, text from an earlier build would carry into this query.
        mstrSQLT = ""
        ' NVL turns a null into 0; all later columns bring their own leading comma, so this column
        ' must stay first in the select list.
        mstrSQLT_Head = " SELECT NVL(A.KAISYA,0) AS KAISYA "
        mstrSQLT_Item = ""
        mstrSQLT_From = " FROM  URTZT A "
        ' Every later condition begins with AND, so this company condition must stay first in the
        ' WHERE text; gintIni会社 is joined in as a number.
        mstrSQLT_Where = " WHERE  A.KAISYA = " & gintIni会社

        ' Normally only rows with DELDATE 0 are read; when gblnURIAG_ERR is set, rows whose
        ' DELDATE is 99999999 are read as well.
        If Not gblnURIAG_ERR Then
            mstrSQLT_Where &= " AND A.DELDATE = 0 "
        Else
            mstrSQLT_Where &= " AND ( A.DELDATE = 0 OR A.DELDATE = 99999999 )"
        End If

        ' Type 0 keeps KUBN values 1, 11, 2 and 12; type 1 keeps KUBN 30 apart from DKUBN 0 and
        ' 28; any other value of gintURTZT_Type adds no type filter.
        Select Case gintURTZT_Type
            Case 0
                mstrSQLT_Where &= "  AND A.KUBN  IN ( 1 , 11 , 2 , 12 ) "
            Case 1
                mstrSQLT_Where &= "  AND A.KUBN = 30 "
                mstrSQLT_Where &= "  AND A.DKUBN <> 0 AND A.DKUBN <> 28 "
        End Select
        ' subURTZT_Order appends after this prefix, so the prefix has to be set before that call.
        mstrSQLT_Order = " ORDER BY "

        ' Each helper writes only its own piece, and the join below fixes the clause order as
        ' SELECT, columns, FROM, WHERE, ORDER BY.
        Call subURTZT_Item()
        Call subURTZT_Where()
        Call subURTZT_Order()

        ' With no flags set, type 0 and no matching sort code, mstrSQLT selects KAISYA and the
        ' eight fixed columns from URTZT A, filtered by company, DELDATE and KUBN, and ordered by
        ' A.DENP alone.
        mstrSQLT = mstrSQLT_Head & mstrSQLT_Item & mstrSQLT_From & mstrSQLT_Where & mstrSQLT_Order

    End Sub

    '===============================================================================================
    '処  理  名：クエリー文取得項目作成（取引マスター）
    '関  数  名：Sub subURTZT_Item()
    '機      能：クエリー文の作成（取引マスター）
    '返  り  値：なし
    '===============================================================================================
    Private Sub subURTZT_Item()

        ' These eight columns, together with KAISYA from the head, are always selected, and they
        ' are exactly the nine columns that subURTZT_Key_Set makes the primary key. GYO, which
        ' subURTZT_Key_9_Set adds to the key, is selected only when gPara取得T(10) is set.
        mstrSQLT_Item &= " ,NVL(A.S_DATE  ,0  )  AS  S_DATE  "
        mstrSQLT_Item &= " ,NVL(A.TENPO   ,0  )  AS  TENPO   "
        mstrSQLT_Item &= " ,NVL(A.REGNO   ,0  )  AS  REGNO   "
        mstrSQLT_Item &= " ,NVL(A.KUBN    ,0  )  AS  KUBN    "
        mstrSQLT_Item &= " ,NVL(A.KYAKU   ,0  )  AS  KYAKU   "
        mstrSQLT_Item &= " ,NVL(A.DDATE   ,0  )  AS  DDATE   "
        mstrSQLT_Item &= " ,NVL(A.DENP    ,0  )  AS  DENP    "
        mstrSQLT_Item &= " ,NVL(A.DKUBN   ,0  )  AS  DKUBN   "

        ' Optional columns follow gPara取得T indices 1 to 60, but only the indices listed below add
        ' a column, so a flag on any other index selects nothing. A null numeric column comes back
        ' as 0, and a null MEMO1, MEMO2 or PGMID as a single space.
        For i As Integer = 1 To 60
            If gPara取得T(i).blnGetFlag Then
                Select Case i
                    Case 7
                        mstrSQLT_Item &= " ,NVL(A.CCD     ,0  )  AS  CCD     "
                    Case 10
                        mstrSQLT_Item &= " ,NVL(A.GYO     ,0  )  AS  GYO     "
                    Case 11
                        mstrSQLT_Item &= " ,NVL(A.TANTO   ,0  )  AS  TANTO   "
                    Case 12
                        mstrSQLT_Item &= " ,NVL(A.KYKSO   ,0  )  AS  KYKSO   "
                    Case 13
                        mstrSQLT_Item &= " ,NVL(A.UTIME   ,0  )  AS  UTIME   "
                    Case 15
                        mstrSQLT_Item &= " ,NVL(A.DATA1   ,0  )  AS  DATA1   "
                    Case 16
                        mstrSQLT_Item &= " ,NVL(A.DATA2   ,0  )  AS  DATA2   "
                    Case 17
                        mstrSQLT_Item &= " ,NVL(A.DATA3   ,0  )  AS  DATA3   "
                    Case 18
                        mstrSQLT_Item &= " ,NVL(A.DATA4   ,0  )  AS  DATA4   "
                    Case 19
                        mstrSQLT_Item &= " ,NVL(A.DATA5   ,0  )  AS  DATA5   "
                    Case 20
                        mstrSQLT_Item &= " ,NVL(A.DATA6   ,0  )  AS  DATA6   "
                    Case 21
                        mstrSQLT_Item &= " ,NVL(A.DATA7   ,0  )  AS  DATA7   "
                    Case 22
                        mstrSQLT_Item &= " ,NVL(A.DATA8   ,0  )  AS  DATA8   "
                    Case 23
                        mstrSQLT_Item &= " ,NVL(A.DATA9   ,0  )  AS  DATA9   "
                    Case 24
                        mstrSQLT_Item &= " ,NVL(A.DATA10  ,0  )  AS  DATA10  "
                    Case 25
                        mstrSQLT_Item &= " ,NVL(A.DATA11  ,0  )  AS  DATA11  "
                    Case 26
                        mstrSQLT_Item &= " ,NVL(A.DATA12  ,0  )  AS  DATA12  "
                    Case 27
                        mstrSQLT_Item &= " ,NVL(A.DATA13  ,0  )  AS  DATA13  "
                    Case 28
                        mstrSQLT_Item &= " ,NVL(A.MEMO1   ,' ')  AS  MEMO1   "
                    Case 29
                        mstrSQLT_Item &= " ,NVL(A.MEMO2   ,' ')  AS  MEMO2   "
                    Case 30
                        mstrSQLT_Item &= " ,NVL(A.SETDATE ,0  )  AS  SETDATE "
                    Case 31
                        mstrSQLT_Item &= " ,NVL(A.HENDATE ,0  )  AS  HENDATE "
                    Case 32
                        mstrSQLT_Item &= " ,NVL(A.DELDATE ,0  )  AS  DELDATE "
                    Case 33
                        mstrSQLT_Item &= " ,NVL(A.KOSDATE ,0  )  AS  KOSDATE "
                    Case 34
                        mstrSQLT_Item &= " ,NVL(A.KOSTIME ,0  )  AS  KOSTIME "
                    Case 35
                        mstrSQLT_Item &= " ,NVL(A.TNMTNO  ,0  )  AS  TNMTNO  "
                    Case 36
                        mstrSQLT_Item &= " ,NVL(A.PGMID   ,' ')  AS  PGMID   "
                    Case Else
                End Select
            End If
        Next

    End Sub

    '===============================================================================================
    '処  理  名：クエリー文（Where項目）作成（取引マスター）
    '関  数  名：Sub subURTZT_Where()
    '機      能：クエリー文の作成（取引マスター）
    '返  り  値：なし
    '===============================================================================================
    Private Sub subURTZT_Where()
        ' Adds one AND condition for each flagged criterion in gPara基本(1..30). Most criteria
        ' follow one rule: From equal to To gives an equality test, From 0 with To at or above the
        ' field's all-nines limit gives no test because that range covers everything, and any
        ' other range gives BETWEEN. For the store criterion, 3 to 3 adds A.TENPO = 3, 0 to 99999
        ' adds nothing, and 1 to 50 adds BETWEEN 1 AND 50. llngFrom and llngTo hold the combined
        ' bounds built for criterion 2.
        Dim llngFrom As Long
        Dim llngTo As Long

        '指定指定項目の返却
        For i As Integer = 1 To 30

            With gPara基本(i)

                ' Unflagged criteria add nothing, and neither do flagged criteria whose branch is
                ' empty, such as 4 to 10, 30 or any index with no branch.
                If .blnWhereFlag Then
                    Select Case i
                        Case 30 '営業所

                        ' When criterion 2 is also flagged, criterion 2 filters date and time
                        ' together, so no separate date test is added here.
                        Case 1 '売上日
                            If gPara基本(2).blnWhereFlag Then
                            Else
                                If .lngFrom = .lngTo Then
                                    mstrSQLT_Where &= "  AND  A.S_DATE = " & .lngFrom
                                Else
                                    If .lngFrom = 0 And .lngTo >= 99999999 Then
                                    Else
                                        mstrSQLT_Where &= "  AND  A.S_DATE BETWEEN " & .lngFrom & " AND " & .lngTo
                                    End If
                                End If
                            End If
                        Case 2 '時計
                            ' If criterion 1 is not flagged, a time range on its own adds no
                            ' condition.
                            If gPara基本(1).blnWhereFlag Then
                                ' Date and time are merged into one number as date times 1000000
                                ' plus time. With date bounds 12 and 13 and times 93000 and
                                ' 170000, the range is 12093000 to 13170000. That range is one
                                ' continuous span from the start time on day 12 to the end time on
                                ' day 13, not a daily time window, and the SQL applies the same
                                ' formula to S_DATE and UTIME.
                                llngFrom = (gPara基本(1).lngFrom * 1000000) + .lngFrom
                                llngTo = (gPara基本(1).lngTo * 1000000) + .lngTo
                                mstrSQLT_Where &= "  AND  (A.S_DATE * 1000000) + A.UTIME  BETWEEN " & llngFrom & " AND " & llngTo
                            End If
                        Case 3 '店舗
                            If .lngFrom = .lngTo Then
                                mstrSQLT_Where &= "  AND  A.TENPO = " & .lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 99999 Then
                                Else
                                    mstrSQLT_Where &= "  AND  A.TENPO  BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If
                        Case 4 '売場

                        Case 5 '品種

                        Case 6 '部門

                        Case 7 '仕入先

                        Case 8 'メーカー

                        Case 9 '品番分類

                        Case 10 '品番

                        Case 11 '担当者
                            ' The all-nines limit depends on the field: 13 digits for TANTO, KYAKU
                            ' and TNMTNO, 8 for S_DATE, DDATE and DENP, 5 for TENPO, 4 for REGNO,
                            ' 3 for KYKSO and DKUBN, 2 for KUBN and 1 for DATA13. A range from 0
                            ' up to any smaller To still filters.
                            If .lngFrom = .lngTo Then
                                mstrSQLT_Where &= "  AND  A.TANTO = " & .lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 9999999999999 Then
                                Else
                                    mstrSQLT_Where &= "  AND  A.TANTO BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If
                        Case 12 '客
                            ' When mblnKMFFree is set, the customer range is ignored and the
                            ' prepared text mstrWhereInKMF is placed directly after A.KYAKU, so
                            ' that text must complete the predicate on its own.
                            If mblnKMFFree Then
                                mstrSQLT_Where &= "  AND  A.KYAKU  " & mstrWhereInKMF
                            Else
                                If .lngFrom = .lngTo Then
                                    mstrSQLT_Where &= "  AND  A.KYAKU = " & .lngFrom
                                Else
                                    If .lngFrom = 0 And .lngTo >= 9999999999999 Then
                                    Else
                                        mstrSQLT_Where &= "  AND  A.KYAKU BETWEEN " & .lngFrom & " AND " & .lngTo
                                    End If
                                End If
                            End If


                        Case 13 '区分
                            If .lngFrom = .lngTo Then
                                mstrSQLT_Where &= "  AND  A.KYKSO = " & .lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 999 Then
                                Else
                                    mstrSQLT_Where &= "  AND  A.KYKSO BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case 14 '配送先

                        Case 15 '伝票№
                            If .lngFrom = .lngTo Then
                                ' NVL makes a null REGNO compare as 0, so a request for exactly 0
                                ' also returns rows with no REGNO; the later NVL conditions behave
                                ' the same way.
                                mstrSQLT_Where &= "  AND  NVL(A.REGNO, 0) = " & .lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 9999 Then
                                Else
                                    mstrSQLT_Where &= "  AND  NVL(A.REGNO, 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case 16 '枝番

                        Case 17 'T№

                            If .lngFrom = .lngTo Then
                                mstrSQLT_Where &= "  AND  NVL(A.TNMTNO , 0) = " & .lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 9999999999999 Then
                                Else
                                    mstrSQLT_Where &= "  AND  NVL(A.TNMTNO , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case 18 '区分
                            If .lngFrom = .lngTo Then
                                mstrSQLT_Where &= "  AND  NVL(A.KUBN , 0) = " & .lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 99 Then
                                Else
                                    mstrSQLT_Where &= "  AND  NVL(A.KUBN , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case 19 '入力

                        Case 20 '伝票番号
                            If .lngFrom = .lngTo Then
                                mstrSQLT_Where &= "  AND  NVL(A.DENP , 0) = " & .lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 99999999 Then
                                Else
                                    mstrSQLT_Where &= "  AND  NVL(A.DENP , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case 21 '特売


                        Case 22 '板区分

                        Case 23

                        Case 24

                        Case 25 '納品日
                            If .lngFrom = .lngTo Then
                                mstrSQLT_Where &= "  AND  NVL(A.DDATE , 0) = " & .lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 99999999 Then
                                Else
                                    mstrSQLT_Where &= "  AND  NVL(A.DDATE , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case 26

                        Case 27

                        Case 28 'DKUBN
                            If .lngFrom = .lngTo Then
                                mstrSQLT_Where &= "  AND  NVL(A.DKUBN , 0) = " & .lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 999 Then
                                Else
                                    mstrSQLT_Where &= "  AND  NVL(A.DKUBN, 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case 29 '行№
                            If .lngFrom = .lngTo Then
                                ' Criterion 29 filters column DATA13, with an upper limit of 9.
                                mstrSQLT_Where &= "  AND  NVL(A.DATA13 , 0) = " & .lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 9 Then
                                Else
                                    mstrSQLT_Where &= "  AND  NVL(A.DATA13 , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case Else
                    End Select
                End If
            End With
        Next

    End Sub

    '===============================================================================================
    '処  理  名：クエリー文(Order項目)作成（取引マスター）
    '関  数  名：Sub subURTZT_Order()
    '機      能：クエリー文（Order項目）の作成（取引マスター）
    '返  り  値：なし
    '===============================================================================================
    Private Sub subURTZT_Order()

        '指定指定項目の返却
        For i As Integer = 1 To mintOrder_Max

            ' Maps the same sort codes as subURTZM_Order onto URTZT, which holds only some of
            ' those columns. Codes with no column here, such as 4 to 10, 29 or 30, add nothing, so
            ' URTZT rows can be sorted by fewer keys than URTZM rows. mstrSQLT_Order must already
            ' hold the ORDER BY prefix set in subMake_SQL_URTZT.
            Select Case mintOrder(i)
                Case 29
                Case 30

                Case 1
                    mstrSQLT_Order &= " A.S_DATE , "
                Case 2
                    mstrSQLT_Order &= " A.UTIME  , "
                Case 3
                    mstrSQLT_Order &= " A.TENPO  , "
                Case 4
                Case 5
                Case 6
                Case 7
                Case 8
                Case 9
                Case 10
                Case 11
                    mstrSQLT_Order &= " A.TANTO  , "
                Case 12
                    mstrSQLT_Order &= " A.KYAKU  , "
                Case 13
                    mstrSQLT_Order &= " A.KYKSO  , "
                Case 14
                Case 15
                    mstrSQLT_Order &= " A.REGNO  , "
                Case 16
                Case 17
                    mstrSQLT_Order &= " A.TNMTNO , "
                Case 18
                    mstrSQLT_Order &= " A.KUBN   , "
                Case 19
                Case 20
                Case 21
                Case 22
                Case 23
                Case 24
                Case 25
                    mstrSQLT_Order &= " A.DDATE , "
                Case 26
                Case 27
                Case 28
            End Select

        Next

        ' This closes the trailing comma and adds a final key; with codes 3 and 11 the clause
        ' becomes ORDER BY A.TENPO, A.TANTO, A.DENP, and with no matching code it is ORDER BY
        ' A.DENP alone.
        mstrSQLT_Order &= " A.DENP  "

    End Sub

    '===============================================================================================
    '処  理  名：一時テーブルのキー設定（取引マスター）
    '関  数  名：Sub subURTZT_Key_Set()
    '機      能：一時テーブルのキー設定（取引マスター）
    '返  り  値：なし
    '===============================================================================================
    Private Sub subURTZT_Key_Set()
        ' Gives mdtbDataT and gdtbOutTableT the same nine typed columns and makes them the primary
        ' key, so adding a row whose key values match an existing row raises a constraint error.
        ' Adding a column name that a table already has throws, so this must run only on tables
        ' that lack these columns. One array is filled for each table in turn.
        Dim column(8) As DataColumn

        '売上日付
        '時計
        '店舗
        '伝票№
        '区分
        '客
        '納品日付
        '伝票№
        'DKUBN

        column(0) = mdtbDataT.Columns.Add("KAISYA", GetType(Integer))
        column(1) = mdtbDataT.Columns.Add("S_DATE", GetType(Integer))
        column(2) = mdtbDataT.Columns.Add("TENPO", GetType(Integer))
        column(3) = mdtbDataT.Columns.Add("REGNO", GetType(Integer))
        column(4) = mdtbDataT.Columns.Add("KUBN", GetType(Integer))
        ' KYAKU is the only Long key column; the where builder's customer limit 9999999999999 is
        ' far above the Integer maximum of 2147483647.
        column(5) = mdtbDataT.Columns.Add("KYAKU", GetType(Long))     '14桁
        column(6) = mdtbDataT.Columns.Add("DDATE", GetType(Integer))
        column(7) = mdtbDataT.Columns.Add("DENP", GetType(Integer))
        column(8) = mdtbDataT.Columns.Add("DKUBN", GetType(Integer))
        mdtbDataT.PrimaryKey = column

        ' gdtbOutTableT gets the identical key, so both tables treat the same rows as duplicates.
        column(0) = gdtbOutTableT.Columns.Add("KAISYA", GetType(Integer))
        column(1) = gdtbOutTableT.Columns.Add("S_DATE", GetType(Integer))
        column(2) = gdtbOutTableT.Columns.Add("TENPO", GetType(Integer))
        column(3) = gdtbOutTableT.Columns.Add("REGNO", GetType(Integer))
        column(4) = gdtbOutTableT.Columns.Add("KUBN", GetType(Integer))
        column(5) = gdtbOutTableT.Columns.Add("KYAKU", GetType(Long))     '14桁
        column(6) = gdtbOutTableT.Columns.Add("DDATE", GetType(Integer))
        column(7) = gdtbOutTableT.Columns.Add("DENP", GetType(Integer))
        column(8) = gdtbOutTableT.Columns.Add("DKUBN", GetType(Integer))
        gdtbOutTableT.PrimaryKey = column

        ' mstrSORT names the key columns in key order as a sort string.
        mstrSORT = "KAISYA ,S_DATE ,TENPO ,REGNO ,KUBN ,KYAKU ,DDATE ,DENP ,DKUBN "


    End Sub

    '===============================================================================================
    '処  理  名：一時テーブルのキー設定（取引マスター）
    '関  数  名：Sub subURTZT_Key_9_Set()
    '機      能：一時テーブルのキー設定（取引マスター）
    '返  り  値：なし
    '===============================================================================================
    Private Sub subURTZT_Key_9_Set()
        ' Works like subURTZT_Key_Set but places GYO between DENP and DKUBN, making ten key
        ' columns. Rows that agree on every other key value but differ in GYO therefore stay
        ' distinct. The select list includes GYO only when gPara取得T(10) is set.
        Dim column(9) As DataColumn

        '売上日付
        '時計
        '店舗
        '伝票№
        '区分
        '客
        '納品日付
        '伝票№
        '行№
        'DKUBN

        column(0) = mdtbDataT.Columns.Add("KAISYA", GetType(Integer))
        column(1) = mdtbDataT.Columns.Add("S_DATE", GetType(Integer))
        column(2) = mdtbDataT.Columns.Add("TENPO", GetType(Integer))
        column(3) = mdtbDataT.Columns.Add("REGNO", GetType(Integer))
        column(4) = mdtbDataT.Columns.Add("KUBN", GetType(Integer))
        column(5) = mdtbDataT.Columns.Add("KYAKU", GetType(Long))     '14桁
        column(6) = mdtbDataT.Columns.Add("DDATE", GetType(Integer))
        column(7) = mdtbDataT.Columns.Add("DENP", GetType(Integer))
        column(8) = mdtbDataT.Columns.Add("GYO", GetType(Integer))
        column(9) = mdtbDataT.Columns.Add("DKUBN", GetType(Integer))
        mdtbDataT.PrimaryKey = column

        column(0) = gdtbOutTableT.Columns.Add("KAISYA", GetType(Integer))
        column(1) = gdtbOutTableT.Columns.Add("S_DATE", GetType(Integer))
        column(2) = gdtbOutTableT.Columns.Add("TENPO", GetType(Integer))
        column(3) = gdtbOutTableT.Columns.Add("REGNO", GetType(Integer))
        column(4) = gdtbOutTableT.Columns.Add("KUBN", GetType(Integer))
        column(5) = gdtbOutTableT.Columns.Add("KYAKU", GetType(Long))     '14桁
        column(6) = gdtbOutTableT.Columns.Add("DDATE", GetType(Integer))
        column(7) = gdtbOutTableT.Columns.Add("DENP", GetType(Integer))
        column(8) = gdtbOutTableT.Columns.Add("GYO", GetType(Integer))
        column(9) = gdtbOutTableT.Columns.Add("DKUBN", GetType(Integer))
        gdtbOutTableT.PrimaryKey = column

        ' The sort string places GYO in the same position it holds in the key.
        mstrSORT = "KAISYA ,S_DATE ,TENPO ,REGNO ,KUBN ,KYAKU ,DDATE ,DENP ,GYO ,DKUBN "


    End Sub

End Class
