' Appends filter conditions for the monitor detail query to mstrSQLM_Where, one "  AND ..." clause
' per flagged entry of gPara基本. Each array index stands for one column: a From value equal to To
' gives an equality test, a differing pair gives BETWEEN, and a range that spans the whole field
' is skipped. Numeric entries use lngFrom/lngTo and text entries use strFrom/strTo. For indexes
' that read columns under aliases B, C or D, subBUMON_Add, subBUNRI_Add or subSYOHN_Add is called
' first whenever the matching mblnTable flag is False. mstrSQLM_Where is only appended to here, so
' the caller must set it up beforehand.
Imports System.Runtime.InteropServices
Imports clsCommDB
Imports System.Data.OleDb
Imports System.Data.OracleClient

Partial Public Class mFrmモニター明細
    Inherits System.Windows.Forms.Form

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     モニターWHERE文作成
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub subURTZM_Where()

        Dim intCnt As Integer
        ' lngStart and lngEnd are used only by index 2, where they hold a date value times 1000000
        ' plus a time value.
        Dim lngStart As Long
        Dim lngEnd As Long

        '条件設定された項目でループ
        For intCnt = 1 To UBound(gPara基本)
            '条件が設定されていなければ(開始値=終了値=0の場合)、次の項目へ
            If gPara基本(intCnt).blnWhereFlag = False Then
                ' GoTo NextLoop jumps to the label just before Next, so it works like a continue.
                ' An unflagged entry adds nothing whatever its From and To hold.
                GoTo NextLoop
            End If

            ' The loop starts at 1, so index 0 of gPara基本 is never read. VB Select Case does not
            ' fall through: an empty Case adds nothing, and it does not run the next Case's code.
            Select Case intCnt
                Case 1 '作成日
                    ' When the time entry (index 2) is also flagged, index 2 writes one combined
                    ' date-and-time condition. Skipping here keeps the date from being tested
                    ' twice.
                    If gPara基本(2).blnWhereFlag = True Then GoTo NextLoop
                    ' The equality check comes before the full-range check. From = To = 0
                    ' therefore gives "S_DATE = 0" and is not treated as "no filter".
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.S_DATE = " & gPara基本(intCnt).lngFrom
                    Else
                        ' From 0 with To of at least 99999999 covers every value the field can
                        ' hold, so no clause is added.
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 99999999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.S_DATE BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                Case 2 '作成時刻
                    ' A time condition needs the date entry to be flagged as well. Without it, the
                    ' time range is ignored and no clause is written.
                    If gPara基本(1).blnWhereFlag = False Then GoTo NextLoop
                    ' The date is shifted six decimal places and the time is added, giving one
                    ' number that sorts by date first and time second. For example, a date value d
                    ' with time 93000 gives d*1000000+93000. This ordering holds only while time
                    ' values stay below 1000000.
                    lngStart = (gPara基本(1).lngFrom * 1000000) + gPara基本(intCnt).lngFrom
                    lngEnd = (gPara基本(1).lngTo * 1000000) + gPara基本(intCnt).lngTo
                    ' The SQL side builds the same expression from A.S_DATE and A.UTIME, so both
                    ' sides of BETWEEN use the same scale. This case has no full-range skip.
                    mstrSQLM_Where = mstrSQLM_Where & _
                        "  AND  (A.S_DATE * 1000000) + A.UTIME  BETWEEN " & lngStart _
                        & " AND " & lngEnd
                ' Uses the same pattern as index 1. Here the full range is 0 up to 99999 or more.
                Case 3 '店舗
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.TENPO = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 99999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.TENPO  BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' The full-range skip is checked before the joins. A filter that selects
                ' everything therefore adds no join. Because To must be at least 9999 to skip,
                ' From = To = 0 still gives an equality clause.
                Case 4 '販売管理メーカーコード
                    If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999) Then GoTo NextLoop
                    ' The clause below reads C.GRUP, and C depends on the joins. Both join helpers
                    ' are called here, each only while its mblnTable flag is False.
                    If mblnTable(1) = False Then
                        subBUMON_Add()  'BUMONテーブル結合
                    End If
                    If mblnTable(2) = False Then
                        subBUNRI_Add()  'BUNRIテーブル結合
                    End If
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        ' Oracle NVL turns a NULL GRUP into 0. Rows without a value then match 0,
                        ' or any range that starts at 0.
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(C.GRUP, 0 ) = " & gPara基本(intCnt).lngFrom
                    Else
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(C.GRUP, 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' Works like index 4 but reads alias B, so only the BUMON join is requested.
                ' Indexes 4 and 5 share mblnTable(1).
                Case 5 '仕入先/メーカー計上部門
                    If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999) Then GoTo NextLoop
                    If mblnTable(1) = False Then
                        subBUMON_Add()  'BUMONテーブル結合
                    End If
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(B.GRUP , 0 ) = " & gPara基本(intCnt).lngFrom
                    Else
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(B.GRUP , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' Uses the equality-then-BETWEEN pattern on A.BUMON. The full-range limit is 9999.
                Case 6 '仕入先別部門
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.BUMON = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.BUMON BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' Uses the same pattern on A.SIIRE. The full-range limit is 9999999.
                Case 7 '仕入先コード
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.SIIRE = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.SIIRE BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' Uses the same pattern on A.MAKER. The full-range limit is 999999999.
                Case 8 'メーカーコード
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.MAKER = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 999999999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.MAKER BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' Like index 4, the skip is tested before the join, so an unfiltered range does
                ' not add the SYOHN join. Index 14 shares mblnTable(3) with this case.
                Case 9 '商品計上部門
                    If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999) Then GoTo NextLoop
                    If mblnTable(3) = False Then
                        subSYOHN_Add()  'SYOHNテーブル結合
                    End If
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(D.CLASS , 0 ) = " & gPara基本(intCnt).lngFrom
                    Else
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(D.CLASS , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' JAN, staff (index 11) and customer (index 12) all use a thirteen-nines upper
                ' limit for the full-range skip.
                Case 10 'JANコード
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.JAN   = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999999999999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.JAN   BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                Case 11 '担当者
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.TANTO = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999999999999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.TANTO BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' When mblnKMFFree is True, lngFrom and lngTo are ignored. mstrWhereInKMF is
                ' placed right after the column name, so it must already hold the operator and its
                ' operand text.
                Case 12 '客先コード
                    If mblnKMFFree = True Then
                        mstrSQLM_Where = mstrSQLM_Where _
                        & "  AND  A.KYAKU  " & mstrWhereInKMF
                    Else
                        If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                "  AND  A.KYAKU = " & gPara基本(intCnt).lngFrom
                        Else
                            ' The full-range skip is reached only in the range branch. Index 12
                            ' adds no clause only when the flag is False and the range is full.
                            If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999999999999) Then GoTo NextLoop
                            mstrSQLM_Where = mstrSQLM_Where & _
                                "  AND  A.KYAKU BETWEEN " & gPara基本(intCnt).lngFrom _
                                & " AND " & gPara基本(intCnt).lngTo
                        End If
                    End If
                Case 13 '客層
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.KYKSO = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  A.KYKSO BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' Works like index 9 but tests D.SYUKYU, with a full-range limit of 99.
                Case 14 '集計商品
                    If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 99) Then GoTo NextLoop
                    If mblnTable(3) = False Then
                        subSYOHN_Add()  'SYOHNテーブル結合
                    End If
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(D.SYUKYU , 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(D.SYUKYU , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' From here on, most numeric columns are wrapped in NVL(...,0), so NULLs compare
                ' as 0.
                Case 15 '売場
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.REGNO, 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.REGNO, 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' Indexes 16, 19, 23, 24, 26 to 29 and 38 to 40 have empty Cases. Even when
                ' flagged, they add nothing to the WHERE text.
                Case 16 '分類
                Case 17 '品区分
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.TNMTNO , 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.TNMTNO , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' The full-range limit for A.KUBN is 99.
                Case 18 '取引区分
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.KUBN , 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 99) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.KUBN , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                Case 19 '税区分名称
                Case 20 '伝票区分
                    ' The full-range limit for A.DENP is 99999999, the same as the date fields.
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.DENP , 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 99999999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.DENP , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' A.TOKUBAI and A.ITAK (index 22) both use 9 as the full-range limit.
                Case 21 '特売区分
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.TOKUBAI , 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.TOKUBAI , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                Case 22
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.ITAK , 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.ITAK , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' Indexes 23 and 24 fall into empty Cases and add nothing. Only index 25 below
                ' produces a clause.
                Case 23 '地区
                Case 24 '入力区分
                Case 25 '伝票日付
                    ' Tests A.DDATE with NVL, so a NULL document date compares as 0. The
                    ' full-range limit is 99999999.
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.DDATE , 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 99999999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.DDATE , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                Case 26 '仕入先別部門名称
                Case 27 'メーカー計上部門コード名称
                Case 28 'メーカー計上部門名称
                Case 29 '仕入先別部門名称
                Case 30 '機設
                    ' This mirrors index 12. With mblnKisetuFree True, mstrWhereInKisetu supplies
                    ' the rest of the predicate after NVL(A.KISETU ,0), and the numeric range is
                    ' ignored.
                    If mblnKisetuFree = True Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.KISETU ,0) " & mstrWhereInKisetu
                    Else
                        If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                "  AND  NVL(A.KISETU , 0) = " & gPara基本(intCnt).lngFrom
                        Else
                            ' In the range branch, 0 up to 9999 or more is treated as unfiltered.
                            If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999) Then GoTo NextLoop
                            mstrSQLM_Where = mstrSQLM_Where & _
                                "  AND  NVL(A.KISETU , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                                & " AND " & gPara基本(intCnt).lngTo
                        End If
                    End If
                Case 31 '品番
                    ' Text entries compare trimmed values to choose equality. The clause itself
                    ' uses the untrimmed strFrom. For example, "AB" and "AB " count as equal and
                    ' produce = 'AB'.
                    If gPara基本(intCnt).strFrom.Trim = gPara基本(intCnt).strTo.Trim Then
                        ' Each single quote is doubled so the value stays inside the SQL string
                        ' literal. NVL maps a NULL HINBAN to one space, which a blank From value
                        ' can match.
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.HINBAN , ' ') = '" & Replace(gPara基本(intCnt).strFrom, "'", "''") & "'"
                    Else
                        ' A blank From with To at or above fifteen "z" characters is treated as
                        ' covering all part numbers. The test uses VB string comparison on the
                        ' untrimmed To.
                        If (gPara基本(intCnt).strFrom.Trim = "" And gPara基本(intCnt).strTo >= "zzzzzzzzzzzzzzz") Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                        "  AND  NVL(A.HINBAN , ' ' ) BETWEEN '" & Replace(gPara基本(intCnt).strFrom, "'", "''") _
                        & "' AND '" & Replace(gPara基本(intCnt).strTo, "'", "''") & "'"
                    End If
                Case 32 '色数字
                    ' Colour and size numbers (indexes 32 and 33) follow the numeric pattern, with
                    ' a full-range limit of 9999.
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.COLONO , 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.COLONO , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                Case 33 'サイズ数字
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.SIZENO , 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.SIZENO , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' Index 34 has no Case and goes to Case Else. Indexes 35 and 36 are text entries
                ' like index 31, with a ten-"z" full-range limit.
                Case 35 '色文字
                    If gPara基本(intCnt).strFrom.Trim = gPara基本(intCnt).strTo.Trim Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.COLOR  , ' ') = '" & Replace(gPara基本(intCnt).strFrom, "'", "''") & "'"
                    Else
                        If (gPara基本(intCnt).strFrom.Trim = "" And gPara基本(intCnt).strTo >= "zzzzzzzzzz") Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.COLOR , ' ' ) BETWEEN '" & Replace(gPara基本(intCnt).strFrom, "'", "''") _
                            & "' AND '" & Replace(gPara基本(intCnt).strTo, "'", "''") & "'"
                    End If
                Case 36 'サイズ文字
                    ' The same trimmed-equality and quote-doubling rules as index 31 apply to
                    ' A.SSIZE.
                    If gPara基本(intCnt).strFrom.Trim = gPara基本(intCnt).strTo.Trim Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.SSIZE  , ' ') = '" & Replace(gPara基本(intCnt).strFrom, "'", "''") & "'"
                    Else
                        If (gPara基本(intCnt).strFrom.Trim = "" And gPara基本(intCnt).strTo >= "zzzzzzzzzz") Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.SSIZE , ' ' ) BETWEEN '" & Replace(gPara基本(intCnt).strFrom, "'", "''") _
                            & "' AND '" & Replace(gPara基本(intCnt).strTo, "'", "''") & "'"
                    End If
                ' Indexes 38 to 40 are empty. Only index 41 writes an A.SENDFLAG condition, with a
                ' full-range limit of 99.
                Case 38 'ハイフン７
                Case 39 '電送フラグ
                Case 40 'データ変換処理日
                Case 41 '電送フラグ
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.SENDFLAG , 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 99) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.SENDFLAG , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' A.MENKUBN uses 9 as its full-range limit. Index 42 has no Case and adds nothing.
                Case 43 '明細区分
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.MENKUBN  , 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 9) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.MENKUBN  , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' A.MEN_STATE_CD uses 99999 as its full-range limit.
                Case 44 '読み込みＩＤ
                    If gPara基本(intCnt).lngFrom = gPara基本(intCnt).lngTo Then
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.MEN_STATE_CD  , 0) = " & gPara基本(intCnt).lngFrom
                    Else
                        If (gPara基本(intCnt).lngFrom = 0 And gPara基本(intCnt).lngTo >= 99999) Then GoTo NextLoop
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  NVL(A.MEN_STATE_CD  , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom _
                            & " AND " & gPara基本(intCnt).lngTo
                    End If
                ' Any index without its own Case, including any above 44 up to UBound(gPara基本),
                ' adds nothing.
                Case Else
            End Select

' The label sits just before Next, so every GoTo NextLoop moves on to the next index without
' appending anything.
NextLoop:
        Next

    End Sub

End Class
