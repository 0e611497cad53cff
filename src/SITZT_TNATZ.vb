' Builds pieces of Oracle SELECT text for the SITZT and TNATZ tables, and prepares the key columns
' of the DataTables that receive SITZT rows. The routines share form-level string fields: the
' mstrSQLT_* fields for SITZT and the mstrSQLM_* fields for TNATZ. Each routine appends to one
' field, and the head, item, from, where and order parts are later joined into one statement.
' Which columns are selected, filtered and sorted depends on the flag arrays gPara取得T, gPara取得M
' and gPara基本 and on the mintOrder list. subMake_SQL_TNATZ resets every TNATZ field before
' appending, but the SITZT routines only append, so their fields must be prepared before they run.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OracleClient
Imports clsCommDB.clsDB
Imports System.Runtime.InteropServices
Partial Public Class mFrmモニター明細
    Inherits System.Windows.Forms.Form


#Region "変数定義"


#End Region

#Region "SQL取得[ SITZT ]"

    '****************************************************************************************************************
    ' SQL項目Set [SITZT]**************************************************************************************
    '****************************************************************************************************************
    Private Sub subSITZT_Item()

        ' These seven columns are always selected, whatever the flags say. Each fragment begins
        ' with a comma, so the text joined in front of mstrSQLT_Item must already end with a
        ' column. NVL turns a null into 0, so each of these columns reads back as a number.
        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.S_DATE        ,0   ) AS   S_DATE       "
        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TENPO         ,0   ) AS   TENPO        "
        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.KUBN          ,0   ) AS   KUBN         "
        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.SIIRE         ,0   ) AS   SIIRE        "
        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.SEQ           ,0   ) AS   SEQ          "
        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.DDATE         ,0   ) AS   DDATE        "
        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.DENP          ,0   ) AS   DENP         "

        ' Optional columns follow, one per flag slot of gPara取得T. Only slots 9 to 48 match a Case,
        ' so a set flag on slots 1 to 8 or 49 to 60 adds nothing. Columns are appended in slot
        ' order, not in the order the flags were set, so a given set of flags always yields the
        ' same select list.
        For LL As Integer = 1 To 60
            If gPara取得T(LL).blnGetFlag Then
                Select Case LL
                    Case 9
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.GYO           ,0   ) AS   GYO          "
                    Case 10
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TANTO         ,0   ) AS   TANTO        "
                    Case 11
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TKOSU         ,0   ) AS   TKOSU        "
                    Case 12
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TDKEI         ,0   ) AS   TDKEI        "
                    Case 13
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TDKEIS        ,0   ) AS   TDKEIS       "
                    Case 14
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TDKEIN        ,0   ) AS   TDKEIN       "
                    Case 15
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TUKEI         ,0   ) AS   TUKEI        "
                    Case 16
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TUKEIS        ,0   ) AS   TUKEIS       "
                    Case 17
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TUKEIN        ,0   ) AS   TUKEIN       "
                    Case 18
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.SZEI_TAISYO_D ,0   ) AS   SZEI_TAISYO_D"
                    Case 19
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.SZEI_TAISYO_U ,0   ) AS   SZEI_TAISYO_U"
                    Case 20
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.UZEI_TAISYO_D ,0   ) AS   UZEI_TAISYO_D"
                    Case 21
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.UZEI_TAISYO_U ,0   ) AS   UZEI_TAISYO_U"
                    Case 22
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.HZEI_TAISYO_D ,0   ) AS   HZEI_TAISYO_D"
                    Case 23
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.HZEI_TAISYO_U ,0   ) AS   HZEI_TAISYO_U"
                    Case 24
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.NEBIKI        ,0   ) AS   NEBIKI       "
                    Case 25
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.SORYO         ,0   ) AS   SORYO        "
                    Case 26
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TAXKIN        ,0   ) AS   TAXKIN       "
                    Case 27
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.ITAK          ,0   ) AS   ITAK         "
                    Case 28
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.SKEI          ,0   ) AS   SKEI         "
                    Case 29
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TEGATA        ,0   ) AS   TEGATA       "
                    Case 30
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TEDATE        ,0   ) AS   TEDATE       "
                    Case 31
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TESURYO       ,0   ) AS   TESURYO      "
                    Case 32
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.ZAN           ,0   ) AS   ZAN          "
                    Case 33
                        ' MEMO is text, so its null default is a single space rather than 0. PGMID
                        ' at slot 40 follows the same rule.
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.MEMO          ,' ' ) AS   MEMO         "
                    Case 34
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.SETDATE       ,0   ) AS   SETDATE      "
                    Case 35
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.HENDATE       ,0   ) AS   HENDATE      "
                    Case 36
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.DELDATE       ,0   ) AS   DELDATE      "
                    Case 37
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.KOSDATE       ,0   ) AS   KOSDATE      "
                    Case 38
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.KOSTIME       ,0   ) AS   KOSTIME      "
                    Case 39
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TNMTNO        ,0   ) AS   TNMTNO       "
                    Case 40
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.PGMID         ,' ' ) AS   PGMID        "
                    Case 41
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.DENPR         ,0   ) AS   DENPR        "
                    Case 42
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TKKEI         ,0   ) AS   TKKEI        "
                    Case 43
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TKKEIS        ,0   ) AS   TKKEIS       "
                    Case 44
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TKKEIN        ,0   ) AS   TKKEIN       "
                    Case 45
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.SZEI_TAISYO_K ,0   ) AS   SZEI_TAISYO_K "
                    Case 46
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TPKEIN        ,0   ) AS   TPKEIN       "
                    Case 47
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.TAXKKIN        ,0   ) AS   TAXKKIN       "
                    Case 48
                        mstrSQLT_Item = mstrSQLT_Item & " ," & "NVL(A.CYOUAI        ,0   ) AS  CYOUAI "
                End Select
            End If
        Next LL

    End Sub


    '****************************************************************************************************************
    ' 条件Set                                                                              *
    '****************************************************************************************************************
    Private Sub subSITZT_Where()

        ' Each set blnWhereFlag in gPara基本 may add one AND condition. In Visual Basic a Case with
        ' no body does nothing and does not fall into the next Case. Slots 2, 4 to 6, 8 to 10, 12
        ' to 16, 19, 21 to 24, 26 to 28 and 30 are therefore ignored. Only slots 1, 3, 7, 11, 17,
        ' 18, 20, 25 and 29 produce a condition.
        For LL As Integer = 1 To 30
            If gPara基本(LL).blnWhereFlag Then
                Select Case LL
                    Case 30
                    Case 1
                        ' Every active slot follows the same three-way rule, shown here for
                        ' S_DATE. Equal bounds give an equality test: lngFrom = lngTo = 5 appends
                        ' AND A.S_DATE = 5, and 0 with 0 appends = 0 rather than being skipped. A
                        ' lower bound of 0 with an upper bound at or above the column's all-nines
                        ' limit counts as the full range and appends nothing. Any other pair, such
                        ' as 3 and 7, appends BETWEEN 3 AND 7, which includes both ends. The
                        ' bounds are written into the SQL text as literal numbers.
                        If gPara基本(LL).lngFrom = gPara基本(LL).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND " & " A.S_DATE = " & gPara基本(LL).lngFrom
                        Else
                            ' The all-nines limit differs per column: eight digits here and for
                            ' DENP and DDATE, five for TENPO, six for SIIRE, ten for TANTO, four
                            ' for TNMTNO, two for KUBN and one for DENPR. A lower bound of 0 with
                            ' an upper bound below that limit still produces a BETWEEN.
                            If gPara基本(LL).lngFrom = 0 And gPara基本(LL).lngTo >= 99999999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND " & " A.S_DATE BETWEEN " & gPara基本(LL).lngFrom & " AND " & gPara基本(LL).lngTo
                            End If
                        End If
                    Case 2
                    Case 3
                        If gPara基本(LL).lngFrom = gPara基本(LL).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND " & " A.TENPO = " & gPara基本(LL).lngFrom
                        Else
                            If gPara基本(LL).lngFrom = 0 And gPara基本(LL).lngTo >= 99999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND " & " A.TENPO  BETWEEN " & gPara基本(LL).lngFrom & " AND " & gPara基本(LL).lngTo
                            End If
                        End If
                    Case 4
                    Case 5
                    Case 6
                    Case 7
                        If gPara基本(LL).lngFrom = gPara基本(LL).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND " & " A.SIIRE = " & gPara基本(LL).lngFrom
                        Else
                            If gPara基本(LL).lngFrom = 0 And gPara基本(LL).lngTo >= 999999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND " & " A.SIIRE BETWEEN " & gPara基本(LL).lngFrom & " AND " & gPara基本(LL).lngTo
                            End If
                        End If
                    Case 8
                    Case 9
                    Case 10
                    Case 11
                        If gPara基本(LL).lngFrom = gPara基本(LL).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND " & " A.TANTO = " & gPara基本(LL).lngFrom
                        Else
                            If gPara基本(LL).lngFrom = 0 And gPara基本(LL).lngTo >= 9999999999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND " & " A.TANTO BETWEEN " & gPara基本(LL).lngFrom & " AND " & gPara基本(LL).lngTo
                            End If
                        End If
                    Case 12
                    Case 13
                    Case 14
                    Case 15
                    Case 16
                    Case 17
                        If gPara基本(LL).lngFrom = gPara基本(LL).lngTo Then
                            ' From TNMTNO on, the column is wrapped in NVL, so a null value is
                            ' compared as 0 and matches any range that includes 0. The S_DATE,
                            ' TENPO, SIIRE and TANTO tests above compare the raw column, so rows
                            ' with a null there never match.
                            mstrSQLT_Where = mstrSQLT_Where & "  AND " & " NVL(A.TNMTNO , 0) = " & gPara基本(LL).lngFrom
                        Else
                            If gPara基本(LL).lngFrom = 0 And gPara基本(LL).lngTo >= 9999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND " & " NVL(A.TNMTNO , 0 ) BETWEEN " & gPara基本(LL).lngFrom & " AND " & gPara基本(LL).lngTo
                            End If
                        End If
                    ' With lngFrom 1 and lngTo 3 this appends NVL(A.KUBN , 0 ) BETWEEN 1 AND 3,
                    ' and rows whose KUBN is null count as 0 and drop out. With lngFrom 0 and
                    ' lngTo 99 nothing is added.
                    Case 18
                        If gPara基本(LL).lngFrom = gPara基本(LL).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND " & " NVL(A.KUBN , 0) = " & gPara基本(LL).lngFrom
                        Else
                            If gPara基本(LL).lngFrom = 0 And gPara基本(LL).lngTo >= 99 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND " & " NVL(A.KUBN , 0 ) BETWEEN " & gPara基本(LL).lngFrom & " AND " & gPara基本(LL).lngTo
                            End If
                        End If
                    Case 19
                    Case 20
                        If gPara基本(LL).lngFrom = gPara基本(LL).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND " & " NVL(A.DENP , 0) = " & gPara基本(LL).lngFrom
                        Else
                            If gPara基本(LL).lngFrom = 0 And gPara基本(LL).lngTo >= 99999999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND " & " NVL(A.DENP , 0 ) BETWEEN " & gPara基本(LL).lngFrom & " AND " & gPara基本(LL).lngTo
                            End If
                        End If
                    Case 21
                    Case 22
                    Case 23
                    Case 24
                    Case 25
                        If gPara基本(LL).lngFrom = gPara基本(LL).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND " & " NVL(A.DDATE , 0) = " & gPara基本(LL).lngFrom
                        Else
                            If gPara基本(LL).lngFrom = 0 And gPara基本(LL).lngTo >= 99999999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND " & " NVL(A.DDATE , 0 ) BETWEEN " & gPara基本(LL).lngFrom & " AND " & gPara基本(LL).lngTo
                            End If
                        End If
                    Case 26
                    Case 27
                    Case 28
                    Case 29
                        If gPara基本(LL).lngFrom = gPara基本(LL).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND " & " NVL(A.DENPR , 0) = " & gPara基本(LL).lngFrom
                        Else
                            ' For DENPR the full-range test is 0 to 9 or more. Any other pair of
                            ' unequal bounds produces a BETWEEN, for example 1 and 2.
                            If gPara基本(LL).lngFrom = 0 And gPara基本(LL).lngTo >= 9 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND " & " NVL(A.DENPR  , 0 ) BETWEEN " & gPara基本(LL).lngFrom & " AND " & gPara基本(LL).lngTo
                            End If
                        End If

                End Select
            End If
        Next LL

    End Sub

    '****************************************************************************************************************
    ' Order Set [SITZT]***************************************************************************************
    '****************************************************************************************************************
    Private Sub subSITZT_Order()

        ' mintOrder holds sort keys in positions 1 to mintOrder_Max. Its values map to the same
        ' columns as the gPara基本 slots in subSITZT_Where, except that 20 and 29 add nothing here.
        ' Only values 1, 3, 7, 11, 17, 18 and 25 add a column, and each added column ends with a
        ' comma. A repeated value adds the same column twice. When mintOrder_Max is 0 the loop
        ' does not run.
        For LL As Integer = 1 To mintOrder_Max
            Select Case mintOrder(LL)
                Case 29
                Case 30
                Case 1
                    mstrSQLT_Order = mstrSQLT_Order & " A.S_DATE , "
                Case 2
                Case 3
                    mstrSQLT_Order = mstrSQLT_Order & " A.TENPO  , "
                Case 4
                Case 5
                Case 6
                Case 7
                    mstrSQLT_Order = mstrSQLT_Order & " A.SIIRE  , "
                Case 8
                Case 9
                Case 10
                Case 11
                    mstrSQLT_Order = mstrSQLT_Order & " A.TANTO  , "
                Case 12
                Case 13
                Case 14
                Case 15
                Case 16
                Case 17
                    mstrSQLT_Order = mstrSQLT_Order & " A.TNMTNO , "
                Case 18
                    mstrSQLT_Order = mstrSQLT_Order & " A.KUBN   , "
                Case 19
                Case 20
                Case 21
                Case 22
                Case 23
                Case 24
                Case 25
                    mstrSQLT_Order = mstrSQLT_Order & " A.DDATE   , "
                Case 26
                Case 27
                Case 28
            End Select
        Next LL

        ' A.DENP is always appended last and without a comma. It closes the comma left by the loop
        ' and guarantees at least one sort column. With keys 3 and 1 the appended text is A.TENPO
        ' , A.S_DATE , A.DENP.
        mstrSQLT_Order = mstrSQLT_Order & " A.DENP  "

    End Sub

    '****************************************************************************************************************
    ' キー設定M and T**************************************************************************************
    '****************************************************************************************************************
    Private Sub subSITZT_Key_Set()
        ' Builds the same eight-column composite primary key on both mdtbDataT and gdtbOutTableT.
        ' Columns.Add throws when a column of that name already exists. So this routine, like
        ' subSITZT_Key_8_Set, can run only once on tables that lack these columns, and only one of
        ' the two can be used for the same pair of tables.
        Dim LC_key(7) As DataColumn

        ' Each column's position in LC_key sets its place in the composite key, with KAISYA first
        ' and DENP last.
        LC_key(0) = mdtbDataT.Columns.Add("KAISYA", GetType(Integer)) '--01   会社コード

        LC_key(1) = mdtbDataT.Columns.Add("S_DATE", GetType(Integer)) '--04   処理日

        LC_key(2) = mdtbDataT.Columns.Add("TENPO", GetType(Integer))  '--02   店舗コード

        LC_key(3) = mdtbDataT.Columns.Add("KUBN", GetType(Integer))  '--17 KUBN   処理区分

        ' SIIRE and SEQ are typed Long while the other key columns are Integer, so values loaded
        ' into each column must fit its type.
        LC_key(4) = mdtbDataT.Columns.Add("SIIRE", GetType(Long))  '--15 SIIRE     地区コード

        LC_key(5) = mdtbDataT.Columns.Add("SEQ", GetType(Long))  '-- SEQ     入庫/在庫 SEQ

        LC_key(6) = mdtbDataT.Columns.Add("DDATE", GetType(Integer))  '--32 DDATE     伝票日付

        LC_key(7) = mdtbDataT.Columns.Add("DENP", GetType(Integer))  '--33   伝票№


        ' Once the primary key is set, adding a row whose eight key values all equal those of an
        ' existing row makes the DataTable throw a ConstraintException. The loaded rows must
        ' therefore be unique on these columns.
        mdtbDataT.PrimaryKey = LC_key

        '出力ファイル
        LC_key(0) = gdtbOutTableT.Columns.Add("KAISYA", GetType(Integer)) '--01   会社コード

        ' The output table gets the same column names, types and key order, so both tables share
        ' one key layout.
        LC_key(1) = gdtbOutTableT.Columns.Add("S_DATE", GetType(Integer)) '--04   処理日

        LC_key(2) = gdtbOutTableT.Columns.Add("TENPO", GetType(Integer))  '--02   店舗コード

        LC_key(3) = gdtbOutTableT.Columns.Add("KUBN", GetType(Integer))  '--17 KUBN   処理区分

        LC_key(4) = gdtbOutTableT.Columns.Add("SIIRE", GetType(Long))  '--15 SIIRE     地区コード

        LC_key(5) = gdtbOutTableT.Columns.Add("SEQ", GetType(Long))  '-- SEQ     入庫/在庫 SEQ

        LC_key(6) = gdtbOutTableT.Columns.Add("DDATE", GetType(Integer))  '--32 DDATE     伝票日付

        LC_key(7) = gdtbOutTableT.Columns.Add("DENP", GetType(Integer))  '--33   伝票№


        gdtbOutTableT.PrimaryKey = LC_key

        ' mstrSORT repeats the key columns as comma-separated text in primary-key order, so a sort
        ' by it follows the key.
        mstrSORT = "KAISYA ,S_DATE ,TENPO , KUBN , SIIRE , SEQ , DDATE , DENP  "

    End Sub

    ''' <summary>
    ''' Same as subSITZT_Key_Set but with GYO as a ninth key column. Use it when rows can share all
    ''' eight keys and differ only in GYO, because the eight-column key would reject such rows as
    ''' duplicates. GYO is selected only when slot 9 of gPara取得T is flagged in subSITZT_Item.
    ''' </summary>
    Private Sub subSITZT_Key_8_Set()
        Dim LC_key(8) As DataColumn

        LC_key(0) = mdtbDataT.Columns.Add("KAISYA", GetType(Integer)) '--01   会社コード

        LC_key(1) = mdtbDataT.Columns.Add("S_DATE", GetType(Integer)) '--04   処理日

        LC_key(2) = mdtbDataT.Columns.Add("TENPO", GetType(Integer))  '--02   店舗コード

        LC_key(3) = mdtbDataT.Columns.Add("KUBN", GetType(Integer))  '--17 KUBN   処理区分

        LC_key(4) = mdtbDataT.Columns.Add("SIIRE", GetType(Long))  '--15 SIIRE     地区コード

        LC_key(5) = mdtbDataT.Columns.Add("SEQ", GetType(Long))  '-- SEQ     入庫/在庫 SEQ

        LC_key(6) = mdtbDataT.Columns.Add("DDATE", GetType(Integer))  '--32 DDATE     伝票日付

        LC_key(7) = mdtbDataT.Columns.Add("DENP", GetType(Integer))  '--33   伝票№

        LC_key(8) = mdtbDataT.Columns.Add("GYO", GetType(Integer))  '--34   行№

        mdtbDataT.PrimaryKey = LC_key

        '出力ファイル
        LC_key(0) = gdtbOutTableT.Columns.Add("KAISYA", GetType(Integer)) '--01   会社コード

        LC_key(1) = gdtbOutTableT.Columns.Add("S_DATE", GetType(Integer)) '--04   処理日

        LC_key(2) = gdtbOutTableT.Columns.Add("TENPO", GetType(Integer))  '--02   店舗コード

        LC_key(3) = gdtbOutTableT.Columns.Add("KUBN", GetType(Integer))  '--17 KUBN   処理区分

        LC_key(4) = gdtbOutTableT.Columns.Add("SIIRE", GetType(Long))  '--15 SIIRE     地区コード

        LC_key(5) = gdtbOutTableT.Columns.Add("SEQ", GetType(Long))  '-- SEQ     入庫/在庫 SEQ

        LC_key(6) = gdtbOutTableT.Columns.Add("DDATE", GetType(Integer))  '--32 DDATE     伝票日付

        LC_key(7) = gdtbOutTableT.Columns.Add("DENP", GetType(Integer))  '--33   伝票№

        LC_key(8) = gdtbOutTableT.Columns.Add("GYO", GetType(Integer))  '--34   行№

        gdtbOutTableT.PrimaryKey = LC_key


        ' The sort text ends with GYO, matching the nine-column key.
        mstrSORT = "KAISYA ,S_DATE ,TENPO , KUBN , SIIRE , SEQ , DDATE , DENP , GYO "
    End Sub


#End Region

#Region "主処理[TNATZ]"
    '****************************************************************************************************************
    'トラン取得 SQL化 [TNATZ]****************************************************************************************
    '****************************************************************************************************************
    Private Sub subMake_SQL_TNATZ()

        ' Every TNATZ fragment is reset here, so a repeated call starts from an empty statement
        ' instead of appending to the previous one.
        mstrSQLM = ""
        ' KAISYA is the first select column, which lets every column appended by subTNATZ_Item
        ' start with a comma.
        mstrSQLM_Head = " SELECT NVL(A.KAISYA,0) AS KAISYA "
        mstrSQLM_Item = ""
        mstrSQLM_From = " FROM  TNATZ A "
        ' The base filter keeps only rows of the company in gintIni会社 whose DELDATE is 0. Later
        ' conditions are added with a leading AND, so this WHERE clause must stay non-empty.
        mstrSQLM_Where = " WHERE  A.KAISYA = " & gintIni会社 & " AND A.DELDATE = 0 "

        ' The ORDER BY keyword is placed now, so the statement is complete only if subTNATZ_Order
        ' appends at least one column.
        mstrSQLM_Order = " ORDER BY "

        subTable_Chk_Clear()

        ' gintBaraType 0 keeps MKUBN 0 and 1. Any other value, not only 2, keeps MKUBN 0 and 2, so
        ' MKUBN 0 rows are kept either way.
        If gintBaraType = 0 Then
            mstrSQLM_Where = mstrSQLM_Where & " AND A.MKUBN IN ( 0 , 1 ) "
        Else
            mstrSQLM_Where = mstrSQLM_Where & " AND A.MKUBN IN ( 0 , 2 ) "
        End If

        ' When gblnTANATZ_ALL is True, no TNAERR filter is added. Otherwise gblnTNAERR chooses
        ' between rows with TNAERR = 0 and rows with TNAERR above 0, so a negative TNAERR matches
        ' neither choice.
        If gblnTANATZ_ALL = False Then
            If gblnTNAERR = False Then
                mstrSQLM_Where = mstrSQLM_Where & " AND A.TNAERR = 0 "
            Else
                mstrSQLM_Where = mstrSQLM_Where & " AND A.TNAERR > 0 "
            End If
        End If

        ' These calls run after the fragments are reset and the fixed filters are in place.
        ' subTNATZ_Item appends its columns to the emptied mstrSQLM_Item.
        subTNATZ_Item()
        subTNATZ_Where()
        subTNATZ_Order()

        ' The statement is joined in a fixed order: head, items, from, where, order. With no
        ' flagged items it starts SELECT NVL(A.KAISYA,0) AS KAISYA FROM TNATZ A WHERE A.KAISYA =
        ' followed by the company number.
        mstrSQLM = mstrSQLM_Head & mstrSQLM_Item & mstrSQLM_From & mstrSQLM_Where & mstrSQLM_Order

    End Sub

    Private Sub subTNATZ_Item()

        ' The loop bound comes from UBound(gPara取得M), so it follows the array's size. Slots 1 and
        ' 44 to 46 have no Case, nor do any slots above 50, so they add nothing even when flagged.
        ' Slot 0 is never read.
        For LL As Integer = 1 To UBound(gPara取得M)
            If gPara取得M(LL).blnGetFlag Then
                Select Case LL

                    Case 2
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.TENPO   ,0   ) AS TENPO  "
                    Case 3
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.HTNO    ,0   ) AS HTNO   "
                    Case 4
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.DENP    ,0   ) AS DENP   "
                    Case 5
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.SEQ     ,0   ) AS SEQ    "
                    Case 6
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.KUBN    ,0   ) AS KUBN   "
                    Case 7
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.MKUBN   ,0   ) AS MKUBN  "
                    Case 8
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.GYO     ,0   ) AS GYO    "
                    Case 9
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.BGYO    ,0   ) AS BGYO   "
                    Case 10
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.SDATE   ,0   ) AS SDATE  "
                    Case 11
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.STIME   ,0   ) AS STIME  "
                    Case 12
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.TANA    ,0   ) AS TANA   "
                    Case 13
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.TANTO   ,0   ) AS TANTO  "
                    Case 14
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.SIIRE   ,0   ) AS SIIRE  "
                    Case 15
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.MAKER   ,0   ) AS MAKER  "
                    Case 16
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.BUMON   ,0   ) AS BUMON  "
                    Case 17
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.JAN     ,0   ) AS JAN    "
                    Case 18
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.ITAK    ,0   ) AS ITAK   "
                    Case 19
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.TAXKUBN ,0   ) AS TAXKUBN"
                    Case 20
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.KOSU    ,0   ) AS KOSU   "
                    Case 21
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.DKIN    ,0   ) AS DKIN   "
                    Case 22
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.DKINS   ,0   ) AS DKINS  "
                    Case 23
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.UKIN    ,0   ) AS UKIN   "
                    Case 24
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.UKINS   ,0   ) AS UKINS  "
                    Case 25
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.DKEI    ,0   ) AS DKEI   "
                    Case 26
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.DKEIS   ,0   ) AS DKEIS  "
                    Case 27
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.UKEI    ,0   ) AS UKEI   "
                    Case 28
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.UKEIS   ,0   ) AS UKEIS  "
                    Case 29
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.SKUBN   ,0   ) AS SKUBN  "
                    Case 30
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.TNAERR  ,0   ) AS TNAERR "
                    Case 31
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.SETDATE ,0   ) AS SETDATE"
                    Case 32
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.HENDATE ,0   ) AS HENDATE"
                    Case 33
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.DELDATE ,0   ) AS DELDATE"
                    Case 34
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.KOSDATE ,0   ) AS KOSDATE"
                    Case 35
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.KOSTIME ,0   ) AS KOSTIME"
                    Case 36
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.TNMTNO  ,0   ) AS TNMTNO "
                    Case 37
                        ' PGMID, HINBAN, COLOR and SSIZE are text columns and default to a single
                        ' space. The other columns default to 0.
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.PGMID   ,' ' ) AS PGMID  "
                    Case 38
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.HINBAN  ,' ' ) AS HINBAN  "
                    Case 39
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.COLONO  ,0   ) AS COLONO "
                    Case 40
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.SIZENO  ,0   ) AS SIZENO "
                    Case 41
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.KISETU  ,0   ) AS KISETU "
                    Case 42
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.COLOR    ,' ' ) AS COLOR "
                    Case 43
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "NVL(A.SSIZE    ,' ' ) AS SSIZE "

                    Case 47
                        ' Slots 47 to 50 use COALESCE instead of NVL. With two arguments both
                        ' return 0 for a null column, so these values read the same way as the
                        ' other numeric columns.
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "COALESCE(A.TAXNO, 0) AS TAXNO "
                    Case 48
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "COALESCE(A.TAXRATE, 0) AS TAXRATE "
                    Case 49
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "COALESCE(A.TAXNO_D, 0) AS TAXNO_D "
                    Case 50
                        mstrSQLM_Item = mstrSQLM_Item & " ," & "COALESCE(A.TAXRATE_D, 0) AS TAXRATE_D "

                End Select
            End If
        Next LL

    End Sub


#End Region

End Class
