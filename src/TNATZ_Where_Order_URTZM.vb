' Builds the pieces of a SELECT on table URTZM. subMake_SQL_URTZM resets the shared strings
' mstrSQLM_Head, mstrSQLM_Item, mstrSQLM_From, mstrSQLM_Where and mstrSQLM_Order, and adds the
' fixed filters. It then calls the item, where and order builders and joins the five pieces into
' mstrSQLM. subTNATZ_Where turns each flagged entry of gPara基本 into an "AND" condition, and
' subTNATZ_Order turns the keys in mintOrder into ORDER BY columns. Both only append, so the
' strings must first hold " WHERE ..." and " ORDER BY " as subMake_SQL_URTZM sets them. Conditions
' on aliases B, C and D first call the subBUMON_Add, subBUNRI_Add or subSYOHN_Add helpers, guarded
' by the mblnTable flags.
Option Strict Off
Option Explicit On
Partial Public Class mFrmモニター明細
    Inherits System.Windows.Forms.Form

    '基本項目

    '項目の設定順

    '本文用

    '取得済みかチェックする

    '-------------------------------------------------------------------------------
    '
    '   TNAの条件SQL作成
    '
    '
    Private Sub subTNATZ_Where()

        Dim i As Integer

        ' Used only in case 2, to hold the combined date-and-time bounds.
        Dim longFrom As Long
        Dim longTo As Long


        ' Index 0 of gPara基本 is never read. The index i is the condition number that picks the
        ' column in the Select Case below.
        For i = 1 To UBound(gPara基本)

            With gPara基本(i)

                ' Unflagged entries add nothing. Every fragment begins with "  AND", so it relies
                ' on mstrSQLM_Where already holding a WHERE clause with at least one condition.
                If .blnWhereFlag = True Then


                    Select Case i


                        Case 1     '日付
                            ' When a time condition is also flagged, case 2 writes one combined
                            ' date-time condition, so the plain date condition is skipped to avoid
                            ' a second, narrower filter.
                            If gPara基本(2).blnWhereFlag = True Then GoTo NextLoop2

                            ' Equal bounds give an equality test and different bounds give an
                            ' inclusive BETWEEN. The same pattern is repeated in most cases below.
                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SDATE = " & gPara基本(i).lngFrom

                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SDATE BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If
' Jump target for the skip above; control simply leaves Case 1.
NextLoop2:

                        Case 2      'モニター時間
                            ' A time condition is written only together with a date condition. A
                            ' flagged time with no flagged date adds nothing to the WHERE clause.
                            If gPara基本(1).blnWhereFlag = True Then

                                '合計条件の設定（日付×1000000 + モニター時間）
                                longFrom = (gPara基本(1).lngFrom * 1000000) + gPara基本(i).lngFrom
                                ' For example, date bounds 5..6 and time bounds 930..1800 give
                                ' 5000930..6001800. A row dated 5 at time 2300 scores 5002300 and
                                ' is included. The filter is one continuous span from the start
                                ' date and time to the end date and time, not a daily time window.
                                longTo = (gPara基本(1).lngTo * 1000000) + gPara基本(i).lngTo

                                ' The SQL computes the same date×1000000+time value per row, so it
                                ' can be compared with the bounds built above.
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  (A.SDATE * 1000000) + A.STIME " & _
                                                                        " BETWEEN " & longFrom & " AND " & longTo

                            End If

                        Case 3     'スタンプ
                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TENPO = " & gPara基本(i).lngFrom

                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TENPO  BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If

                        Case 4     'ｸﾞﾙｰ部門Ｇ
                            ' Both aliases are needed here: C supplies GRUP for the condition, and
                            ' B is also added when table 2 has not been set up yet.
                            If Not mblnTable(1) Then
                                Call subBUMON_Add()
                            End If

                            If Not mblnTable(2) Then
                                Call subBUNRI_Add()
                            End If

                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                ' NVL turns a null group into 0, so an equality or range that
                                ' includes 0 also matches rows without a group.
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(C.GRUP, 0 ) = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(C.GRUP, 0 ) BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If

                        Case 5      'ｸﾞﾙｰﾌﾟ分類Ｇ
                            ' Only the table-1 helper is needed for the B.GRUP condition, unlike
                            ' case 4.
                            If Not mblnTable(1) Then
                                Call subBUMON_Add()
                            End If

                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(B.GRUP , 0 ) = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(B.GRUP , 0 ) BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If

                        Case 6      '部門
                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.BUMON = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.BUMON BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If

                        Case 7      '仕入先
                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SIIRE = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.SIIRE BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If


                        Case 8      'メーカー
                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.MAKER = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.MAKER BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If


                        Case 9      '区分Ｇ
                            ' The D alias must be present before D.CLASS is referenced. The same
                            ' guard is repeated for D.SYUKYU in case 14.
                            If Not mblnTable(3) Then
                                Call subSYOHN_Add()
                            End If

                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.CLASS , 0 ) = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.CLASS , 0 ) BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If

                        Case 10      'JAN
                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.JAN   = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.JAN   BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If

                        Case 11      '担当者
                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TANTO = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  A.TANTO BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If

                        ' Cases 12 and 13 have empty bodies, so flagging them adds no condition
                        ' here.
                        Case 12      '品番品名
                        Case 13      '品番カナ

                        Case 14      '商品ｸﾞﾙｰﾌﾟ
                            If Not mblnTable(3) Then
                                Call subSYOHN_Add()
                            End If

                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.SYUKYU , 0) = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(D.SYUKYU , 0 ) BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If

                        ' Case 15 is empty. The range code that follows belongs only to case 16.
                        Case 15      'セットVE額
                        Case 16      '棚番

                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.TANA , 0) = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.TANA , 0 ) BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If

                        Case 17      '発注先No

                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HTNO , 0) = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HTNO , 0 ) BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If

                        Case 18      '区分

                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KUBN , 0) = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KUBN , 0 ) BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If

                        ' Case 19 is empty. The DENP condition belongs only to case 20.
                        Case 19      'マスタ()
                        Case 20      '伝票番号

                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DENP , 0) = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.DENP , 0 ) BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If


                        ' Cases 21 and 23 to 29 add no condition even when flagged.
                        Case 21      '返品

                        Case 22      '依頼No
                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.ITAK , 0) = " & gPara基本(i).lngFrom
                            Else
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.ITAK , 0 ) BETWEEN " & _
                                                                            gPara基本(i).lngFrom & " AND " & _
                                                                            gPara基本(i).lngTo
                            End If

                        Case 23      '上代単価-下代単価

                        Case 24      '原価単価（率）

                        Case 25      '原価単価（率）

                        Case 26      '委託返品数量率

                        Case 27      '一般返品数量率

                        Case 28      'ｸﾞﾙｰﾌﾟ２

                        Case 29      'ｸﾞﾙｰﾌﾟ３

                        Case 30      '季節(部門Gが設定されたときは季節品番を)

                            ' In this mode the season filter is the text held in
                            ' mstrWhereInKisetu, appended directly after the column expression.
                            ' The From/To bounds are ignored.
                            If mblnKisetuFree = True Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KISETU ,0) " & mstrWhereInKisetu

                            Else
                                If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KISETU , 0) = " & gPara基本(i).lngFrom
                                Else
                                    ' A range of 0 up to 9999 or more is treated as "no
                                    ' restriction" and writes nothing. For example, 1..9999 still
                                    ' filters, and so does 0..500.
                                    If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 9999 Then
                                    Else
                                        mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.KISETU , 0 ) BETWEEN " & _
                                                                                    gPara基本(i).lngFrom & " AND " & _
                                                                                    gPara基本(i).lngTo
                                    End If
                                End If
                            End If

                        Case 31      '品番
                            ' The bounds are compared after trimming, but the SQL uses the
                            ' untrimmed strFrom. For example, "AB " and "AB" take the equality
                            ' branch, and the literal keeps the trailing space.
                            If gPara基本(i).strFrom.Trim = gPara基本(i).strTo.Trim Then
                                ' Each single quote is doubled so the value stays inside the SQL
                                ' string literal.
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HINBAN , ' ') = '" & Replace(gPara基本(i).strFrom, "'", "''") & "'"
                            Else
                                ' A blank From with a To at or above the run of "z" characters
                                ' counts as the full range and adds nothing. strTo is compared
                                ' untrimmed here.
                                If gPara基本(i).strFrom.Trim = "" And gPara基本(i).strTo >= "zzzzzzzzzzzzzzz" Then
                                Else
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.HINBAN , ' ' ) BETWEEN '" & _
                                                                                    Replace(gPara基本(i).strFrom, "'", "''") & "' AND '" & _
                                                                                    Replace(gPara基本(i).strTo, "'", "''") & "'"
                                End If
                            End If

                        Case 32      'カラーNo
                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLONO , 0) = " & gPara基本(i).lngFrom
                            Else
                                ' As for season, 0 up to 9999 or more is treated as unrestricted.
                                ' The same test is repeated for size number in case 33.
                                If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 9999 Then
                                Else
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLONO , 0 ) BETWEEN " & _
                                                                                gPara基本(i).lngFrom & " AND " & _
                                                                                gPara基本(i).lngTo
                                End If
                            End If

                        Case 33      'サイズNo
                            If gPara基本(i).lngFrom = gPara基本(i).lngTo Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SIZENO , 0) = " & gPara基本(i).lngFrom
                            Else
                                If gPara基本(i).lngFrom = 0 And gPara基本(i).lngTo >= 9999 Then
                                Else
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SIZENO , 0 ) BETWEEN " & _
                                                                                gPara基本(i).lngFrom & " AND " & _
                                                                                gPara基本(i).lngTo
                                End If
                            End If
                        Case 34      'カラー品名


                        Case 35      'カラー記号
                            If gPara基本(i).strFrom.Trim = gPara基本(i).strTo.Trim Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLOR  , ' ') = '" & Replace(gPara基本(i).strFrom, "'", "''") & "'"
                            Else
                                ' The open-range marker here is ten "z" characters, shorter than
                                ' the one used for 品番. The same test applies in case 36.
                                If gPara基本(i).strFrom.Trim = "" And gPara基本(i).strTo >= "zzzzzzzzzz" Then
                                Else
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.COLOR , ' ' ) BETWEEN '" & _
                                                                                Replace(gPara基本(i).strFrom, "'", "''") & "' AND '" & _
                                                                                Replace(gPara基本(i).strTo, "'", "''") & "'"
                                End If
                            End If

                        Case 36      'サイズ記号
                            If gPara基本(i).strFrom.Trim = gPara基本(i).strTo.Trim Then
                                mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SSIZE  , ' ') = '" & Replace(gPara基本(i).strFrom, "'", "''") & "'"
                            Else
                                If gPara基本(i).strFrom.Trim = "" And gPara基本(i).strTo >= "zzzzzzzzzz" Then
                                Else
                                    mstrSQLM_Where = mstrSQLM_Where & "  AND  NVL(A.SSIZE , ' ' ) BETWEEN '" & _
                                                                                Replace(gPara基本(i).strFrom, "'", "''") & "' AND '" & _
                                                                                Replace(gPara基本(i).strTo, "'", "''") & "'"
                                End If
                            End If


                    End Select

                End If

            End With

        Next

    End Sub
    '-------------------------------------------------------------------------------
    '
    '   TNAの並び順SQL作成
    '
    Private Sub subTNATZ_Order()

        Dim i As Integer

        ' mintOrder(1) to mintOrder(mintOrder_Max) gives the sort priority. A key listed twice
        ' adds its column twice.
        For i = 1 To mintOrder_Max

            Select Case mintOrder(i)

                Case 1     '日付
                    ' Every fragment ends with ", " because the fixed tail below is always
                    ' appended after it.
                    mstrSQLM_Order = mstrSQLM_Order & " A.SDATE , "

                Case 2      'モニター時間
                    mstrSQLM_Order = mstrSQLM_Order & " A.STIME , "

                Case 3     'スタンプ
                    mstrSQLM_Order = mstrSQLM_Order & " A.TENPO  , "

                Case 4     'ｸﾞﾙｰﾌﾟ部門
                    mstrSQLM_Order = mstrSQLM_Order & " C.GRUP   , "

                Case 5      'ｸﾞﾙｰﾌﾟ分類
                    mstrSQLM_Order = mstrSQLM_Order & " B.GRUP   , "

                Case 6      '部門
                    mstrSQLM_Order = mstrSQLM_Order & " A.BUMON  , "

                Case 7      '仕入先
                    mstrSQLM_Order = mstrSQLM_Order & " A.SIIRE  , "

                Case 8      'メーカー
                    mstrSQLM_Order = mstrSQLM_Order & " A.MAKER  , "

                Case 9      '区分Ｇ
                    mstrSQLM_Order = mstrSQLM_Order & " D.CLASS  , "

                Case 10      'JAN
                    mstrSQLM_Order = mstrSQLM_Order & " A.JAN    , "

                Case 11      '担当者
                    mstrSQLM_Order = mstrSQLM_Order & " A.TANTO  , "

                ' Keys with empty bodies (12, 13, 15, 19 to 21, 23 to 29, 34) contribute no sort
                ' column.
                Case 12      '品番品名
                Case 13      '品番カナ

                Case 14      '商品ｸﾞﾙｰﾌﾟ
                    mstrSQLM_Order = mstrSQLM_Order & " D.SYUKYU , "

                Case 15      'セットVE額

                Case 16      '棚番
                    mstrSQLM_Order = mstrSQLM_Order & " A.TANA , "

                Case 17      '発注先No
                    mstrSQLM_Order = mstrSQLM_Order & " A.HTNO , "

                Case 18      '区分
                    mstrSQLM_Order = mstrSQLM_Order & " A.KUBN   , "

                Case 19      'マスタ(標準発注)

                Case 20      'マスタ(伝票)


                Case 21      '返品


                Case 22      '依頼No
                    mstrSQLM_Order = mstrSQLM_Order & " A.ITAK   , "

                Case 23      '上代単価-下代単価


                Case 24      '原価単価（率）


                Case 25      '原価単価（率）


                Case 26      '委託返品数量率


                Case 27      '一般返品数量率


                Case 28      'ｸﾞﾙｰﾌﾟ２


                Case 29      'ｸﾞﾙｰﾌﾟ３


                Case 30      '季節
                    mstrSQLM_Order = mstrSQLM_Order & " A.KISETU   , "

                Case 31      '品番
                    mstrSQLM_Order = mstrSQLM_Order & " A.HINBAN  , "

                Case 32      'Colono
                    mstrSQLM_Order = mstrSQLM_Order & " A.COLONO  , "

                Case 33      'SIZENO
                    mstrSQLM_Order = mstrSQLM_Order & " A.SIZENO  , "

                Case 34     'カラー品名


                Case 35      'カラー
                    mstrSQLM_Order = mstrSQLM_Order & " A.COLOR   , "

                Case 36      'サイズ
                    mstrSQLM_Order = mstrSQLM_Order & " A.SSIZE   , "

            End Select

        Next


        ' The fixed tail closes the trailing comma and gives a stable row order. With no user
        ' keys, the order is just DENP, SEQ, GYO, BGYO.
        mstrSQLM_Order = mstrSQLM_Order & " A.DENP , A.SEQ , A.GYO , A.BGYO"

    End Sub
    '-------------------------------------------------------------------------------
    '　機能 : データ取得用に条件SQLを作成
    '　引数 : なし
    '　戻値 : なし
    '　備考 :
    '-------------------------------------------------------------------------------
    Private Sub subMake_SQL_URTZM()

        ' Every piece is reset here, so each call builds a fresh statement from the current
        ' settings.
        mstrSQLM = ""
        mstrSQLM_Head = " SELECT NVL(A.KAISYA,0) AS KAISYA "
        mstrSQLM_Item = ""
        mstrSQLM_From = " FROM  URTZM A "
        ' The company filter is the first condition, which is why every later fragment can start
        ' with "AND".
        mstrSQLM_Where = " WHERE  A.KAISYA = " & gintIni会社

        ' Without the gblnURIAG_ERR flag, only rows with DELDATE 0 are read. With it, rows marked
        ' 99999999 are included as well.
        If Not gblnURIAG_ERR Then
            mstrSQLM_Where = mstrSQLM_Where & " AND A.DELDATE = 0 "
        Else
            mstrSQLM_Where = mstrSQLM_Where & " AND ( A.DELDATE = 0 OR A.DELDATE = 99999999 )"
        End If
        '区分（マスタ区分）ー--売上対象⇒1,11,2,12 返品⇒31,41,32,42　（０）
        mstrSQLM_Where = mstrSQLM_Where & "  AND A.KUBN  IN ( 1 , 11 , 2 , 12 ) "
        ' The order builder appends its columns after this keyword.
        mstrSQLM_Order = " ORDER BY "

        '取得，設定を初期化
        Call subTable_Chk_Clear()

        ' gintBaraType 0 keeps MKUBN 0 and 1, and any other value keeps MKUBN 0 and 2. This runs
        ' after the table flags are cleared and before the builders add their parts.
        If gintBaraType = 0 Then
            mstrSQLM_Where = mstrSQLM_Where & " AND A.MKUBN IN ( 0 , 1 ) "
        Else
            mstrSQLM_Where = mstrSQLM_Where & " AND A.MKUBN IN ( 0 , 2 ) "
        End If

        ' Items, then conditions, then ordering are built into their own strings, so the call
        ' order does not change the text of each piece.
        Call subURTZM_Item()

        Call subURTZM_Where()

        Call subURTZM_Order()

        ' Each piece carries its own leading space, so plain concatenation produces valid spacing
        ' between SELECT, FROM, WHERE and ORDER BY.
        mstrSQLM = mstrSQLM_Head & mstrSQLM_Item & mstrSQLM_From & mstrSQLM_Where & mstrSQLM_Order

    End Sub
End Class
