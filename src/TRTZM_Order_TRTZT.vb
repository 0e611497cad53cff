' Builds the SQL text that reads rows of table TRTZT and prepares the DataTables that receive
' those rows. subMake_SQL_TRTZT drives the work. It first adds key columns to mdtbDataT and
' gdtbOutTableT, choosing a ten-column key with GYO when the 商品 retrieval flag is set and a
' nine-column key otherwise. It then resets the SQL fragments, lets the item, where and order
' builders append to them, and joins them into mstrSQLT. The builders read shared state: gPara取得T
' flags pick the selected columns, gPara基本 flags and From/To values pick the conditions, and
' mintOrder(1..mintOrder_Max) picks the sort columns. subTRTZM_Order builds a sort clause the same
' way for the separate query held in mstrSQLM_Order.
Option Strict Off
Option Explicit On

Partial Public Class mFrmモニター明細
	Inherits System.Windows.Forms.Form

    '区分選択

    '============================================================================================================================
    '
    '   表示処理順序
    '   機能説明                ： 処理順序に従い並び順を設定
    '============================================================================================================================
    Private Sub subTRTZM_Order()
        ' Appends one sort column for each entry from mintOrder(1) to mintOrder(mintOrder_Max), in
        ' that order, to whatever mstrSQLM_Order already holds. It never resets the string, so the
        ' caller must supply the prefix first. Each column text ends with a comma, and the fixed
        ' tail after the loop closes the list without one.
        Dim i As Integer
        For i = 1 To mintOrder_Max
            Select mintOrder(i)
                Case 1
                    mstrSQLM_Order = mstrSQLM_Order & " A.S_DATE , "
                Case 2
                    mstrSQLM_Order = mstrSQLM_Order & " A.UTIME  , "
                Case 3
                    mstrSQLM_Order = mstrSQLM_Order & " A.TENPO  , "
                Case 4
                    mstrSQLM_Order = mstrSQLM_Order & " C.GRUP   , "
                Case 5
                    mstrSQLM_Order = mstrSQLM_Order & " B.GRUP   , "
                Case 6
                    mstrSQLM_Order = mstrSQLM_Order & " A.BUMON  , "
                Case 7
                    mstrSQLM_Order = mstrSQLM_Order & " A.SIIRE  , "
                Case 8
                    mstrSQLM_Order = mstrSQLM_Order & " A.MAKER  , "
                Case 9
                    mstrSQLM_Order = mstrSQLM_Order & " D.CLASS  , "
                Case 10
                    mstrSQLM_Order = mstrSQLM_Order & " A.JAN    , "
                Case 11
                    mstrSQLM_Order = mstrSQLM_Order & " A.TANTO  , "
                Case 12
                    mstrSQLM_Order = mstrSQLM_Order & " A.KYAKU  , "
                Case 13
                    mstrSQLM_Order = mstrSQLM_Order & " A.KYKSO  , "
                Case 14
                    mstrSQLM_Order = mstrSQLM_Order & " D.SYUKYU , "
                Case 15
                    mstrSQLM_Order = mstrSQLM_Order & " A.REGNO  , "
                Case 16
                    'OK
                Case 17
                    mstrSQLM_Order = mstrSQLM_Order & " A.TNMTNO , "
                Case 18
                    mstrSQLM_Order = mstrSQLM_Order & " A.KUBN   , "
                Case 19
                    'OK
                Case 20
                    'OK
                Case 21
                    mstrSQLM_Order = mstrSQLM_Order & " A.TOKUBAI   , "
                Case 22
                    mstrSQLM_Order = mstrSQLM_Order & " A.ITAK   , "
                Case 23
                    'OK
                Case 24
                    'OK
                Case 25
                    mstrSQLM_Order = mstrSQLM_Order & " A.DDATE   , "
                Case 26
                    'OK
                Case 27
                    'OK
                Case 28
                    'OK
                Case 29
                    'OK
                Case 30
                    mstrSQLM_Order = mstrSQLM_Order & " A.KISETU   , "
                Case 31
                    mstrSQLM_Order = mstrSQLM_Order & " A.HINBAN  , "
                Case 32
                    mstrSQLM_Order = mstrSQLM_Order & " A.COLONO  , "
                Case 33
                    mstrSQLM_Order = mstrSQLM_Order & " A.SIZENO  , "
                Case 34
                    'OK
                Case 35
                    mstrSQLM_Order = mstrSQLM_Order & " A.COLOR   , "
                Case 36
                    mstrSQLM_Order = mstrSQLM_Order & " A.SSIZE   , "
            End Select
        Next i
        ' The tail is always written, so the clause stays valid even when the loop adds nothing.
        ' For example, mintOrder_Max = 0 gives just A.DENP , A.GYO , A.BGYO.
        mstrSQLM_Order = mstrSQLM_Order & " A.DENP , A.GYO , A.BGYO "
    End Sub

    ''' <summary>
    ''' Adds the key columns to mdtbDataT and gdtbOutTableT before building the text. Calling it a
    ''' second time on the same tables makes Columns.Add throw a DuplicateNameException, because the
    ''' columns already exist.
    ''' </summary>
    Private Sub subMake_SQL_TRTZT()
        '
        ' 2003.09.10 追加 START
        '商品ありの場合
        If gPara取得T(C_商品).blnGetFlag = True Then
            subTRTZT_Key_9_Set()
        Else
            subTRTZT_Key_Set()
        End If
        ' 2003.09.10 追加 E N D
        '
        mstrSQLT = ""
        ' Every fragment is reset here so the builders start from a known prefix. The head already
        ' selects KAISYA, so each item fragment begins with a comma. The where clause already
        ' holds the company and DELDATE = 0 tests, so each condition begins with AND. The order
        ' string already starts with ORDER BY, so subTRTZT_Order only appends columns.
        mstrSQLT_Head = " SELECT NVL(A.KAISYA,0) AS KAISYA "
        mstrSQLT_Item = ""
        mstrSQLT_From = " FROM  TRTZT A "
        mstrSQLT_Where = " WHERE  A.KAISYA = " & gintIni会社 & " AND A.DELDATE = 0 "
        mstrSQLT_Order = " ORDER BY "
        ' Each builder appends only to its own fragment, so their order relative to each other
        ' does not change the result. They must, however, run after the resets above.
        subTRTZT_Item()
        subTRTZT_Where()
        subTRTZT_Order()
        ' Example: with no flags set and mintOrder_Max at 0, the text is KAISYA plus the eight
        ' base columns, FROM TRTZT A, the company and DELDATE tests, and ORDER BY A.DENP.
        mstrSQLT = mstrSQLT_Head & mstrSQLT_Item & mstrSQLT_From & mstrSQLT_Where & mstrSQLT_Order
    End Sub
    '============================================================================================================================
    '   項目設定SQL文生成処理
    '   機能説明                ：
    '============================================================================================================================
    Private Sub subTRTZT_Item()
        ' The eight base columns are always read. Together with KAISYA they are exactly the
        ' columns of the nine-column key, so every key column gets a value. NVL turns nulls into
        ' 0, or into a single space for MEMO1, MEMO2 and PGMID, so these selected fields never
        ' come back null.
        Dim i As Integer
        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.S_DATE  ,0  )  AS  S_DATE  "
        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.TENPO   ,0  )  AS  TENPO   "
        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.REGNO   ,0  )  AS  REGNO   "
        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.KUBN    ,0  )  AS  KUBN    "
        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.KYAKU   ,0  )  AS  KYAKU   "
        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DDATE   ,0  )  AS  DDATE   "
        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DENP    ,0  )  AS  DENP    "
        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DKUBN   ,0  )  AS  DKUBN   "
        ' Optional columns follow the ascending index of gPara取得T, not the sort order, so their
        ' position in the result is fixed. Flags 1 to 6, 8, 9, 14 and 37 to 60 add nothing here,
        ' and gPara取得T must have entries up to index 60.
        For i = 1 To 60
            If gPara取得T(i).blnGetFlag = True Then
                Select Case i
                    Case 7
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.CCD     ,0  )  AS  CCD     "
                    Case 10
                        ' GYO is a key column in subTRTZT_Key_9_Set, but it is selected only when
                        ' flag 10 is set.
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.GYO     ,0  )  AS  GYO     "
                    Case 11
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.TANTO   ,0  )  AS  TANTO   "
                    Case 12
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.KYKSO   ,0  )  AS  KYKSO   "
                    Case 13
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.UTIME   ,0  )  AS  UTIME   "
                    Case 15
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA1   ,0  )  AS  DATA1   "
                    Case 16
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA2   ,0  )  AS  DATA2   "
                    Case 17
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA3   ,0  )  AS  DATA3   "
                    Case 18
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA4   ,0  )  AS  DATA4   "
                    Case 19
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA5   ,0  )  AS  DATA5   "
                    Case 20
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA6   ,0  )  AS  DATA6   "
                    Case 21
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA7   ,0  )  AS  DATA7   "
                    Case 22
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA8   ,0  )  AS  DATA8   "
                    Case 23
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA9   ,0  )  AS  DATA9   "
                    Case 24
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA10  ,0  )  AS  DATA10  "
                    Case 25
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA11  ,0  )  AS  DATA11  "
                    Case 26
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA12  ,0  )  AS  DATA12  "
                    Case 27
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DATA13  ,0  )  AS  DATA13  "
                    Case 28
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.MEMO1   ,' ')  AS  MEMO1   "
                    Case 29
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.MEMO2   ,' ')  AS  MEMO2   "
                    Case 30
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.SETDATE ,0  )  AS  SETDATE "
                    Case 31
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.HENDATE ,0  )  AS  HENDATE "
                    Case 32
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.DELDATE ,0  )  AS  DELDATE "
                    Case 33
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.KOSDATE ,0  )  AS  KOSDATE "
                    Case 34
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.KOSTIME ,0  )  AS  KOSTIME "
                    Case 35
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.TNMTNO  ,0  )  AS  TNMTNO  "
                    Case 36
                        mstrSQLT_Item = mstrSQLT_Item & " ,NVL(A.PGMID   ,' ')  AS  PGMID   "
                End Select
            End If
        Next i
    End Sub
    '============================================================================================================================
    '   条件抽出部分
    '   機能説明                ：
    '============================================================================================================================
    Private Sub subTRTZT_Where()
        ' Appends one AND condition for each gPara基本 entry from 1 to 30 whose blnWhereFlag is set.
        ' Most entries follow one pattern. From equal to To gives an equality test. From 0 with To
        ' at or above the entry's all-nines ceiling means the whole range and adds nothing.
        ' Anything else gives BETWEEN From AND To.
        Dim i As Integer
        Dim lngFrom As Long
        Dim lngTo As Long
        ' Example for TENPO: 5 to 5 gives A.TENPO = 5; 0 to 99999 gives no test; 3 to 10 gives
        ' A.TENPO BETWEEN 3 AND 10. Equality is checked first, so 0 to 0 filters on 0 rather than
        ' being dropped. Entries 4 to 10, 14, 16, 19, 21 to 24, 26, 27 and 30 add nothing even
        ' when flagged. Values are written into the SQL as plain numbers.
        For i = 1 To 30
            If gPara基本(i).blnWhereFlag = True Then
                Select Case i
                    Case 30
                        '　　　なにもしない
                    Case 1
                        ' When entry 2 is also flagged, the date limit is left to entry 2, which
                        ' tests date and time together. Only that combined test is written.
                        If gPara基本(2).blnWhereFlag = True Then
                        Else
                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLT_Where = mstrSQLT_Where & "  AND  A.S_DATE = " & gPara基本(i).lngFrom
                            Else
                                ' A range from 0 up to 99999999 or more counts as no date limit.
                                If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 99999999 Then
                                Else
                                    mstrSQLT_Where = mstrSQLT_Where & "  AND  A.S_DATE BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
                                End If
                            End If
                        End If
                    Case 2
                        If gPara基本(1).blnWhereFlag = True Then
                            ' Date and time are packed into one number, date × 1000000 + time, so
                            ' the time bounds apply only at the first and last days. Example: From
                            ' date 1, time 120000 gives 1120000, and To date 2, time 90000 gives
                            ' 2090000. A row on date 1 at 150000 (1150000) is then included, while
                            ' one on date 2 at 100000 (2100000) is not. This test has no
                            ' full-range skip, and the time range has no effect unless entry 1 is
                            ' also flagged.
                            lngFrom = gPara基本(1).lngFrom * 1000000 + gPara基本(i).lngFrom
                            lngTo = gPara基本(1).lngTo * 1000000 + gPara基本(i).lngTo
                            mstrSQLT_Where = mstrSQLT_Where & "  AND  (A.S_DATE * 1000000) + A.UTIME  BETWEEN " & lngFrom & " AND " & lngTo
                        Else
                            '　　　なにもしない
                        End If
                    Case 3
                        If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND  A.TENPO = " & gPara基本(i).lngFrom
                        Else
                            If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 99999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND  A.TENPO  BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
                            End If
                        End If
                    Case 4
                        'OK
                    Case 5
                        'OK
                    Case 6
                        'OK
                    Case 7
                        'OK
                    Case 8
                        'OK
                    Case 9
                        'OK
                    Case 10
                        'OK
                    Case 11
                        If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND  A.TANTO = " & gPara基本(i).lngFrom
                        Else
                            ' TANTO, KYAKU and TNMTNO use a thirteen-digit ceiling, while the
                            ' other entries each have their own shorter one. A full-range skip
                            ' only happens when To reaches the ceiling of that particular entry.
                            If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 9999999999999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND  A.TANTO BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
                            End If
                        End If
                    Case 12
                        If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND  A.KYAKU = " & gPara基本(i).lngFrom
                        Else
                            If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 9999999999999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND  A.KYAKU BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
                            End If
                        End If

                    Case 13
                        If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND  A.KYKSO = " & gPara基本(i).lngFrom
                        Else
                            If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND  A.KYKSO BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
                            End If
                        End If

                    Case 14
                        '　　　なし
                    Case 15
                        If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                            ' REGNO, TNMTNO, KUBN, DENP, DDATE, DKUBN and DATA13 are wrapped in
                            ' NVL, so a null row counts as 0 and matches any test that includes 0.
                            ' S_DATE, TENPO, TANTO, KYAKU and KYKSO are compared raw, so a row
                            ' with null in one of these never matches a condition on it.
                            mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.REGNO, 0) = " & gPara基本(i).lngFrom
                        Else
                            If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 9999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.REGNO, 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
                            End If
                        End If
                    Case 16
                        '　　      なし
                    Case 17
                        If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.TNMTNO , 0) = " & gPara基本(i).lngFrom
                        Else
                            If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 9999999999999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.TNMTNO , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
                            End If
                        End If
                    ' gintKUBN_Type picks the mode. A value of 0 uses the usual From/To pattern.
                    ' Any other value ignores From/To and builds an IN list that always contains
                    ' 0, plus 1, 2 and 3 for each gblnKUBN flag that is set. Example: with only
                    ' gblnKUBN_2 set, the result is NVL(A.KUBN , 0 ) IN( 0 , 2 ); with no flags
                    ' set it is still IN( 0 ).
                    Case 18
                        '区分選択
                        If gintKUBN_Type = 0 Then
                            '伝票区分
                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.KUBN , 0) = " & gPara基本(i).lngFrom
                            Else
                                If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 99 Then
                                Else
                                    mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.KUBN , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
                                End If
                            End If
                        Else
                            '区分チェック
                            mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.KUBN , 0 ) IN( 0  "
                            If gblnKUBN_1 = True Then
                                mstrSQLT_Where = mstrSQLT_Where & " , 1 "
                            End If
                            If gblnKUBN_2 = True Then
                                mstrSQLT_Where = mstrSQLT_Where & " , 2 "
                            End If
                            If gblnKUBN_3 = True Then
                                mstrSQLT_Where = mstrSQLT_Where & " , 3 "
                            End If
                            mstrSQLT_Where = mstrSQLT_Where & "  ) "
                        End If

                    Case 19
                        '　　　なし
                    Case 20
                        If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.DENP , 0) = " & gPara基本(i).lngFrom
                        Else
                            If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 99999999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.DENP , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
                            End If
                        End If
                    Case 21
                        '　　　なし
                    Case 22
                        '　　　なし
                    Case 23
                        '　　　なし
                    Case 24
                        '　　　なし
                    Case 25
                        If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.DDATE , 0) = " & gPara基本(i).lngFrom
                        Else
                            If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 99999999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.DDATE , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
                            End If
                        End If
                    Case 26
                        '　　　なし
                    Case 27
                        '　　　なし
                    Case 28
                        If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.DKUBN , 0) = " & gPara基本(i).lngFrom
                        Else
                            If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 999 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.DKUBN, 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
                            End If
                        End If

                    ' Entry 29 filters DATA13, with a single-digit ceiling of 9 for the full-range
                    ' skip.
                    Case 29
                        If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                            mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.DATA13 , 0) = " & gPara基本(i).lngFrom
                        Else
                            If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 9 Then
                            Else
                                mstrSQLT_Where = mstrSQLT_Where & "  AND  NVL(A.DATA13 , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
                            End If
                        End If

                End Select
            End If
        Next i
        '
    End Sub
    '============================================================================================================================
    '
    '   表示処理順序
    '   機能説明                ： 処理順序に従い並び順を設定
    '============================================================================================================================
    Private Sub subTRTZT_Order()
        ' Uses the same scheme as subTRTZM_Order, driven by the same mintOrder entries, so both
        ' queries share one sort choice. Only codes 1 to 3, 11 to 13, 15, 17, 18 and 25 add a
        ' column. Codes 31 and above, which subTRTZM_Order uses, fall through with no effect
        ' because no Case matches them.
        Dim i As Integer
        For i = 1 To mintOrder_Max
            Select Case mintOrder(i)
                Case 29
                    '　　　なにもしない
                Case 30
                    '　　　なにもしない
                Case 1
                    mstrSQLT_Order = mstrSQLT_Order & " A.S_DATE , "
                Case 2
                    mstrSQLT_Order = mstrSQLT_Order & " A.UTIME  , "
                Case 3
                    mstrSQLT_Order = mstrSQLT_Order & " A.TENPO  , "
                Case 4
                    'OK
                Case 5
                    'OK
                Case 6
                    'OK
                Case 7
                    'OK
                Case 8
                    'OK
                Case 9
                    'OK
                Case 10
                    'OK
                Case 11
                    mstrSQLT_Order = mstrSQLT_Order & " A.TANTO  , "
                Case 12
                    mstrSQLT_Order = mstrSQLT_Order & " A.KYAKU  , "
                Case 13
                    mstrSQLT_Order = mstrSQLT_Order & " A.KYKSO  , "
                Case 14
                    'なし
                Case 15
                    mstrSQLT_Order = mstrSQLT_Order & " A.REGNO  , "
                Case 16
                    'なし
                Case 17
                    mstrSQLT_Order = mstrSQLT_Order & " A.TNMTNO , "
                Case 18
                    mstrSQLT_Order = mstrSQLT_Order & " A.KUBN   , "
                Case 19
                    'なし
                Case 20
                    'なし
                Case 21
                    'なし
                Case 22
                    'なし
                Case 23
                    'なし
                Case 24
                    'なし
                Case 25
                    mstrSQLT_Order = mstrSQLT_Order & " A.DDATE , "
                Case 26
                    'なし
                Case 27
                    'なし
                Case 28
                    'なし
            End Select
        Next i
        ' A.DENP closes the list without a comma. If mintOrder_Max is 0, or only codes that add
        ' nothing are present, the clause is ORDER BY A.DENP.
        mstrSQLT_Order = mstrSQLT_Order & " A.DENP  "
        '
    End Sub
    '============================================================================================================================
    '   取得項目確認処理（セットキー:TRTZT)
    '   機能説明                ：
    '============================================================================================================================
    Private Sub subTRTZT_Key_Set()
        ' Adds the nine key columns to both mdtbDataT and gdtbOutTableT and makes them each
        ' table's primary key. As a result, rows can be looked up by key, and adding a row whose
        ' key matches an existing one raises a ConstraintException. The array is declared with
        ' upper bound 8, which gives nine elements.
        Dim KeyColumn_K_Get(8) As DataColumn
        ' クイックアクセス用キーのセット
        With mdtbDataT
            KeyColumn_K_Get(0) = .Columns.Add("KAISYA", GetType(Integer))
            KeyColumn_K_Get(1) = .Columns.Add("S_DATE", GetType(Integer))
            KeyColumn_K_Get(2) = .Columns.Add("TENPO", GetType(Integer))
            KeyColumn_K_Get(3) = .Columns.Add("REGNO", GetType(Integer))
            KeyColumn_K_Get(4) = .Columns.Add("KUBN", GetType(Integer))
            ' KYAKU is Long and every other key column is Integer, so loaded values must fit these
            ' types.
            KeyColumn_K_Get(5) = .Columns.Add("KYAKU", GetType(Long))
            KeyColumn_K_Get(6) = .Columns.Add("DDATE", GetType(Integer))
            KeyColumn_K_Get(7) = .Columns.Add("DENP", GetType(Integer))
            KeyColumn_K_Get(8) = .Columns.Add("DKUBN", GetType(Integer))
            .PrimaryKey = KeyColumn_K_Get
        End With
        ' The same array is refilled with this table's own columns before its key is set, because
        ' a primary key must be made of columns of the table it belongs to.
        With gdtbOutTableT
            KeyColumn_K_Get(0) = .Columns.Add("KAISYA", GetType(Integer))
            KeyColumn_K_Get(1) = .Columns.Add("S_DATE", GetType(Integer))
            KeyColumn_K_Get(2) = .Columns.Add("TENPO", GetType(Integer))
            KeyColumn_K_Get(3) = .Columns.Add("REGNO", GetType(Integer))
            KeyColumn_K_Get(4) = .Columns.Add("KUBN", GetType(Integer))
            KeyColumn_K_Get(5) = .Columns.Add("KYAKU", GetType(Long))
            KeyColumn_K_Get(6) = .Columns.Add("DDATE", GetType(Integer))
            KeyColumn_K_Get(7) = .Columns.Add("DENP", GetType(Integer))
            KeyColumn_K_Get(8) = .Columns.Add("DKUBN", GetType(Integer))
            .PrimaryKey = KeyColumn_K_Get
        End With
        ' mstrSORT lists the same columns in key order.
        mstrSORT = "KAISYA ,S_DATE ,TENPO ,REGNO ,KUBN ,KYAKU ,DDATE ,DENP ,DKUBN "
    End Sub

    '============================================================================================================================
    '   取得項目確認処理（セットキー:TRTZT)
    '   機能説明                ：
    '============================================================================================================================
    Private Sub subTRTZT_Key_9_Set()
        ' Works like subTRTZT_Key_Set, but inserts GYO between DENP and DKUBN, giving ten key
        ' columns (array upper bound 9). Rows must therefore also differ in GYO to avoid a key
        ' clash.
        Dim KeyColumn_K_Get(9) As DataColumn
        ' クイックアクセス用キーのセット
        With mdtbDataT
            KeyColumn_K_Get(0) = .Columns.Add("KAISYA", GetType(Integer))
            KeyColumn_K_Get(1) = .Columns.Add("S_DATE", GetType(Integer))
            KeyColumn_K_Get(2) = .Columns.Add("TENPO", GetType(Integer))
            KeyColumn_K_Get(3) = .Columns.Add("REGNO", GetType(Integer))
            KeyColumn_K_Get(4) = .Columns.Add("KUBN", GetType(Integer))
            KeyColumn_K_Get(5) = .Columns.Add("KYAKU", GetType(Long))
            KeyColumn_K_Get(6) = .Columns.Add("DDATE", GetType(Integer))
            KeyColumn_K_Get(7) = .Columns.Add("DENP", GetType(Integer))
            KeyColumn_K_Get(8) = .Columns.Add("GYO", GetType(Integer))
            KeyColumn_K_Get(9) = .Columns.Add("DKUBN", GetType(Integer))
            .PrimaryKey = KeyColumn_K_Get
        End With
        ' The array is again refilled with this table's own columns before its key is assigned.
        With gdtbOutTableT
            KeyColumn_K_Get(0) = .Columns.Add("KAISYA", GetType(Integer))
            KeyColumn_K_Get(1) = .Columns.Add("S_DATE", GetType(Integer))
            KeyColumn_K_Get(2) = .Columns.Add("TENPO", GetType(Integer))
            KeyColumn_K_Get(3) = .Columns.Add("REGNO", GetType(Integer))
            KeyColumn_K_Get(4) = .Columns.Add("KUBN", GetType(Integer))
            KeyColumn_K_Get(5) = .Columns.Add("KYAKU", GetType(Long))
            KeyColumn_K_Get(6) = .Columns.Add("DDATE", GetType(Integer))
            KeyColumn_K_Get(7) = .Columns.Add("DENP", GetType(Integer))
            KeyColumn_K_Get(8) = .Columns.Add("GYO", GetType(Integer))
            KeyColumn_K_Get(9) = .Columns.Add("DKUBN", GetType(Integer))
            .PrimaryKey = KeyColumn_K_Get
        End With
        ' The sort string mirrors the ten-column key order, with GYO in the same position.
        mstrSORT = "KAISYA ,S_DATE ,TENPO ,REGNO ,KUBN ,KYAKU ,DDATE ,DENP ,GYO ,DKUBN "
    End Sub
End Class
