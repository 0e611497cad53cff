' Adds range and equality conditions to mstrSQLM_Where, one for each flagged entry of gPara基本
' indexed 1 through UBound. Each entry's index picks the column; its lngFrom/lngTo or
' strFrom/strTo values become the bounds. A range that spans the whole span the code checks for is
' left out. Some entries call subBUMON_Add, subBUNRI_Add or subSYOHN_Add before they write
' conditions on aliases B, C or D. Every fragment starts with "AND", so mstrSQLM_Where must
' already hold a condition before this runs.
Option Strict Off
Option Explicit On

Imports System.Data.OracleClient
Imports clsCommDB

Partial Public Class mFrmモニター明細
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the criteria array once and appends text to the module-level mstrSQLM_Where, which it
    ''' never clears. Calling it twice without resetting the string repeats every condition.
    ''' </summary>
    Private Sub subTRTZM_Where()

        Dim i As Integer
        ' lngFROMU and lngTOU are only used by entry 2, which joins S_DATE and UTIME into one
        ' sortable key.
        Dim lngFROMU As Long
        Dim lngTOU As Long

        '基準値抽出
        For i = 1 To UBound(gPara基本)
            With gPara基本(i)
                ' An entry with blnWhereFlag False adds nothing. The GoTo leaves the With block
                ' and jumps to Continue_i, which moves on to the next i.
                If .blnWhereFlag = False Then GoTo Continue_i
                Select Case i
                    Case 1  '伝票
                        ' When entry 2 is also flagged, the date is left to entry 2, which writes
                        ' one combined date-and-UTIME condition. That avoids a second, looser
                        ' S_DATE condition.
                        If gPara基本(2).blnWhereFlag = True Then GoTo Continue_i
                        ' The equality form is tested first. Equal bounds can never also be 0 and
                        ' at least 99999999, so the full-range skip only needs to sit in the Else
                        ' branch.
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.S_DATE = " & .lngFrom
                        Else
                            ' From 0 with To at 99999999 or more counts as no date limit, and no
                            ' condition is written.
                            If .lngFrom = 0 And .lngTo >= 99999999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.S_DATE BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 2  '機番・伝票行
                        ' Entry 2 needs entry 1's dates. If entry 2 is flagged without entry 1,
                        ' neither entry adds a condition.
                        If gPara基本(1).blnWhereFlag <> True Then GoTo Continue_i
                        ' The date is shifted six decimal places left and UTIME is added, so one
                        ' BETWEEN covers a span that starts partway through one date and ends
                        ' partway through another. For example, date 3 with UTIME 120000 gives 3 *
                        ' 1000000 + 120000 = 3120000. Long is 64-bit, so 99999999 * 1000000 still
                        ' fits.
                        lngFROMU = gPara基本(1).lngFrom * 1000000 + .lngFrom
                        lngTOU = gPara基本(1).lngTo * 1000000 + .lngTo
                        ' The SQL builds the same composite expression from the row's columns. A
                        ' row matches when its S_DATE and UTIME fall between the two composite
                        ' bounds.
                        mstrSQLM_Where = mstrSQLM_Where & _
                            "  AND  (A.S_DATE * 1000000) + A.UTIME  BETWEEN " & lngFROMU & " AND " & lngTOU
                    Case 3  '店
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.TENPO = " & .lngFrom
                        Else
                            ' Unlike entry 1, the shop range is skipped at 99999 or more, not
                            ' 99999999.
                            If .lngFrom = 0 And .lngTo >= 99999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.TENPO  BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 4  '分類 
                        ' Here the full-range test comes before the add calls, so an unlimited
                        ' range adds no condition and calls neither routine.
                        If .lngFrom = 0 And .lngTo >= 9999 Then GoTo Continue_i
                        ' The condition below uses alias C. subBUMON_Add and subBUNRI_Add are
                        ' called only while mblnTable(1) and mblnTable(2) are not True.
                        If mblnTable(1) <> True Then Call subBUMON_Add()
                        If mblnTable(2) <> True Then Call subBUNRI_Add()
                        If .lngFrom = .lngTo Then
                            ' NVL maps a null GRUP to 0, so rows without a value match a range
                            ' that starts at 0.
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(C.GRUP, 0 ) = " & .lngFrom
                        Else
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(C.GRUP, 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 5  'グループ
                        ' Entry 5 tests against alias B and needs only the mblnTable(1) routine,
                        ' not the one for alias C.
                        If .lngFrom = 0 And .lngTo >= 9999 Then GoTo Continue_i
                        If mblnTable(1) <> True Then Call subBUMON_Add()
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(B.GRUP , 0 ) = " & .lngFrom
                        Else
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(B.GRUP , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 6  '部門
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.BUMON = " & .lngFrom
                        Else
                            ' Entries 6, 7, 8, 10, 11, 12, 13, 15, 17, 20, 21, 22, 25, 32 and 33
                            ' share one pattern: equal bounds give "=", otherwise BETWEEN, unless
                            ' From is 0 and To reaches that entry's upper limit. The Long values
                            ' are written straight into the SQL as digits.
                            If .lngFrom = 0 And .lngTo >= 9999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.BUMON BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 7  '仕入先
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.SIIRE = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.SIIRE BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 8  'メーカー
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.MAKER = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 999999999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.MAKER BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 9  '商品会計
                        ' Entry 9 reads alias D, so subSYOHN_Add is called when mblnTable(3) is
                        ' not True. As with entries 4 and 5, this happens only after the
                        ' full-range skip.
                        If .lngFrom = 0 And .lngTo >= 9999 Then GoTo Continue_i
                        If mblnTable(3) <> True Then Call subSYOHN_Add()
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(D.CLASS , 0 ) = " & .lngFrom
                        Else
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(D.CLASS , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If

                    Case 10 'JAN
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.JAN   = " & .lngFrom
                        Else
                            ' The limit 9999999999999 is beyond Integer range, which is why the
                            ' bounds are Long. Entries 11 and 12 reuse the same limit.
                            If .lngFrom = 0 And .lngTo >= 9999999999999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.JAN   BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 11 '担当
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.TANTO = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999999999999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.TANTO BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 12 '客層１
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.KYAKU = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999999999999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.KYAKU BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 13 '客層２
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.KYKSO = " & .lngFrom
                        Else
                            ' The limit for entry 13 is 999, so From 0 with To 999 adds nothing.
                            If .lngFrom = 0 And .lngTo >= 999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  A.KYKSO BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If

                    Case 14 '取引先コード
                        ' Entry 14 also needs alias D. Its unlimited range is 0 through 99 or
                        ' more, checked before subSYOHN_Add is called.
                        If .lngFrom = 0 And .lngTo >= 99 Then GoTo Continue_i
                        If mblnTable(3) <> True Then Call subSYOHN_Add()
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(D.SYUKYU , 0) = " & .lngFrom
                        Else
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(D.SYUKYU , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 15 '自社登録NO
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.REGNO, 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.REGNO, 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If

                    ' Entries 16, 19, 23, 24, 26, 27, 28, 29 and 34 have empty Case bodies. A
                    ' flagged entry with one of these indexes adds no condition.
                    Case 16 '取引先名

                    Case 17 '仕入先名
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.TNMTNO , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.TNMTNO , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 18 '仕入区分
                        ' gintKUBN_Type picks the mode. With 0 the usual From/To range applies;
                        ' any other value builds an IN list from the three gblnKUBN flags, and
                        ' From/To are ignored.
                        If gintKUBN_Type = 0 Then
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & _
                                     "  AND  NVL(A.KUBN , 0) = " & .lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 99 Then GoTo Continue_i
                                mstrSQLM_Where = mstrSQLM_Where & _
                                     "  AND  NVL(A.KUBN , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If
                        Else
                            ' The list always holds 0, so null or zero KUBN rows match in IN mode
                            ' even when no flag is set.
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.KUBN , 0 ) IN( 0  "
                            ' Each True flag adds its value in order. For example, gblnKUBN_1 and
                            ' gblnKUBN_3 True give "IN( 0 , 1 , 3 )".
                            If gblnKUBN_1 = True Then mstrSQLM_Where = mstrSQLM_Where & " , 1 "
                            If gblnKUBN_2 = True Then mstrSQLM_Where = mstrSQLM_Where & " , 2 "
                            If gblnKUBN_3 = True Then mstrSQLM_Where = mstrSQLM_Where & " , 3 "
                            ' The closing parenthesis is always added, so the list is valid SQL
                            ' even when it holds only 0.
                            mstrSQLM_Where = mstrSQLM_Where & "  ) "
                        End If
                    Case 19 '仕入区分名

                    Case 20 '伝票№
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.DENP , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99999999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.DENP , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 21 '特売区分
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.TOKUBAI , 0) = " & .lngFrom
                        Else
                            ' Entries 21 and 22 treat 0 through 9 or more as unlimited.
                            If .lngFrom = 0 And .lngTo >= 9 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.TOKUBAI , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 22 '委託区分
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.ITAK , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.ITAK , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 23 '入伝№

                    Case 24 '入伝行№

                    Case 25 '伝票日付
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.DDATE , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99999999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.DDATE , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 26 '最終取引日

                    Case 27 '登録日付

                    Case 28 '商単品区分

                    Case 29 '組数

                    Case 30 '季節
                        ' When mblnKisetuFree is True, From/To are ignored. mstrWhereInKisetu is
                        ' appended right after the NVL expression, so that string must supply the
                        ' operator and the values itself.
                        If mblnKisetuFree = True Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.KISETU ,0) " & mstrWhereInKisetu
                        Else
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & _
                                     "  AND  NVL(A.KISETU , 0) = " & .lngFrom
                            Else
                                ' When mblnKisetuFree is False, KISETU follows the usual numeric
                                ' pattern with the limit 9999.
                                If .lngFrom = 0 And .lngTo >= 9999 Then GoTo Continue_i
                                mstrSQLM_Where = mstrSQLM_Where & _
                                     "  AND  NVL(A.KISETU , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If
                        End If
                    Case 31 '品番
                        ' Entries 31, 35 and 36 compare strings. Equality is decided on trimmed
                        ' values, but the untrimmed strFrom is what goes into the SQL, so
                        ' surrounding spaces stay in the literal.
                        If .strFrom.Trim = .strTo.Trim Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.HINBAN , ' ') = '" & Replace(.strFrom, "'", "''") & "'"
                        Else
                            ' A blank From together with a To at or above fifteen "z" characters
                            ' counts as unlimited. Only From is trimmed here; To is compared as it
                            ' stands.
                            If (.strFrom.Trim = "" And .strTo >= "zzzzzzzzzzzzzzz") Then GoTo Continue_i
                            ' Both bounds are written with their quotes doubled. A BETWEEN on
                            ' strings selects by the database's string order.
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.HINBAN , ' ' ) BETWEEN '" & Replace(.strFrom, "'", "''") & "' AND '" & Replace(.strTo, "'", "''") & "'"
                        End If
                    Case 32 'COLONO
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.COLONO , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.COLONO , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If

                    Case 33 'サイズコード
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.SIZENO , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.SIZENO , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 34 'サイズ

                    Case 35 '色
                        If .strFrom.Trim = .strTo.Trim Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.COLOR  , ' ') = '" & Replace(.strFrom, "'", "''") & "'"
                        Else
                            ' The color range uses ten "z" characters as its unlimited upper
                            ' bound, fewer than the fifteen used for HINBAN.
                            If .strFrom.Trim = "" And .strTo >= "zzzzzzzzzz" Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.COLOR , ' ' ) BETWEEN '" & Replace(.strFrom, "'", "''") & "' AND '" & Replace(.strTo, "'", "''") & "'"
                        End If
                    Case 36 'サイズ
                        If .strFrom.Trim = .strTo.Trim Then
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.SSIZE  , ' ') = '" & Replace(.strFrom, "'", "''") & "'"
                        Else
                            ' Entry 36 has the same rules as entry 35, applied to SSIZE. It is
                            ' separate from entry 34, which has no body.
                            If .strFrom.Trim = "" And .strTo >= "zzzzzzzzzz" Then GoTo Continue_i
                            mstrSQLM_Where = mstrSQLM_Where & _
                                 "  AND  NVL(A.SSIZE , ' ' ) BETWEEN '" & Replace(.strFrom, "'", "''") & "' AND '" & Replace(.strTo, "'", "''") & "'"
                        End If
                End Select
            End With
' Every GoTo in the loop jumps here. The label sits just before Next, so a skipped entry goes
' straight to the next index.
Continue_i:
        Next i
    End Sub

End Class
