' Builds the parts of an SQL SELECT over table HACYU (alias A) as form-level string fields: a
' head, a column list, a FROM, a WHERE and an ORDER BY, which subMake_SQL_HACYU resets and then
' joins into mstrSQLM. Column, filter and sort choices come from the global arrays gPara取得M and
' gPara基本 and the form array mintOrder, all read from index 1, where the index or stored code
' picks the column. Filters on columns of aliases B, C or D first call join helpers guarded by
' mblnTable flags. Each WHERE and item fragment starts with its own separator, while each sort
' column ends with one, so every builder only appends to text that has already been seeded.
Option Strict Off
Option Explicit On

Partial Public Class mFrmモニター明細
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Appends one AND condition to mstrSQLM_Where for each slot from 1 to 30 whose blnWhereFlag is
	''' set, using lngFrom and lngTo. Because every fragment starts with AND, mstrSQLM_Where must
	''' already hold a WHERE with at least one condition. Equal bounds give "=", the full range from
	''' 0 up to the column's all-nines limit adds nothing, and any other pair gives BETWEEN. Slots
	''' 2, 8, 12, 13, 15, 16, 20, 21, 23, 25, 28, 29 and 30 never add text.
	''' </summary>
	Private Sub subHACFL_Where()
		
		Dim i As Integer
		
		' gPara基本 is indexed up to 30 with no bounds check, so its upper bound must be at least
		' 30.
		For i = 1 To 30
			
			If gPara基本(i).blnWhereFlag Then
				
				Select Case i
					
                    ' Select Case stops at the first match, so these slots fall through with no
                    ' SQL.
                    Case 29, 30
						
					' The equality test comes before the full-range test, so From = To = 0 yields
					' "A.SDATE = 0" rather than no filter. Example: From 5, To 5 gives "  AND
					' A.SDATE = 5"; From 0, To 99999999 adds nothing; From 10, To 20 gives "  AND
					' A.SDATE BETWEEN 10 AND 20". Values are concatenated into the SQL as numbers.
					Case 1
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						'UPGRADE_WARNING: OLE Null プロパティを Visual Basic .NET で利用できません。 詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"' をクリックしてください。
						If (gPara基本(i).lngFrom = gPara基本(i).lngTo) Then
							
							'単一条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SDATE = " & gPara基本(i).lngFrom
							
						ElseIf (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 99999999) Then 
							
							'何もしない
							'全て
							
						Else
							
							'ふくみ条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SDATE BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
							
						End If
						
					Case 2
						
					' Same pattern as slot 1, but here the full range counts as 0 to 99999 or
					' above.
					Case 3
						
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						'UPGRADE_WARNING: OLE Null プロパティを Visual Basic .NET で利用できません。 詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"' をクリックしてください。
						If (gPara基本(i).lngFrom = gPara基本(i).lngTo) Then
							
							'単一条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TENPO = " & gPara基本(i).lngFrom
							
						ElseIf (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 99999) Then 
							
							'何もしない
							'全て
							
						Else
							
							'ふくみ条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TENPO  BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
							
						End If
						
					' Here the full-range test runs first, so both join calls are skipped when the
					' range is unrestricted. A range like 0 to 9999 cannot also have From = To, so
					' the order of tests makes no difference to the output.
					Case 4
						
						If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 9999 Then
							
							'何もしない
							'全て
							
						Else
							
							' The join helpers run only while the matching mblnTable flag is
							' False, and they run before the condition is appended; the condition
							' names alias C, which the FROM text set in this file does not
							' include.
							If mblnTable(1) = False Then
								Call subBUMON_Add()
							End If
							
							If mblnTable(2) = False Then
								Call subBUNRI_Add()
							End If
							
							'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
							If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
								
								'単一条件時
								mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(C.GRUP, 0 ) = " & gPara基本(i).lngFrom
								
							Else
								
								'ふくみ条件時
								mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(C.GRUP, 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
								
							End If
							
						End If
						
					' Filters on B.GRUP, so only the mblnTable(1) helper is needed, not the
					' mblnTable(2) one that slot 4 also calls.
					Case 5
						
						If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 9999 Then
							
							'何もしない
							'全て
							
						Else
							
							If mblnTable(1) = False Then
								Call subBUMON_Add()
							End If
							
							'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
							If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
								
								'単一条件時
								mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(B.GRUP , 0 ) = " & gPara基本(i).lngFrom
								
							Else
								
								'ふくみ条件時
								mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(B.GRUP , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
								
							End If
							
						End If
						
					' Columns of A need no join; the full range here is 0 to 9999 or above.
					Case 6
						
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						If (gPara基本(i).lngFrom = gPara基本(i).lngTo) Then
							
							'単一条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  A.BUMON = " & gPara基本(i).lngFrom
							
						ElseIf (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 9999) Then 
							
							'何もしない
							'全て
							
						Else
							
							'ふくみ条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  A.BUMON BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
							
						End If
						
					' Like slot 4, the full-range test (0 to 999999 or above) is checked before
					' equality.
					Case 7
						
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						If (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 999999) Then
							
							'何もしない
							'全て
							
						Else
							
							'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
							If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
								
								'単一条件時
								mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SIIRE = " & gPara基本(i).lngFrom
								
							Else
								
								'ふくみ条件時
								mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SIIRE BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
								
							End If
						End If
						
					Case 8
						
					' Filters on D.CLASS, so the helper guarded by mblnTable(3) runs first unless
					' the range is 0 to 9999 or above.
					Case 9
						
						If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 9999 Then
							
							'何もしない
							'全て
							
						Else
							
							If mblnTable(3) = False Then
								Call subSYOHN_Add()
							End If
							
							'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
							If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
								
								'単一条件時
								mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.CLASS , 0 ) = " & gPara基本(i).lngFrom
								
							Else
								
								'ふくみ条件時
								mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.CLASS , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
								
							End If
							
						End If
						
					' The 13-digit limit is a Long literal (L suffix), so the comparison still
					' works above the Integer range.
					Case 10
						
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						If (gPara基本(i).lngFrom = gPara基本(i).lngTo) Then
							
							'単一条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  A.JAN   = " & gPara基本(i).lngFrom
							
						ElseIf (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 9999999999999L) Then 
							
							'何もしない
							'全て
							
						Else
							
							'ふくみ条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  A.JAN   BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
							
						End If
						
					' Uses the same 13-digit full-range limit as slot 10.
					Case 11
						
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						If (gPara基本(i).lngFrom = gPara基本(i).lngTo) Then
							
							'単一条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TANTO = " & gPara基本(i).lngFrom
							
						ElseIf (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 9999999999999L) Then 
							
							'何もしない
							'全て
							
						Else
							
							'ふくみ条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TANTO BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
							
						End If
						
					Case 12, 13
						
					' Same D-table pattern as slot 9, with a full range of 0 to 99 or above.
					Case 14
						
						If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 99 Then
							
							'何もしない
							'全て
							
						Else
							
							If mblnTable(3) = False Then
								Call subSYOHN_Add()
							End If
							
							'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
							If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
								
								'単一条件時
								mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.SYUKYU , 0) = " & gPara基本(i).lngFrom
								
							Else
								
								'ふくみ条件時
								mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.SYUKYU , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
								
							End If
							
						End If
						
					Case 15, 16
						
					' From here on the A columns are wrapped in NVL, so a null value is compared
					' as 0.
					Case 17
						
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						If (gPara基本(i).lngFrom = gPara基本(i).lngTo) Then
							
							'単一条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HTNO , 0) = " & gPara基本(i).lngFrom
							
						ElseIf (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 9999) Then 
							
							'何もしない
							'全て
							
						Else
							
							'ふくみ条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HTNO , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
							
						End If
						
					' Full range is 0 to 9. Example: From 0, To 9 adds nothing; From 1, To 9 gives
					' "BETWEEN 1 AND 9"; From 3, To 3 gives "= 3".
					Case 18
						
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						If (gPara基本(i).lngFrom = gPara基本(i).lngTo) Then
							
							'単一条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KUBN , 0) = " & gPara基本(i).lngFrom
							
						ElseIf (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 9) Then 
							
							'何もしない
							'全て
							
						Else
							
							'ふくみ条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KUBN , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
							
						End If
						
					' Same single-digit limits as slot 18.
					Case 19
						
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						If (gPara基本(i).lngFrom = gPara基本(i).lngTo) Then
							
							'単一条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HAHOU , 0) = " & gPara基本(i).lngFrom
							
						ElseIf (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 9) Then 
							
							'何もしない
							'全て
							
						Else
							
							'ふくみ条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HAHOU , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
							
						End If
						
					Case 20, 21
						
					' Same single-digit limits as slot 18.
					Case 22
						
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						If (gPara基本(i).lngFrom = gPara基本(i).lngTo) Then
							
							'単一条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.IKUBN , 0) = " & gPara基本(i).lngFrom
							
						ElseIf (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 9) Then 
							
							'何もしない
							'全て
							
						Else
							
							'ふくみ条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.IKUBN , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
							
						End If
						
					Case 23
						
					' Same single-digit limits as slot 18.
					Case 24
						
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						If (gPara基本(i).lngFrom = gPara基本(i).lngTo) Then
							
							'単一条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KOSI , 0) = " & gPara基本(i).lngFrom
							
						ElseIf (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 9) Then 
							
							'何もしない
							'全て
							
						Else
							
							'ふくみ条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KOSI , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
							
						End If
						
					Case 25
						
					' Full range is 0 to 99999999, the same limit as slot 1.
					Case 26
						
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						If (gPara基本(i).lngFrom = gPara基本(i).lngTo) Then
							
							'単一条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.NDATE , 0) = " & gPara基本(i).lngFrom
							
						ElseIf (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 99999999) Then 
							
							'何もしない
							'全て
							
						Else
							
							'ふくみ条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.NDATE , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
							
						End If
						
					' Full range is 0 to 99999999, the same limit as slot 26.
					Case 27
						
						'UPGRADE_WARNING: オブジェクト gPara基本.lngFrom の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
						If (gPara基本(i).lngFrom = gPara基本(i).lngTo) Then
							
							'単一条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HDATE , 0) = " & gPara基本(i).lngFrom
							
						ElseIf (gPara基本(i).lngFrom = 0) And (gPara基本(i).lngTo >= 99999999) Then 
							
							'何もしない
							'全て
							
						Else
							
							'ふくみ条件時
							mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HDATE , 0 ) BETWEEN " & gPara基本(i).lngFrom & " AND " & gPara基本(i).lngTo
							
						End If
						
					Case 28
						
				End Select
				
			End If
			
		Next 
		
	End Sub
	
	''' <summary>
	''' Appends one column plus a trailing comma for each code in mintOrder(1) to
	''' mintOrder(mintOrder_Max), then always ends with A.SEQ, which absorbs the last comma and
	''' keeps the clause valid when no code adds anything. mstrSQLM_Order must already start with "
	''' ORDER BY ". A repeated code appends its column twice. Example: codes 3 and 6 with
	''' mintOrder_Max 2 give " ORDER BY  A.TENPO  ,  A.BUMON  ,  A.SEQ ".
	''' </summary>
	Private Sub subHACFL_Order()
		Dim i As Integer
		
		' If mintOrder_Max is 0 or less, the loop body never runs and only A.SEQ is added.
		For i = 1 To mintOrder_Max
			
			' Codes follow the slot numbers used in subHACFL_Where. Code 24 filters on A.KOSI
			' there but adds no sort column here.
			Select Case mintOrder(i)
				
                Case 29, 30
					
				Case 1
					mstrSQLM_Order = mstrSQLM_Order & " A.SDATE , "
					
				Case 2
					
				Case 3
					mstrSQLM_Order = mstrSQLM_Order & " A.TENPO  , "
					
				Case 4
					' Unlike the filters, sort columns from B, C and D make no join call and are
					' not wrapped in NVL, so those aliases must already be in the FROM text.
					mstrSQLM_Order = mstrSQLM_Order & " C.GRUP   , "
					
				Case 5
					mstrSQLM_Order = mstrSQLM_Order & " B.GRUP   , "
					
				Case 6
					mstrSQLM_Order = mstrSQLM_Order & " A.BUMON  , "
					
				Case 7
					mstrSQLM_Order = mstrSQLM_Order & " A.SIIRE  , "
					
				Case 8
					
				Case 9
					mstrSQLM_Order = mstrSQLM_Order & " D.CLASS  , "
					
				Case 10
					mstrSQLM_Order = mstrSQLM_Order & " A.JAN    , "
					
				Case 11
					mstrSQLM_Order = mstrSQLM_Order & " A.TANTO  , "
					
				Case 12, 13
					
				Case 14
					mstrSQLM_Order = mstrSQLM_Order & " D.SYUKYU , "
					
				Case 15, 16
					
				Case 17
					mstrSQLM_Order = mstrSQLM_Order & " A.HTNO  , "
					
				Case 18
					mstrSQLM_Order = mstrSQLM_Order & " A.KUBN   , "
					
				Case 19
					mstrSQLM_Order = mstrSQLM_Order & " A.HAHOU  , "
					
				Case 20, 21
					
				Case 22
					mstrSQLM_Order = mstrSQLM_Order & " A.IKUBN  , "
					
				Case 23
					
				Case 24
					
				Case 25
					
				Case 26
					mstrSQLM_Order = mstrSQLM_Order & " A.NDATE  , "
					
				Case 27
					mstrSQLM_Order = mstrSQLM_Order & " A.HDATE  , "
					
				Case 28
					
			End Select
			
		Next 
		
		' A.SEQ is the final sort key, so rows with equal values in the chosen columns still come
		' out in a fixed order.
		mstrSQLM_Order = mstrSQLM_Order & " A.SEQ "
		
	End Sub
	
	''' <summary>
	''' Resets every clause field, seeds the WHERE with the company filter and the DELDATE and
	''' SIENDDATE conditions, runs the table-check clear and the three builders, and then joins the
	''' five parts into mstrSQLM. The reset must come first because the builders only append to
	''' these fields.
	''' </summary>
	Private Sub subMake_SQL_HACYU()
		
		mstrSQLM = ""
		' KAISYA is always the first selected column, and every fragment from subHACYU_Item starts
		' with a comma, so the column list stays valid whichever items are chosen.
		mstrSQLM_Head = " SELECT NVL(A.KAISYA,0) AS KAISYA "
		mstrSQLM_Item = ""
		' Only HACYU is named here; any other aliases must be added to this field before the final
		' concatenation.
		mstrSQLM_From = " FROM  HACYU A "
		' This seed supplies the WHERE keyword and the first condition, which the later "AND ..."
		' fragments rely on.
		mstrSQLM_Where = " WHERE  A.KAISYA = " & gintIni会社
		
		' When gblnHACYU_ERR is False, only rows with DELDATE 0 are read; when it is True, rows
		' with DELDATE 99999999 are read as well.
		If gblnHACYU_ERR = False Then
			mstrSQLM_Where = mstrSQLM_Where & " AND A.DELDATE = 0 "
		Else
			mstrSQLM_Where = mstrSQLM_Where & " AND ( A.DELDATE = 0 OR A.DELDATE = 99999999 )"
		End If
		
		' Rows with a nonzero SIENDDATE are dropped only while gblnSIENDDATE is set; otherwise no
		' condition is added.
		If gblnSIENDDATE Then
			mstrSQLM_Where = mstrSQLM_Where & " AND  A.SIENDDATE = 0 "
		End If
		
		' Seeds the ORDER BY keyword that the order builder appends to.
		mstrSQLM_Order = " ORDER BY "
		
		
		
		Call subTable_Chk_Clear()
		
		' The item, WHERE and ORDER builders run in this order. mstrSQLM_From is not reset between
		' them, so any FROM text added while they run is still there for the final concatenation.
		Call subHACYU_Item()
		Call subHACYU_Where()
		Call subHACYU_Order()
		
		' Each part carries its own leading spaces, so the parts are joined with no separators,
		' giving " SELECT ... FROM  HACYU A  WHERE ... ORDER BY ...".
		mstrSQLM = mstrSQLM_Head & mstrSQLM_Item & mstrSQLM_From & mstrSQLM_Where & mstrSQLM_Order
		
	End Sub
	
	''' <summary>
	''' For each index from 1 to the upper bound of gPara取得M whose blnGetFlag is set, appends a
	''' comma-prefixed column of A aliased to its own name. Null numeric columns default to 0 and
	''' null text columns to a single space. Indexes 1, 59 to 61 and anything above 65 have no case
	''' and add nothing, and index 0 is never read.
	''' </summary>
	Private Sub subHACYU_Item()
		
		Dim i As Integer
		
		' The array's own bound sets how many indexes are checked, so a shorter array simply skips
		' the later columns.
		For i = 1 To UBound(gPara取得M)
			
			If gPara取得M(i).blnGetFlag Then
				
				Select Case i
					
					Case 2
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.S_DATE   ,0   ) AS S_DATE "
					Case 3
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TENPO    ,0   ) AS TENPO   "
					Case 4
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KUBN     ,0   ) AS KUBN    "
					Case 5
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIIRE    ,0   ) AS SIIRE   "
					Case 6
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DENP     ,0   ) AS DENP    "
					Case 7
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.GYO      ,0   ) AS GYO     "
					Case 8
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.NDATE    ,0   ) AS NDATE   "
					Case 9
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TANTO    ,0   ) AS TANTO   "
					Case 10
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.ITAK     ,0   ) AS ITAK    "
					Case 11
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MAKER    ,0   ) AS MAKER   "
					Case 12
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.BUMON    ,0   ) AS BUMON   "
					Case 13
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.JAN      ,0   ) AS JAN     "
					Case 14
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TOKUBAI  ,0   ) AS TOKUBAI "
					Case 15
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.HAKUBN   ,0   ) AS HAKUBN  "
					Case 16
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.HAHOU    ,0   ) AS HAHOU   "
					Case 17
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TAXKUBN  ,0   ) AS TAXKUBN "
					Case 18
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KOSU     ,0   ) AS KOSU    "
					Case 19
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.IRISUU   ,0   ) AS IRISUU  "
					Case 20
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKIN     ,0   ) AS UKIN    "
					Case 21
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKINS    ,0   ) AS UKINS   "
					Case 22
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKIN     ,0   ) AS DKIN    "
					Case 23
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKINS    ,0   ) AS DKINS   "
					Case 24
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIDATE   ,0   ) AS SIDATE  "
					Case 25
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIKOSU   ,0   ) AS SIKOSU  "
					Case 26
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIDENP   ,0   ) AS SIDENP  "
					Case 27
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SENDDATE ,0   ) AS SENDDATE"
					Case 28
						' Text columns such as MEMO1 fall back to ' ' rather than 0, so their type
						' matches the column.
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MEMO1    ,' ' ) AS MEMO1   "
					Case 29
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MEMO2    ,' ' ) AS MEMO2   "
					Case 30
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SETDATE  ,0   ) AS SETDATE "
					Case 31
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.HENDATE  ,0   ) AS HENDATE "
					Case 32
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DELDATE  ,0   ) AS DELDATE "
					Case 33
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KOSDATE  ,0   ) AS KOSDATE "
					Case 34
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KOSTIME  ,0   ) AS KOSTIME "
					Case 35
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TNMTNO   ,0   ) AS TNMTNO  "
					Case 36
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.PGMID    ,' ' ) AS PGMID   "
					Case 37
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIENDDATE,0   ) AS SIENDDATE  "
					Case 38
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.NDATE1   ,0   ) AS NDATE1  "
					Case 39
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.HINBAN   ,' ' ) AS HINBAN   "
					Case 40
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.COLONO   ,0   ) AS COLONO  "
					Case 41
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIZENO   ,0   ) AS SIZENO  "
					Case 42
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KISETU   ,0   ) AS KISETU  "
					Case 43
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KIKAKCD1 ,0   ) AS KIKAKCD1  "
					Case 44
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KIKAKCD2 ,0   ) AS KIKAKCD2  "
					Case 45
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KIKAKCD3 ,0   ) AS KIKAKCD3  "
					Case 46
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KIKAKCD4 ,0   ) AS KIKAKCD4  "
					Case 47
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KIKAKCD5 ,0   ) AS KIKAKCD5  "
					Case 48
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KIKAKCD6 ,0   ) AS KIKAKCD6  "
					Case 49
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.HINKUBN1 ,0   ) AS HINKUBN1  "
					Case 50
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.HINKUBN2 ,0   ) AS HINKUBN2  "
					Case 51
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.GENKA    ,0   ) AS GENKA  "
					Case 52
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.PRES     ,0   ) AS PRES  "
					Case 53
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MGYO     ,0   ) AS MGYO  "
					Case 54
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.LABELNO  ,0   ) AS LABELNO "
					Case 55
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.COLOR    ,' ' ) AS COLOR "
					Case 56
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SSIZE    ,' ' ) AS SSIZE "
					Case 57
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIZEPAT  ,0   ) AS SIZEPAT "
					Case 58
						mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MPOS     ,0   ) AS MPOS  "
                    ' COALESCE with two arguments returns the same result as the NVL calls above,
                    ' the first non-null value, here defaulting to 0.
                    Case 62
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXNO, 0) AS TAXNO "
                    Case 63
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXRATE, 0) AS TAXRATE "
                    Case 64
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXNO_D, 0) AS TAXNO_D "
                    Case 65
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXRATE_D, 0) AS TAXRATE_D "
				End Select
				
			End If
			
		Next 
		
	End Sub
End Class
