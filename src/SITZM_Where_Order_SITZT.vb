' Builds pieces of SQL text for the monitor detail form by concatenating strings into form-level
' fields. The SITZM routines add filter conditions and sort columns to mstrSQLM_Where and
' mstrSQLM_Order. They read per-slot ranges from gPara基本 and sort codes from mintOrder. Both only
' append, so the caller must seed those strings first. Filters on aliases B, C and D first call
' routines that add those tables, guarded by the mblnTable flags. subMake_SQL_SITZT resets the
' SITZT parts, sets the company and deletion-date conditions, runs the item, where and order
' builders in that order, and joins the parts into mstrSQLT.
Option Strict Off
Option Explicit On

Imports clsCommDB
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.VBMath

Partial Public Class mFrmモニター明細
    Inherits System.Windows.Forms.Form

    '店集計及び契約期間指定用


    '---SITZMで必要な変数


    Private Sub subSITZM_Where()


        ' Walks each condition slot from index 1 to the upper bound of gPara基本, so index 0 is
        ' never read. For each slot whose blnWhereFlag is set, it appends one AND condition chosen
        ' by the slot index. Nothing is cleared here, so each call adds to whatever mstrSQLM_Where
        ' already holds, and a second call duplicates the conditions.
        Dim intCnt As Integer

        For intCnt = 1 To UBound(gPara基本)

            With gPara基本(intCnt)
                ' Unflagged slots jump straight to NextCnt, so their From and To values are
                ' ignored even if they are filled in.
                If .blnWhereFlag = False Then GoTo NextCnt


                Select Case intCnt
                    Case 1
                        ' Equality is tested before the all-range test, so From 0 with To 0 still
                        ' writes S_DATE = 0 rather than being skipped.
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.S_DATE = " & gPara基本(intCnt).lngFrom
                        Else
                            ' From 0 with To at or above 99999999 means no filter and adds
                            ' nothing. Any other unequal pair becomes a range, for example From 5
                            ' To 9 gives "AND A.S_DATE BETWEEN 5 AND 9".
                            If .lngFrom = 0 And .lngTo >= 99999999 Then
                                GoTo NextCnt
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.S_DATE BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If

                    ' Slots 2, 12, 13, 15, 16, 19, 23, 24, 26 to 29 and 34 have empty branches,
                    ' and indexes 37 to 40 and above 41 match no case, so flagging those slots
                    ' changes nothing.
                    Case 2  'Where句なし

                    Case 3  '店舗
                        ' When mblnTenpoFree is set, the From/To range is ignored and
                        ' mstrWhereInTenpo is appended right after the column name with no
                        ' operator between them, so that string must carry its own comparison and
                        ' values.
                        If mblnTenpoFree Then   '100921
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TENPO  " & mstrWhereInTenpo
                        Else
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TENPO = " & gPara基本(intCnt).lngFrom
                            Else
                                ' The empty Then branch means every store: From 0 with To at or
                                ' above 99999 writes no condition. The same empty-branch pattern
                                ' recurs below, with a limit sized to each column.
                                If .lngFrom = 0 And .lngTo >= 99999 Then
                                Else
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TENPO  BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                                End If
                            End If
                        End If

                    Case 4  'グループ
                        ' The all-range test comes before the table-add calls, so an unrestricted
                        ' group filter neither writes a condition nor pulls in the extra tables.
                        If .lngFrom = 0 And .lngTo >= 9999 Then
                            GoTo NextCnt
                        End If

                        ' The condition below uses alias C, and both add routines are called when
                        ' their flags are clear. The flag test skips each routine when mblnTable
                        ' already marks it.
                        If mblnTable(1) = False Then
                            Call subBUMON_Add()
                        End If
                        If mblnTable(2) = False Then
                            Call subBUNRI_Add()
                        End If

                        ' NVL maps a missing group to 0, so rows without a group value are kept
                        ' whenever the range includes 0, for example From 0 To 3.
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(C.GRUP, 0 ) = " & gPara基本(intCnt).lngFrom
                        Else
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(C.GRUP, 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                        End If

                    Case 5  '部類
                        If .lngFrom = 0 And .lngTo >= 9999 Then
                            GoTo NextCnt
                        End If

                        ' Only table flag 1 is checked here because this condition uses only alias
                        ' B.
                        If mblnTable(1) = False Then
                            Call subBUMON_Add()
                        End If
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(B.GRUP , 0 ) = " & gPara基本(intCnt).lngFrom
                        Else
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(B.GRUP , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                        End If

                    ' Departments, suppliers and makers are columns of alias A itself, so these
                    ' slots need no table-add call and check the all-range limit only when From
                    ' and To differ.
                    Case 6  '部門
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.BUMON = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.BUMON BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If

                    Case 7  '仕入先
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SIIRE = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SIIRE BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If

                    Case 8  'メーカー
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.MAKER = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 999999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.MAKER BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If

                    Case 9  '分類
                        If .lngFrom = 0 And .lngTo >= 9999 Then
                            GoTo NextCnt
                        End If

                        ' The class condition uses alias D, so the table-3 routine is called first
                        ' when its flag is clear.
                        If mblnTable(3) = False Then
                            Call subSYOHN_Add()
                        End If
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.CLASS , 0 ) = " & gPara基本(intCnt).lngFrom
                        Else
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.CLASS , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                        End If

                    ' JAN and TANTO values are written as bare numbers, and both use thirteen
                    ' nines as the all-range limit.
                    Case 10
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.JAN   = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999999999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.JAN   BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If

                    Case 11 '担当者
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TANTO = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999999999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TANTO BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If
                    Case 12  'Where に無い

                    Case 13  'Where に無い

                    ' Processing category also uses alias D, so, as with slot 9, the all-range
                    ' limit of 99 is checked before table 3 is ensured.
                    Case 14  '処理区分
                        If .lngFrom = 0 And .lngTo >= 99 Then
                            GoTo NextCnt
                        End If

                        If mblnTable(3) = False Then
                            Call subSYOHN_Add()
                        End If
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.SYUKYU , 0) = " & gPara基本(intCnt).lngFrom
                        Else
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.SYUKYU , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                        End If

                    Case 15  'Where に無い

                    Case 16 'Where に無い

                    ' From here on most numeric columns are wrapped in NVL with 0, so NULL values
                    ' compare as 0 and match any range that starts at 0.
                    Case 17  '取引先コード
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.TNMTNO , 0) = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.TNMTNO , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If

                    Case 18  '区分
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KUBN , 0) = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KUBN , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If

                    Case 19  'Where に無い

                    Case 20 '伝票(08/06/17)
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DENP , 0) = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DENP , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If

                    Case 21  '売変区分
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.TOKUBAI , 0) = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.TOKUBAI , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If

                    Case 22  '委託区分
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.ITAK , 0) = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.ITAK , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If
                    Case 23   'Where に無い

                    Case 24   'Where に無い

                    Case 25  '検収日(仕入)
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DDATE , 0) = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99999999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DDATE , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If
                    Case 26  'Where に無い

                    Case 27  'Where に無い

                    Case 28  'Where に無い

                    Case 29  'Where に無い

                    Case 30  '契約期間
                        ' As with stores, mblnKisetuFree switches to the prebuilt
                        ' mstrWhereInKisetu, appended directly after the NVL expression, and the
                        ' numeric range is not used.
                        If mblnKisetuFree Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KISETU ,0) " & mstrWhereInKisetu
                        Else
                            If .lngFrom = .lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KISETU , 0) = " & gPara基本(intCnt).lngFrom
                            Else
                                If .lngFrom = 0 And .lngTo >= 9999 Then
                                Else
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KISETU , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                                End If
                            End If
                        End If
                    Case 31  '品番
                        ' String slots compare trimmed From and To to choose equality, but the
                        ' untrimmed From goes into the literal, so any padding in the value
                        ' reaches the SQL.
                        If .strFrom.Trim = .strTo.Trim Then
                            ' Each single quote in the value is doubled before the value is
                            ' wrapped in quotes, for example O'K becomes 'O''K', so the literal
                            ' closes at the right place.
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HINBAN , 0) = '" & Replace(gPara基本(intCnt).strFrom, "'", "''") & "'"
                        Else
                            ' A blank From with To at or above fifteen z characters counts as
                            ' unrestricted. The test is a plain string comparison, so any To that
                            ' sorts at or after that run also qualifies.
                            If .strFrom.Trim = "" And .strTo >= "zzzzzzzzzzzzzzz" Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HINBAN , ' ' ) BETWEEN '" & Replace(gPara基本(intCnt).strFrom, "'", "''") & "' AND '" & Replace(gPara基本(intCnt).strTo, "'", "''") & "'"
                            End If
                        End If

                    Case 32  'カラーNO
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLONO , 0) = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLONO , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If

                    Case 33  'サイズNO
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SIZENO , 0) = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 9999 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SIZENO , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If

                    Case 34  'Where に無い

                    Case 35  'カラー
                        If .strFrom.Trim = .strTo.Trim Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLOR  , ' ') = '" & Replace(gPara基本(intCnt).strFrom, "'", "''") & "'"
                        Else
                            ' Colour and size use a ten-z limit for the unrestricted test instead
                            ' of fifteen.
                            If .strFrom.Trim = "" And .strTo >= "zzzzzzzzzz" Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLOR , ' ' ) BETWEEN '" & Replace(gPara基本(intCnt).strFrom, "'", "''") & "' AND '" & Replace(gPara基本(intCnt).strTo, "'", "''") & "'"
                            End If
                        End If

                    Case 36  'サイズ
                        If .strFrom.Trim = .strTo.Trim Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SSIZE  , ' ') = '" & Replace(gPara基本(intCnt).strFrom, "'", "''") & "'"
                        Else
                            If .strFrom.Trim = "" And .strTo >= "zzzzzzzzzz" Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SSIZE , ' ' ) BETWEEN '" & Replace(gPara基本(intCnt).strFrom, "'", "''") & "' AND '" & Replace(gPara基本(intCnt).strTo, "'", "''") & "'"
                            End If
                        End If

                    ' Dispatch flag slot 41 follows the same numeric pattern, with 99 as its
                    ' all-range limit.
                    Case 41  '発送区分
                        If .lngFrom = .lngTo Then
                            mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SENDFLAG , 0) = " & gPara基本(intCnt).lngFrom
                        Else
                            If .lngFrom = 0 And .lngTo >= 99 Then
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SENDFLAG , 0 ) BETWEEN " & gPara基本(intCnt).lngFrom & " AND " & gPara基本(intCnt).lngTo
                            End If
                        End If

                End Select

' Jump target for skipped slots. It sits inside the With block, so the loop goes on with the next
' index.
NextCnt:
            End With

        Next

        'Where文の終わり

    End Sub


    ''' <summary>
    ''' Appends one sort column for each entry of mintOrder from 1 to mintOrder_Max, in that order,
    ''' so the first entry is the primary key. Each column is followed by a comma. Codes with empty
    ''' or missing cases add nothing, and a code repeated in mintOrder appends its column twice.
    ''' </summary>
    Private Sub subSITZM_Order()

        Dim intCnt As Integer

        For intCnt = 1 To mintOrder_Max

            ' Columns of B, C and D are written without calling the table-add routines, so those
            ' aliases must already be in the query when codes 4, 5, 9 or 14 are chosen.
            Select Case mintOrder(intCnt)
                Case 1   'S_DATE
                    mstrSQLM_Order = mstrSQLM_Order & " A.S_DATE , "

                Case 2   'Where に無い

                Case 3  '店舗
                    mstrSQLM_Order = mstrSQLM_Order & " A.TENPO  , "

                Case 4  'グループ
                    mstrSQLM_Order = mstrSQLM_Order & " C.GRUP   , "

                Case 5  '部類
                    mstrSQLM_Order = mstrSQLM_Order & " B.GRUP   , "

                Case 6  '部門
                    mstrSQLM_Order = mstrSQLM_Order & " A.BUMON  , "

                Case 7  '仕入先
                    mstrSQLM_Order = mstrSQLM_Order & " A.SIIRE  , "

                Case 8  'メーカー
                    mstrSQLM_Order = mstrSQLM_Order & " A.MAKER  , "

                Case 9  '分類
                    mstrSQLM_Order = mstrSQLM_Order & " D.CLASS  , "

                Case 10
                    mstrSQLM_Order = mstrSQLM_Order & " A.JAN    , "

                Case 11 '担当者
                    mstrSQLM_Order = mstrSQLM_Order & " A.TANTO  , "

                Case 12  '----
                Case 13  '----

                Case 14  '処理区分
                    mstrSQLM_Order = mstrSQLM_Order & " D.SYUKYU , "

                Case 15  '----
                Case 16  '----

                ' Code 20 adds no sort column here even though slot 20 filters on DENP; DENP is
                ' still sorted by the fixed tail below.
                Case 17  '-----
                    mstrSQLM_Order = mstrSQLM_Order & " A.TNMTNO , "

                Case 18  '区分
                    mstrSQLM_Order = mstrSQLM_Order & " A.KUBN   , "

                Case 19  'Where に無い

                Case 20 'Where に無い

                Case 21  '売変区分
                    mstrSQLM_Order = mstrSQLM_Order & " A.TOKUBAI   , "

                Case 22  '委託区分
                    mstrSQLM_Order = mstrSQLM_Order & " A.ITAK   , "

                Case 23   'Where に無い

                Case 24   'Where に無い

                Case 25  '検収日(仕入)
                    mstrSQLM_Order = mstrSQLM_Order & " A.DDATE   , "

                Case 26  '----
                Case 27  '----
                Case 28  '----
                Case 29  '----

                Case 30  '契約期間
                    mstrSQLM_Order = mstrSQLM_Order & " A.KISETU   , "

                Case 31  '品番
                    mstrSQLM_Order = mstrSQLM_Order & " A.HINBAN  , "

                Case 32  'カラーNo
                    mstrSQLM_Order = mstrSQLM_Order & " A.COLONO  , "

                Case 33  'サイズNo
                    mstrSQLM_Order = mstrSQLM_Order & " A.SIZENO  , "

                Case 34  '----

                Case 35  'カラー
                    mstrSQLM_Order = mstrSQLM_Order & " A.COLOR   , "

                Case 36  'サイズ
                    mstrSQLM_Order = mstrSQLM_Order & " A.SSIZE   , "
            End Select
        Next


        ' The fixed tail always closes the list and takes up the last trailing comma, breaking
        ' ties after the chosen keys. With no chosen codes, the clause is just these four columns.
        mstrSQLM_Order = mstrSQLM_Order & " A.DENP , A.SEQ , A.GYO , A.BGYO "
    End Sub

    '***********************************************************************************************
    '*  機能：SITZTを取得するSQLを生成する
    '*
    '*  返り：なし
    '*
    '*  機能：処理データ保存ファイルのキーが設定されているときは、SITZTのｷｰの先頭5項目のデータだけを
    '*　　　取ってくるようにしています。それ以外は今まで通り処理をします。(5.3バグ取り No.9)
    '*
    '***********************************************************************************************

    Private Sub subMake_SQL_SITZT()
        ' gPara取得T(9).blnGetFlag selects which key-setting routine runs, and that routine is
        ' called before the SQL parts are reset.
        If gPara取得T(9).blnGetFlag = True Then
            Call subSITZT_Key_8_Set()
        Else
            Call subSITZT_Key_Set()
        End If

        ' Every part string is reassigned here, so a previous build does not carry into the new
        ' query, unlike the SITZM builders, which only append.
        mstrSQLT = ""

        ' Head ends after the KAISYA column with no comma, so any columns added to mstrSQLT_Item
        ' must begin with their own separating comma to form valid SQL.
        mstrSQLT_Head = " SELECT NVL(A.KAISYA,0) AS KAISYA "

        mstrSQLT_Item = ""

        mstrSQLT_From = " FROM  SITZT A "

        ' The company number from gintIni会社 is concatenated directly as a number, so every WHERE
        ' opens with the company filter.
        mstrSQLT_Where = " WHERE  A.KAISYA = " & gintIni会社

        ' Normally only rows with DELDATE 0 are read. When gblnSIIRE_ERR is set, rows with DELDATE
        ' 99999999 are accepted too, inside a parenthesised OR so it stays grouped apart from the
        ' AND conditions that follow.
        If gblnSIIRE_ERR = False Then
            mstrSQLT_Where = mstrSQLT_Where & " AND A.DELDATE = 0 "
        Else
            mstrSQLT_Where = mstrSQLT_Where & " AND ( A.DELDATE = 0 OR A.DELDATE = 99999999 )"
        End If



        ' Only the keyword is set here. The order builder called below must append at least one
        ' column, or the statement ends in a bare ORDER BY.
        mstrSQLT_Order = " ORDER BY "


        ' The three builders run after all parts are seeded, since the concatenation below uses
        ' whatever they leave in the part strings.
        Call subSITZT_Item()
        Call subSITZT_Where()
        Call subSITZT_Order()


        ' Parts are joined as SELECT, item, FROM, WHERE and ORDER BY with no separators added, so
        ' each part supplies its own leading space.
        mstrSQLT = mstrSQLT_Head & mstrSQLT_Item & mstrSQLT_From & mstrSQLT_Where & mstrSQLT_Order

    End Sub

End Class
