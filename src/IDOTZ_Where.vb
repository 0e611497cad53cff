' Appends one SQL filter clause to the module-level string mstrSQLM_Where for each slot of gPara基本
' whose blnWhereFlag is set, walking the slots from index 1 up to UBound. Each slot number is tied
' to a fixed column, mostly on alias A; a few slots filter on aliases B, C or D, and they first
' call subBUMON_Add, subBUNRI_Add or subSYOHN_Add when the matching mblnTable flag is False. A
' slot whose From and To are equal adds an equality test; otherwise it adds a BETWEEN, or nothing
' when the range is 0 (or blank) up to that slot's ceiling. Every clause starts with AND, so
' mstrSQLM_Where must already hold a condition before this runs.
Option Strict Off
Option Explicit On

Imports clsCommDB.CommFunction
Partial Public Class mFrmモニター明細

    Inherits System.Windows.Forms.Form

    '↓↓2008/08/22 (ADD START) 機能No.5 を参考
    '抽出条件に横軸・縦軸の条件を加える
    Private Sub subIDOTZ_Where()
        ' Slot index into gPara基本; the loop starts at 1, so element 0 is never read.
        Dim IntNo As Integer

        '''''1:日付, 2:周期
        '''''3:店舗, 4:部門グループ, 5:部門

        For IntNo = 1 To UBound(gPara基本)
            ' Inside the With block, .lngFrom, .lngTo, .strFrom and .strTo are the bounds of the
            ' current slot.
            With gPara基本(IntNo)
                ' Slots not marked for filtering are skipped outright, whatever bounds they hold.
                If .blnWhereFlag = False Then GoTo NextField

                ' Each Case is keyed by slot number, not by field name. Slots 2, 12, 13, 15, 16,
                ' 21, 24, 27 and 28 have empty Cases, so they add no condition even when flagged.
                Select Case IntNo

                    Case 1  '日付

                        ' Equal bounds give an exact match; for example, From = To = 5 appends "
                        ' AND  A.S_DATE = 5".
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.S_DATE = " & .lngFrom
                        Else
                            ' The full-range skip is checked only when the bounds differ. From = 0
                            ' with To at or above 99999999 is treated as no restriction.
                            If .lngFrom = 0 And .lngTo >= 99999999L Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.S_DATE BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 2 '周期
                    Case 3 '店舗
                        '削除処理フラグ以前なら不要かと
                        If .lngFrom = .lngTo Then
                            ' For example, From = 10 and To = 25 appends "  AND  A.TENPO  BETWEEN
                            ' 10 AND 25"; From = 0 and To = 9999 appends nothing.
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TENPO = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TENPO  BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If

                    Case 4 '部門グループ
                        ' Here the full-range check comes before the join calls, so an
                        ' unrestricted slot 4 adds no join as well as no condition.
                        If .lngFrom = 0 And .lngTo >= 9999 Then GoTo NextField
                        '部門NOの抽出条件においつければOK
                        If mblnTable(1) = False Then Call subBUMON_Add()
                        '部門グループに該当
                        If mblnTable(2) = False Then Call subBUNRI_Add()
                        ' Slot 4 filters on C.GRUP. Before that, subBUMON_Add is called if
                        ' mblnTable(1) is False, then subBUNRI_Add if mblnTable(2) is False, in
                        ' that order. NVL maps a missing group to 0, so a range starting at 0 also
                        ' matches rows without one.
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(C.GRUP, 0 ) = " & .lngFrom
                        Else
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(C.GRUP, 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 5 '部門
                        ' Slot 5 tests the same mblnTable(1) flag as slot 4 before calling
                        ' subBUMON_Add, and then filters on B.GRUP.
                        If .lngFrom = 0 And .lngTo >= 9999 Then GoTo NextField
                        If mblnTable(1) = False Then Call subBUMON_Add()
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(B.GRUP , 0 ) = " & .lngFrom
                        Else
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(B.GRUP , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If

                    ' Slot 6 filters A.BUMON directly with no join. Its unrestricted range is 0 to
                    ' 9999 or above.
                    Case 6
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.BUMON = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.BUMON BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 7 '仕入先
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SIIRE = " & .lngFrom
                        Else
                            ' For the slot 7, 8, 10 and 11 columns, the ceiling that counts as
                            ' unrestricted differs: 999999, 999999999, 9999999999999 and
                            ' 999999999999999 respectively.
                            If .lngFrom = 0 And .lngTo >= 999999 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SIIRE BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 8 'タンヌルマーカー
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.MAKER = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 999999999L Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.MAKER BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 9 '商品グループ
                        ' Slot 9 skips the join and the condition for the range 0 to 9999 or
                        ' above; otherwise it calls subSYOHN_Add while mblnTable(3) is False and
                        ' filters D.CLASS.
                        If .lngFrom = 0 And .lngTo >= 9999 Then GoTo NextField
                        If mblnTable(3) = False Then Call subSYOHN_Add()
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.CLASS , 0 ) = " & .lngFrom
                        Else
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.CLASS , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 10 'ＪＡＮコードﾟ
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.JAN   = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999999999999L Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.JAN   BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 11 '担当コード
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TANTO = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 999999999999999L Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TANTO BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 12
                    Case 13

                    Case 14 '手入力コード
                        ' Slot 14 uses the same mblnTable(3) guard and subSYOHN_Add as slot 9 but
                        ' filters D.SYUKYU, with 0 to 99 or above counting as unrestricted.
                        If .lngFrom = 0 And .lngTo >= 99 Then GoTo NextField
                        If mblnTable(3) = False Then Call subSYOHN_Add()
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.SYUKYU , 0) = " & .lngFrom
                        Else
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.SYUKYU , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 15 '取引先ＣＤ（仕入）
                    Case 16 '処理エラーＣＤ
                    Case 17 '横軸

                        ' From slot 17 onward every numeric column is wrapped in NVL(..., 0), so
                        ' null values behave as 0 in both the equality and the BETWEEN tests.
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.TNMTNO , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.TNMTNO , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 18 '縦軸

                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KUBN , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KUBN , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 19 '訂正区分
                        ' Slot 19 and slot 40 both filter A.FRKUBN, with unrestricted ceilings of
                        ' 99 and 999. If both are flagged, two ANDed conditions on the same column
                        ' are appended.
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.FRKUBN , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.FRKUBN , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 20 '伝票
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DENP , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99999999L Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DENP , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 21
                    Case 22 '値引有無
                        ' The slot 22 and slot 29 columns treat 0 to 9 or above as unrestricted,
                        ' the narrowest ceiling here.
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.ITAK , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.ITAK , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If

                    Case 23 '値引区分
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.ATEN , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99999 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.ATEN , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 24
                    Case 25 '変更日付
                        ' The slot 25 and slot 26 columns use the same 0 to 99999999 unrestricted
                        ' range as slot 1.
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DDATE , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99999999L Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DDATE , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 26 '納品日付
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.NDATE , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99999999L Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.NDATE , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 27 '単位
                    Case 28 '部門区分
                    Case 29 '伝票行
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DENPR , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DENPR  , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 30
                        ' When mblnKisetuFree is True, mstrWhereInKisetu is appended right after
                        ' the column expression, so that text must supply the whole comparison.
                        ' The slot's From and To, and its unrestricted-range skip, are ignored in
                        ' that mode.
                        If mblnKisetuFree = True Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KISETU ,0) " & mstrWhereInKisetu
                        Else
                            ' With mblnKisetuFree False, slot 30 follows the usual numeric
                            ' pattern, with 0 to 9999 or above as unrestricted.
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KISETU , 0) = " & .lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 9999 Then GoTo NextField
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KISETU , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If
                        End If

                    Case 31 '品番
                        ' String slots compare the trimmed bounds for equality but emit the
                        ' untrimmed strFrom. Each single quote is doubled so the value stays
                        ' inside its SQL literal, and NVL maps a null to one space.
                        If .strFrom.Trim = .strTo.Trim Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HINBAN , ' ') = '" & Replace(.strFrom, "'", "''") & "'"
                        Else
                            ' Unrestricted here means a blank From and a To that sorts at or above
                            ' fifteen z characters. strTo is compared without trimming.
                            If .strFrom.Trim = "" And .strTo >= "zzzzzzzzzzzzzzz" Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HINBAN , ' ' ) BETWEEN '" & Replace(.strFrom, "'", "''") & "' AND '" & Replace(.strTo, "'", "''") & "'"
                        End If
                    Case 32 '色─１コード
                        ' Slots 32 and 33 are numeric again, each with 0 to 9999 or above as
                        ' unrestricted.
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLONO , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLONO , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 33 'サイズNO
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SIZENO , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SIZENO , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 35 '色コード
                        ' Slots 35 and 36 follow the slot 31 string pattern, but their
                        ' unrestricted To threshold is ten z characters.
                        If .strFrom.Trim = .strTo.Trim Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLOR  , ' ') = '" & Replace(.strFrom, "'", "''") & "'"
                        Else
                            If .strFrom.Trim = "" And .strTo >= "zzzzzzzzzz" Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLOR , ' ' ) BETWEEN '" & Replace(.strFrom, "'", "''") & "' AND '" & Replace(.strTo, "'", "''") & "'"
                        End If
                    Case 36 'サイズ
                        If .strFrom.Trim = .strTo.Trim Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SSIZE  , ' ') = '" & Replace(.strFrom, "'", "''") & "'"
                        Else
                            If .strFrom.Trim = "" And .strTo >= "zzzzzzzzzz" Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SSIZE , ' ' ) BETWEEN '" & Replace(.strFrom, "'", "''") & "' AND '" & Replace(.strTo, "'", "''") & "'"
                        End If
                    Case 40 '顧客訂正区分
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.FRKUBN , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 999 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.FRKUBN , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    Case 41 '送信区分
                        ' Slot 41 treats 0 to 99 or above as unrestricted.
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SENDFLAG , 0) = " & .lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99 Then GoTo NextField
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SENDFLAG , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                        End If
                    ' Slot 34, slots 37 to 39, and any slot above 41 fall here and add nothing.
                    Case Else
                End Select

            End With
' Every GoTo NextField lands here, leaving both the Select and the With block and moving on to the
' next slot.
NextField:
        Next

    End Sub
    '↑↑2008/08/22 (ADD E N D )
End Class
