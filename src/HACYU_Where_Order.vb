Option Strict Off
Option Explicit On
Imports System.Data.OracleClient

Partial Public Class mFrmモニター明細
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Appends one SQL condition to mstrSQLM_Where for each gPara基本 entry whose blnWhereFlag is
    ''' True, choosing the column by the entry's index; every condition starts with "  AND  ", so
    ''' whatever already sits in mstrSQLM_Where must accept a leading AND, and since nothing here
    ''' clears the string, a second call without a reset repeats each condition.
    ''' </summary>
    Private Sub subHACYU_Where()
        Dim i As Integer
        ' Index 0 of gPara基本 is never read because the loop starts at 1, and an index above 37
        ' matches no Case and adds nothing.
        For i = 1 To UBound(gPara基本)
            With gPara基本(i)
                ' Entries whose blnWhereFlag is False are skipped entirely, whatever their From
                ' and To hold.
                If .blnWhereFlag = True Then
                    ' Most branches share one rule: equal From and To give "=", From 0 with To at
                    ' or above the field's top value gives no condition, and anything else gives
                    ' an inclusive BETWEEN; indexes 2, 12, 13, 15, 16, 23 to 25 and 27 to 29 have
                    ' empty Case bodies, so a set flag there adds nothing.
                    Select Case i
                        Case 1
                            ' Equality is tested before the full-range test, so From 0 and To 0
                            ' yields "A.S_DATE = 0" rather than no filter.
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.S_DATE = " & .lngFrom
                            Else
                                ' From 0 with To of 99999999 or more counts as the whole range, so
                                ' the empty Then branch writes no date condition at all.
                                If .lngFrom = 0 And .lngTo >= 99999999 Then
                                Else
                                    ' Example: From 100 and To 250 append "  AND  A.S_DATE BETWEEN
                                    ' 100 AND 250", and SQL BETWEEN keeps both ends.
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  A.S_DATE BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case 2
                        Case 3
                            ' When mblnTenpoFree is True the From/To pair is ignored and
                            ' mstrWhereInTenpo is appended straight after the column name, so that
                            ' string has to begin with its own comparison operator.
                            If mblnTenpoFree = True Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TENPO  " & mstrWhereInTenpo
                            Else
                                If .lngFrom = .lngTo Then
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TENPO = " & .lngFrom
                                Else
                                    ' Example: From 0 with To 99999 adds nothing, while From 0
                                    ' with To 500 adds "A.TENPO  BETWEEN 0 AND 500".
                                    If Not (.lngFrom = 0 And .lngTo >= 99999) Then
                                        mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TENPO  BETWEEN " & .lngFrom & " AND " & .lngTo
                                    End If
                                End If
                            End If

                        Case 4
                            ' Here the full-range check comes first, so the add routines below run
                            ' only when a GRUP condition is actually written.
                            If .lngFrom = 0 And .lngTo >= 9999 Then
                            Else
                                ' The condition refers to alias C, so subBUMON_Add and
                                ' subBUNRI_Add run first whenever their mblnTable flags are still
                                ' False; index 5 makes only the first of these calls before using
                                ' alias B.
                                If mblnTable(1) = False Then subBUMON_Add()
                                If mblnTable(2) = False Then subBUNRI_Add()
                                If .lngFrom = .lngTo Then
                                    ' NVL turns a NULL GRUP into 0, so rows without a value are
                                    ' kept by any range that includes 0, for example BETWEEN 0 AND
                                    ' 20.
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(C.GRUP, 0 ) = " & .lngFrom
                                Else
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(C.GRUP, 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case 5
                            If .lngFrom = 0 And .lngTo >= 9999 Then
                            Else
                                If mblnTable(1) = False Then subBUMON_Add()

                                If .lngFrom = .lngTo Then
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(B.GRUP , 0 ) = " & .lngFrom
                                Else
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(B.GRUP , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case 6
                            ' From here on equality is checked before the full-range skip; the
                            ' tops differ per column, 9999 for BUMON, 999999 for SIIRE and
                            ' 999999999 for MAKER.
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.BUMON = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 9999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.BUMON BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 7
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SIIRE = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SIIRE BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 8
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.MAKER = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 999999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.MAKER BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 9
                            If .lngFrom = 0 And .lngTo >= 9999 Then
                            Else
                                ' Conditions on alias D are preceded by subSYOHN_Add while
                                ' mblnTable(3) is False, and index 14 follows the same step before
                                ' using D.SYUKYU.
                                If mblnTable(3) = False Then subSYOHN_Add()
                                If .lngFrom = .lngTo Then
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.CLASS , 0 ) = " & .lngFrom
                                Else
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.CLASS , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case 10
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.JAN   = " & .lngFrom
                            ' Example: From 0 with To 9999999999999 writes nothing, while From
                            ' 4900000000000 with To 4909999999999 writes a BETWEEN on A.JAN; TANTO
                            ' and TNMTNO use the same thirteen-digit top.
                            ElseIf .lngFrom = 0 And .lngTo >= 9999999999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.JAN   BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 11
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TANTO = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 9999999999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TANTO BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 12
                        Case 13
                        Case 14
                            ' For SYUKYU the top is 99, and any lower bound other than 0 always
                            ' produces a condition, even with To at 99.
                            If .lngFrom = 0 And .lngTo >= 99 Then
                            Else
                                If mblnTable(3) = False Then subSYOHN_Add()
                                If .lngFrom = .lngTo Then
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.SYUKYU , 0) = " & .lngFrom
                                Else
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.SYUKYU , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                                End If
                            End If

                        Case 15
                        Case 16
                        Case 17
                            If .lngFrom = .lngTo Then
                                ' TNMTNO and the KUBN, HAHOU, DENP, TOKUBAI and ITAK conditions
                                ' after it wrap the column in NVL(…, 0), so NULL behaves as 0 in
                                ' both the "=" and the BETWEEN form.
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.TNMTNO , 0) = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 9999999999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.TNMTNO , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 18
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KUBN , 0) = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 99 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KUBN , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 19
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HAHOU , 0) = " & .lngFrom
                            ' For HAHOU, TOKUBAI and ITAK the top is 9, so From 0 with To 9 is
                            ' skipped while From 1 with To 9 writes "BETWEEN 1 AND 9".
                            ElseIf .lngFrom = 0 And .lngTo >= 9 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HAHOU , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 20
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DENP , 0) = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 99999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DENP , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 21
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.TOKUBAI , 0) = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 9 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.TOKUBAI , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 22
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.ITAK , 0) = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 9 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.ITAK , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 23
                        Case 24
                        Case 25
                        Case 26
                            If .lngFrom = .lngTo Then
                                ' NDATE, NDATE1 and SENDDATE all treat From 0 with To of 99999999
                                ' or more as the whole range, the same top as S_DATE.
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.NDATE , 0) = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 99999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.NDATE , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 27
                        Case 28
                        Case 29
                        Case 30
                            ' As with stores, mblnKisetuFree True appends mstrWhereInKisetu after
                            ' "NVL(A.KISETU ,0)" and ignores the From/To pair, so that string must
                            ' carry its own operator.
                            If mblnKisetuFree = True Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KISETU ,0) " & mstrWhereInKisetu
                            Else
                                If .lngFrom = .lngTo Then
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KISETU , 0) = " & .lngFrom
                                Else
                                    ' Not(...) replaces the empty-Then form used elsewhere; the
                                    ' skip rule is unchanged, with 9999 as the top.
                                    If Not (.lngFrom = 0 And .lngTo >= 9999) Then
                                        mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KISETU , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                                    End If
                                End If
                            End If

                        Case 31
                            ' Text columns compare trimmed bounds for equality, but the literal
                            ' written is the untrimmed strFrom with each single quote doubled by
                            ' Replace so the quoted value stays closed, e.g. O'K becomes 'O''K'.
                            If .strFrom.Trim() = .strTo.Trim() Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HINBAN , ' ') = '" & Replace(.strFrom, "'", "''") & "'"
                            ' The >= here compares text, so a blank strFrom together with any
                            ' strTo sorting at or after fifteen z's counts as the whole range and
                            ' writes nothing.
                            ElseIf .strFrom.Trim() = "" And .strTo >= "zzzzzzzzzzzzzzz" Then
                            Else
                                ' NVL maps a NULL HINBAN to a single space, so such rows are
                                ' compared as ' ' against both bounds.
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HINBAN , ' ' ) BETWEEN '" & Replace(.strFrom, "'", "''") & "' AND '" & Replace(.strTo, "'", "''") & "'"
                            End If

                        Case 32
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLONO , 0) = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 9999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLONO , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 33
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SIZENO , 0) = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 9999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SIZENO , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 34
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.NDATE1 , 0) = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 99999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.NDATE1 , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                        Case 35
                            If .strFrom.Trim() = .strTo.Trim() Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLOR  , ' ') = '" & Replace(.strFrom, "'", "''") & "'"
                            ' COLOR and SSIZE use the same blank-from rule but treat ten z's as
                            ' the top text.
                            ElseIf .strFrom.Trim() = "" And .strTo >= "zzzzzzzzzz" Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLOR , ' ' ) BETWEEN '" & Replace(.strFrom, "'", "''") & "' AND '" & Replace(.strTo, "'", "''") & "'"
                            End If

                        Case 36
                            If .strFrom.Trim() = .strTo.Trim() Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SSIZE  , ' ') = '" & Replace(.strFrom, "'", "''") & "'"
                            ElseIf .strFrom.Trim() = "" And .strTo >= "zzzzzzzzzz" Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SSIZE , ' ' ) BETWEEN '" & Replace(.strFrom, "'", "''") & "' AND '" & Replace(.strTo, "'", "''") & "'"
                            End If

                        Case 37
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SENDDATE , 0) = " & .lngFrom
                            ElseIf .lngFrom = 0 And .lngTo >= 99999999 Then
                            Else
                                ' SENDDATE closes the list of filterable indexes; 37 is the last
                                ' one with a Case.
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SENDDATE , 0 ) BETWEEN " & .lngFrom & " AND " & .lngTo
                            End If

                    End Select
                End If
            End With
        Next

    End Sub

    ''' <summary>
    ''' Builds the ORDER BY column list in mstrSQLM_Order from mintOrder(1) through
    ''' mintOrder(mintOrder_Max), appending one column per recognised code in the order they appear;
    ''' like the WHERE builder it only appends, so the string must be reset before any repeat call.
    ''' </summary>
    Private Sub subHACYU_Order()

        Dim I As Integer

        For I = 1 To mintOrder_Max
            ' Codes with only a comment, and any value with no Case such as 0 or 37, add no column
            ' and leave the order of the others unchanged.
            Select Case mintOrder(I)
                ' Each entry ends in ", " so the fixed tail can be added afterwards without
                ' checking whether any column came before it.
                Case 1 : mstrSQLM_Order = mstrSQLM_Order & " A.S_DATE , "
                Case 2 'TABLE COUNT ONLY
                Case 3 : mstrSQLM_Order = mstrSQLM_Order & " A.TENPO  , "
                Case 4 : mstrSQLM_Order = mstrSQLM_Order & " C.GRUP   , "
                Case 5 : mstrSQLM_Order = mstrSQLM_Order & " B.GRUP   , "
                Case 6 : mstrSQLM_Order = mstrSQLM_Order & " A.BUMON  , "
                Case 7 : mstrSQLM_Order = mstrSQLM_Order & " A.SIIRE  , "
                Case 8 : mstrSQLM_Order = mstrSQLM_Order & " A.MAKER  , "
                Case 9 : mstrSQLM_Order = mstrSQLM_Order & " D.CLASS  , "
                Case 10 : mstrSQLM_Order = mstrSQLM_Order & " A.JAN    , "
                Case 11 : mstrSQLM_Order = mstrSQLM_Order & " A.TANTO  , "
                Case 12 'NO DATA
                Case 13 'NO DATA
                Case 14 : mstrSQLM_Order = mstrSQLM_Order & " D.SYUKYU , "
                Case 15 'NO DATA
                Case 16 'NO DATA
                Case 17 : mstrSQLM_Order = mstrSQLM_Order & " A.TNMTNO , "
                Case 18 : mstrSQLM_Order = mstrSQLM_Order & " A.KUBN   , "
                Case 19 : mstrSQLM_Order = mstrSQLM_Order & " A.HAKUBN   , "
                Case 20 'TABLE COUNT ONLY
                Case 21 : mstrSQLM_Order = mstrSQLM_Order & " A.TOKUBAI   , "
                Case 22 : mstrSQLM_Order = mstrSQLM_Order & " A.ITAK   , "
                Case 23 'NO DATA
                Case 24 'NO DATA
                Case 25 'NO DATA
                Case 26 : mstrSQLM_Order = mstrSQLM_Order & " A.NDATE  , "
                Case 27 : mstrSQLM_Order = mstrSQLM_Order & " A.HDATE  , "
                Case 28 'NO DATA
                Case 29 'NO DATA
                Case 30 : mstrSQLM_Order = mstrSQLM_Order & " A.KISETU  , "
                Case 31 : mstrSQLM_Order = mstrSQLM_Order & " A.HINBAN  , "
                Case 32 : mstrSQLM_Order = mstrSQLM_Order & " A.COLONO  , "
                Case 33 : mstrSQLM_Order = mstrSQLM_Order & " A.SIZENO  , "
                Case 34 : mstrSQLM_Order = mstrSQLM_Order & " A.NDATE1  , "
                Case 35 : mstrSQLM_Order = mstrSQLM_Order & " A.COLOR   , "
                Case 36 : mstrSQLM_Order = mstrSQLM_Order & " A.SSIZE   , "

            End Select
        Next

        ' A.DENP and A.GYO always close the list as the last sort keys; example: mintOrder_Max 2
        ' with codes 3 and 10 gives " A.TENPO  ,  A.JAN    ,  A.DENP , A.GYO ", and with
        ' mintOrder_Max 0 only these two remain.
        mstrSQLM_Order = mstrSQLM_Order & " A.DENP , A.GYO "

    End Sub

End Class
