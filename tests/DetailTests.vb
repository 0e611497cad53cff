' 明細の抽出（gblnGeT明細）：テーブルコードごとの行と並び、条件の規則
Public Class DetailTests
    Inherits DBTest

    ''' <summary>
    ''' Six SITZM rows go in with TENPO out of order (30, 10, 20), so the expected order 10, 20, 30
    ''' can only come from the order set on condition 3. Three rows must drop: the TENPO 20 row with
    ''' MKUBN 2, the TENPO 50 row outside 10..30, and the company 2 row. The MKUBN 1 row at TENPO 10
    ''' is kept. This test sets no company, yet the company 2 row still drops.
    ''' </summary>
    <Fact>
    Public Sub 仕入明細_36は会社と店舗範囲とMKUBNで絞り店舗順に返す()
        subInsert("SITZM", "KAISYA,TENPO,MKUBN,DELDATE,S_DATE,DKIN,DENP",
                  {1, 30, 0, 0, 20261203, 300, 1},
                  {1, 10, 1, 0, 20261201, 100, 2},
                  {1, 20, 0, 0, 20261202, 200, 3},
                  {1, 20, 2, 0, 20261202, 999, 4},
                  {1, 50, 0, 0, 20261202, 999, 5},
                  {2, 20, 0, 0, 20261202, 999, 6})

        Dim frm = fncRun(Sub(f)
                             f.gintTABLE = 36
                             f.gblnGeT明細 = True
                             ' Condition 3 limits TENPO to 10..30, and its order number 1 makes it
                             ' the first sort key.
                             sub条件(f, 3, 10, 30, 1)
                             f.gPara取得M(2).blnGetFlag = True
                             f.gPara取得M(3).blnGetFlag = True
                             f.gPara取得M(21).blnGetFlag = True
                         End Sub)

        Assert.False(frm.gblnCancel)
        ' gintRowCoM must equal the rows in gdtbOutTableM, here 3.
        Assert.Equal(3, frm.gintRowCoM)
        ' KAISYA comes first even without an item flag, as the logged SQL in ExitTests also shows.
        ' S_DATE, TENPO and DKIN follow for the three item flags set above.
        Assert.Equal("KAISYA,S_DATE,TENPO,DKIN", fnc列名(frm.gdtbOutTableM))
        Assert.Equal("10,20,30", fnc列(frm.gdtbOutTableM, "TENPO"))
        Assert.Equal("100,200,300", fnc列(frm.gdtbOutTableM, "DKIN"))
        Assert.Equal("1,1,1", fnc列(frm.gdtbOutTableM, "KAISYA"))
    End Sub

    <Fact>
    Public Sub 売上明細_34は売上区分と顧客一覧で絞りURIAG_ERRで削除予定行も返す()
        ' DENP 1 (KUBN 1, customer 100) and DENP 2 (KUBN 12, MKUBN 1, customer 200) pass. The
        ' others drop: DENP 3 has a listed customer but KUBN 31, DENP 4 has customer 300 outside
        ' the list, DENP 5 has DELDATE 99999999, and DENP 6 is company 2.
        subInsert("URTZM", "KAISYA,KUBN,MKUBN,DELDATE,KYAKU,DENP",
                  {1, 1, 0, 0, 100, 1},
                  {1, 12, 1, 0, 200, 2},
                  {1, 31, 0, 0, 100, 3},
                  {1, 2, 0, 0, 300, 4},
                  {1, 11, 0, 99999999, 100, 5},
                  {2, 1, 0, 0, 100, 6})
        Dim sub売上 = Sub(f As mFrmモニター明細)
                        f.gintTABLE = 34
                        f.gblnGeT明細 = True
                        f.gPara取得M(10).blnGetFlag = True
                        f.mblnKMFFree = True
                        ' Customer list for the KMF switch; the entries are Long, and
                        ' mintKMF_Free_MAX is set to the list length 2.
                        f.mudtKMF_SET = {100L, 200L}
                        f.mintKMF_Free_MAX = 2
                        ' Only the where flag of condition 12 is set, with no bounds; with
                        ' mblnKMFFree on, the customer list does the filtering.
                        f.gPara基本(12).blnWhereFlag = True
                    End Sub

        Assert.Equal("1,2", fnc列(fncRun(sub売上).gdtbOutTableM, "DENP"))
        ' With gblnURIAG_ERR the DELDATE 99999999 row (DENP 5) comes back too; the other dropped
        ' rows stay out.
        Assert.Equal("1,2,5", fnc列(fncRun(Sub(f)
                                                sub売上(f)
                                                f.gblnURIAG_ERR = True
                                            End Sub).gdtbOutTableM, "DENP"))
    End Sub

    <Fact>
    Public Sub 移動明細_38はIDO_ERRで削除予定行も返し伝票順に並べる()
        ' Rows go in with DENP 3, 2, 4, 1 so that the sort is visible. DENP 2 has DELDATE
        ' 99999999, and DENP 4 has the date 20261201 in DELDATE.
        subInsert("IDOTZ", "KAISYA,MKUBN,DELDATE,DENP",
                  {1, 0, 0, 3},
                  {1, 1, 99999999, 2},
                  {1, 0, 20261201, 4},
                  {1, 0, 0, 1})
        Dim sub移動 = Sub(f As mFrmモニター明細)
                        f.gintTABLE = 38
                        f.gblnGeT明細 = True
                        f.gPara取得M(9).blnGetFlag = True
                    End Sub

        ' By default only the DELDATE 0 rows come back, sorted by DENP: 1, 3.
        Assert.Equal("1,3", fnc列(fncRun(sub移動).gdtbOutTableM, "DENP"))
        ' gblnIDO_ERR adds the 99999999 row (DENP 2), but the row with DELDATE 20261201 still
        ' stays out.
        Assert.Equal("1,2,3", fnc列(fncRun(Sub(f)
                                                sub移動(f)
                                                f.gblnIDO_ERR = True
                                            End Sub).gdtbOutTableM, "DENP"))
    End Sub

    <Fact>
    Public Sub HACFL明細_32は会社の行を指定の並びの後SEQ順に返す()
        ' These HACFL rows have no DELDATE or MKUBN columns; the company 2 row drops.
        subInsert("HACFL", "KAISYA,TENPO,SEQ",
                  {1, 20, 1},
                  {1, 10, 2},
                  {1, 10, 1},
                  {2, 10, 3})

        Dim frm = fncRun(Sub(f)
                             f.gintTABLE = 32
                             f.gblnGeT明細 = True
                             f.gPara取得M(2).blnGetFlag = True
                             f.gPara取得M(3).blnGetFlag = True
                             ' 0..99999 covers every TENPO, so condition 3 only sorts here; the
                             ' test on From and To shows that 0 to 99999 does not filter.
                             sub条件(f, 3, 0, 99999, 1)
                         End Sub)

        ' The TENPO 10 rows come first, SEQ 1 before SEQ 2 though they were inserted the other way
        ' round; then TENPO 20.
        Assert.Equal("10,10,20", fnc列(frm.gdtbOutTableM, "TENPO"))
        Assert.Equal("1,2,1", fnc列(frm.gdtbOutTableM, "SEQ"))
    End Sub

    <Fact>
    Public Sub 発注明細_33は店舗一覧で絞りHACYU_ERRとSIENDDATEのスイッチに従う()
        ' DENP 2 has DELDATE 99999999, DENP 3 a nonzero SIENDDATE, and DENP 4 TENPO 30, which is
        ' outside the store list.
        subInsert("HACYU", "KAISYA,TENPO,DELDATE,SIENDDATE,DENP",
                  {1, 10, 0, 0, 1},
                  {1, 20, 99999999, 0, 2},
                  {1, 10, 0, 20261201, 3},
                  {1, 30, 0, 0, 4})
        Dim sub発注 = Sub(f As mFrmモニター明細)
                        f.gintTABLE = 33
                        f.gblnGeT明細 = True
                        f.gPara取得M(6).blnGetFlag = True
                        f.mblnTenpoFree = True
                        ' Store list for mblnTenpoFree; the where flag of condition 3 is set below
                        ' with no bounds.
                        f.mudtTENPO_SET = {10, 20}
                        f.mintTENPO_Free_MAX = 2
                        f.gPara基本(3).blnWhereFlag = True
                    End Sub

        ' Default: DENP 1 and 3 come back, so the SIENDDATE row is kept and the 99999999 row
        ' dropped.
        Assert.Equal("1,3", fnc列(fncRun(sub発注).gdtbOutTableM, "DENP"))
        ' With both switches on the result flips: DENP 2 comes in and DENP 3, whose SIENDDATE is
        ' not 0, goes out.
        Assert.Equal("1,2", fnc列(fncRun(Sub(f)
                                              sub発注(f)
                                              f.gblnHACYU_ERR = True
                                              f.gblnSIENDDATE = True
                                          End Sub).gdtbOutTableM, "DENP"))
    End Sub

    <Fact>
    Public Sub 発注明細_331は日付範囲の行と仕入日付が0か範囲内の行を返す()
        ' Range 20261201..20261210. DENP 1 has S_DATE in range. DENP 2 has S_DATE outside but
        ' SIDATE 0. DENP 3 has S_DATE outside but SIDATE 20261203 in range. DENP 4 has both dates
        ' outside and is the only row dropped.
        subInsert("HACYU", "KAISYA,DELDATE,S_DATE,SIDATE,DENP",
                  {1, 0, 20261205, 20261120, 1},
                  {1, 0, 20261115, 0, 2},
                  {1, 0, 20261115, 20261203, 3},
                  {1, 0, 20261115, 20261120, 4})

        Dim frm = fncRun(Sub(f)
                             f.gintTABLE = 331
                             f.gblnGeT明細 = True
                             f.gPara取得M(6).blnGetFlag = True
                             ' The bounds of condition 1 are set without its where flag, and the
                             ' expected result still depends on them.
                             f.gPara基本(1).lngFrom = 20261201
                             f.gPara基本(1).lngTo = 20261210
                         End Sub)

        Assert.Equal("1,2,3", fnc列(frm.gdtbOutTableM, "DENP"))
    End Sub

    <Fact>
    Public Sub 棚卸明細_39はTNAERRのスイッチに従い日付と時刻を続けて絞る()
        ' The span is 12/01 22:00 to 12/02 01:00. DENP 1 (12/01 23:00) and DENP 2 (12/02 00:50)
        ' fall inside it. DENP 3 (12/02 02:00) and DENP 5 (12/01 10:00) fall outside. DENP 4 is
        ' inside but has TNAERR 2. Times are HHmmss integers, so 5000 is 00:50:00 and 10000 is
        ' 01:00:00.
        subInsert("TNATZ", "KAISYA,MKUBN,DELDATE,SDATE,STIME,TNAERR,DENP",
                  {1, 0, 0, 20261201, 230000, 0, 1},
                  {1, 0, 0, 20261202, 5000, 0, 2},
                  {1, 0, 0, 20261202, 20000, 0, 3},
                  {1, 0, 0, 20261201, 233000, 2, 4},
                  {1, 0, 0, 20261201, 100000, 0, 5})
        ' 12/01 22:00 から 12/02 01:00 まで
        Dim sub棚卸 = Sub(f As mFrmモニター明細)
                        f.gintTABLE = 39
                        f.gblnGeT明細 = True
                        f.gPara取得M(4).blnGetFlag = True
                        sub条件(f, 1, 20261201, 20261202)
                        ' Time From 220000 is larger than To 10000. The expected rows are those
                        ' between date From plus time From and date To plus time To.
                        sub条件(f, 2, 220000, 10000)
                    End Sub

        Assert.Equal("1,2", fnc列(fncRun(sub棚卸).gdtbOutTableM, "DENP"))
        ' With gblnTNAERR only the TNAERR row (DENP 4) comes back.
        Assert.Equal("4", fnc列(fncRun(Sub(f)
                                           sub棚卸(f)
                                           f.gblnTNAERR = True
                                       End Sub).gdtbOutTableM, "DENP"))
        ' With gblnTANATZ_ALL rows come back whatever TNAERR holds: 1, 2 and 4.
        Assert.Equal("1,2,4", fnc列(fncRun(Sub(f)
                                               sub棚卸(f)
                                               f.gblnTANATZ_ALL = True
                                           End Sub).gdtbOutTableM, "DENP"))
    End Sub

    <Fact>
    Public Sub TRTZM明細_71は区分チェックと日付時刻の範囲で絞る()
        ' The span is 12/01 09:00 to 12/02 18:00. DENP 5 (12/01 08:00) is before it, while DENP 6
        ' (12/02 08:00) is inside. DENP 3 has KUBN 2, which is not checked.
        subInsert("TRTZM", "KAISYA,MKUBN,DELDATE,KUBN,S_DATE,UTIME,DENP",
                  {1, 0, 0, 0, 20261201, 120000, 1},
                  {1, 0, 0, 1, 20261201, 120000, 2},
                  {1, 0, 0, 2, 20261201, 120000, 3},
                  {1, 0, 0, 3, 20261201, 120000, 4},
                  {1, 0, 0, 1, 20261201, 80000, 5},
                  {1, 0, 0, 1, 20261202, 80000, 6})

        Dim frm = fncRun(Sub(f)
                             f.gintTABLE = 71
                             f.gblnGeT明細 = True
                             f.gPara取得M(10).blnGetFlag = True
                             sub条件(f, 1, 20261201, 20261202)
                             sub条件(f, 2, 90000, 180000)
                             sub条件(f, 18, 0, 99)
                             f.gintKUBN_Type = 1
                             f.gblnKUBN_1 = True
                             ' Only boxes 1 and 3 are checked, yet the expected result also keeps
                             ' the KUBN 0 row (DENP 1).
                             f.gblnKUBN_3 = True
                         End Sub)

        Assert.Equal("1,2,4,6", fnc列(frm.gdtbOutTableM, "DENP"))
    End Sub

    <Fact>
    Public Sub グループと分類の条件はマスタを外部結合しマスタの無い行を0とする()
        ' BUMON gives a GRUP per KAISYA and CD, BUNRI gives a GRUP for that group, and SYOHN gives
        ' a CLASS per company, store and code. DENP 3 has department 300 with no BUMON row and
        ' TENPO 20 with no SYOHN row. DENP 2 has a JAN with no SYOHN row.
        subInsert("BUMON", "KAISYA,CD,GRUP", {1, 100, 7}, {1, 200, 8}, {2, 100, 8})
        subInsert("BUNRI", "KAISYA,CD,GRUP", {1, 7, 70}, {1, 8, 80})
        subInsert("SYOHN", "KAISYA,TENPO,CD,CLASS", {1, 10, 4901, 5})
        subInsert("SITZM", "KAISYA,MKUBN,DELDATE,BUMON,TENPO,JAN,DENP",
                  {1, 0, 0, 100, 10, 4901, 1},
                  {1, 0, 0, 200, 10, 4902, 2},
                  {1, 0, 0, 300, 20, 4901, 3})
        Dim fncDENP = Function(sub条件設定 As Action(Of mFrmモニター明細))
                          Return fnc列(fncRun(Sub(f)
                                                  f.gintTABLE = 36
                                                  f.gblnGeT明細 = True
                                                  f.gPara取得M(9).blnGetFlag = True
                                                  sub条件設定(f)
                                              End Sub).gdtbOutTableM, "DENP")
                      End Function

        ' Condition 4 compares BUNRI's GRUP: DENP 1 has BUMON 100, which gives group 7, and BUNRI
        ' maps 7 to 70.
        Assert.Equal("1", fncDENP(Sub(f) sub条件(f, 4, 70, 70)))
        ' The range 0..80 also keeps DENP 3, whose missing masters count as 0. With the order on
        ' condition 4 the expected order is 1, 2, 3.
        Assert.Equal("1,2,3", fncDENP(Sub(f) sub条件(f, 4, 0, 80, 1)))
        ' Condition 5 compares BUMON's GRUP. Only DENP 2 (department 200) has 8; the company 2
        ' BUMON row that maps 100 to 8 does not apply to company 1 rows.
        Assert.Equal("2", fncDENP(Sub(f) sub条件(f, 5, 8, 8)))
        ' Condition 9 compares SYOHN's CLASS. DENP 3 has JAN 4901 but TENPO 20, so it does not get
        ' CLASS 5: the store is part of the match.
        Assert.Equal("1", fncDENP(Sub(f) sub条件(f, 9, 5, 5)))
        ' The range 0..0 picks the rows with no SYOHN match.
        Assert.Equal("2,3", fncDENP(Sub(f) sub条件(f, 9, 0, 0)))
    End Sub

    <Fact>
    Public Sub 品番とカラーの条件は大文字小文字と末尾の空白を区別し引用符と円記号をそのまま比べる()
        ' DENP 2 differs from DENP 1 only by a trailing space and a lower-case colour. DENP 3
        ' holds a backslash and a colour with a trailing space. DENP 4 holds a single quote and a
        ' trailing backslash. Values go in as parameters, so they are stored exactly as written.
        subInsert("SITZM", "KAISYA,MKUBN,DELDATE,HINBAN,COLOR,DENP",
                  {1, 0, 0, "AB1", "RED", 1},
                  {1, 0, 0, "AB1 ", "red", 2},
                  {1, 0, 0, "B\1", "RED ", 3},
                  {1, 0, 0, "O'K\", "RED", 4})
        Dim fncDENP = Function(i As Integer, strValue As String) fnc列(fncRun(Sub(f)
                                                                              f.gintTABLE = 36
                                                                              f.gblnGeT明細 = True
                                                                              f.gPara取得M(9).blnGetFlag = True
                                                                              f.gPara基本(i).blnWhereFlag = True
                                                                              f.gPara基本(i).strFrom = strValue
                                                                              f.gPara基本(i).strTo = strValue
                                                                          End Sub).gdtbOutTableM, "DENP")

        ' "AB1" does not match "AB1 ", so the trailing space counts.
        Assert.Equal("1", fncDENP(31, "AB1"))
        Assert.Equal("3", fncDENP(31, "B\1"))
        ' The quote and the backslash are compared as plain characters.
        Assert.Equal("4", fncDENP(31, "O'K\"))
        ' Condition 35 on COLOR leaves out both "red" and "RED ".
        Assert.Equal("1,4", fncDENP(35, "RED"))
    End Sub

    <Fact>
    Public Sub 季節一覧は選んだ季節の行だけを返す()
        subInsert("SITZM", "KAISYA,MKUBN,DELDATE,KISETU,DENP", {1, 0, 0, 1, 1}, {1, 0, 0, 2, 2}, {1, 0, 0, 3, 3})

        Dim frm = fncRun(Sub(f)
                             f.gintTABLE = 36
                             f.gblnGeT明細 = True
                             f.gPara取得M(9).blnGetFlag = True
                             f.mblnKisetuFree = True
                             f.mudtKISETU_SET = {1, 3}
                             f.mintKISETU_Free_MAX = 2
                             ' Where flag 30 with mblnKisetuFree filters by the season list {1,
                             ' 3}, so DENP 2 (season 2) drops.
                             f.gPara基本(30).blnWhereFlag = True
                         End Sub)

        Assert.Equal("1,3", fnc列(frm.gdtbOutTableM, "DENP"))
    End Sub

    <Fact>
    Public Sub FromとToが同じなら0でも絞り_0から最大までなら絞らない()
        ' DENP 3 has a NULL TENPO.
        subSQL("INSERT INTO SITZM (KAISYA,MKUBN,DELDATE,TENPO,DENP) VALUES (1,0,0,0,1),(1,0,0,10,2),(1,0,0,NULL,3)")
        Dim fncDENP = Function(lngTo As Long) fnc列(fncRun(Sub(f)
                                                              f.gintTABLE = 36
                                                              f.gblnGeT明細 = True
                                                              f.gPara取得M(9).blnGetFlag = True
                                                              sub条件(f, 3, 0, lngTo)
                                                          End Sub).gdtbOutTableM, "DENP")

        ' From = To = 0 filters for TENPO 0, so the NULL row and the TENPO 10 row drop.
        Assert.Equal("1", fncDENP(0))
        ' 0 to 99999 applies no filter, so even the NULL TENPO row comes back.
        Assert.Equal("1,2,3", fncDENP(99999))
    End Sub

    <Fact>
    Public Sub BaraTypeが0以外ならMKUBNは0と2()
        ' MKUBN is 0, 1 and 2. The first test keeps 0 and 1 by default; with gintBaraType 1 the
        ' expected set becomes 0 and 2.
        subInsert("SITZM", "KAISYA,DELDATE,MKUBN,DENP", {1, 0, 0, 1}, {1, 0, 1, 2}, {1, 0, 2, 3})

        Dim frm = fncRun(Sub(f)
                             f.gintTABLE = 36
                             f.gblnGeT明細 = True
                             f.gPara取得M(9).blnGetFlag = True
                             f.gintBaraType = 1
                         End Sub)

        Assert.Equal("1,3", fnc列(frm.gdtbOutTableM, "DENP"))
    End Sub

    ''' <summary>
    ''' 各テーブルコードで、全項目の取得と全条件・全並び順の指定が SQL エラーにならない（スキーマに列がそろう）。
    ''' 並び順は 30 個までなので、1 回目は条件 31～50、2 回目は条件 1～30 を並べる。
    ''' </summary>
    <Theory>
    <InlineData(36)>
    <InlineData(34)>
    <InlineData(38)>
    <InlineData(32)>
    <InlineData(33)>
    <InlineData(331)>
    <InlineData(39)>
    <InlineData(71)>
    Public Sub 全項目と全条件と全並び順でSQLエラーにならない(ByVal intTABLE As Integer)
        ' Pass 1 turns every item flag on and orders conditions 31 to 50. Pass 2 turns the flags
        ' off and orders conditions 1 to 30. Over both passes every condition gets an order
        ' number, and no pass uses more than 30.
        For Each blnPass1 As Boolean In {True, False}
            Dim frm = fncRun(Sub(f)
                                 f.gintTABLE = intTABLE
                                 f.gblnGeT明細 = True
                                 f.gblnGet合計 = True
                                 For i As Integer = 1 To 100
                                     f.gPara取得M(i).blnGetFlag = blnPass1
                                 Next
                                 For i As Integer = 1 To 80
                                     f.gPara取得T(i).blnGetFlag = blnPass1
                                 Next
                                 For i As Integer = 1 To 50
                                     ' Order number examples: in pass 1, i = 35 gives 5 and i = 10
                                     ' gives 0; in pass 2, i = 10 gives 10 and i = 35 gives 0.
                                     ' Every condition also gets numeric bounds 1..2 and string
                                     ' bounds "a".."b", so both kinds of condition build their
                                     ' SQL.
                                     sub条件(f, i, 1, 2, If(blnPass1, If(i > 30, i - 30, 0), If(i <= 30, i, 0)))
                                     f.gPara基本(i).strFrom = "a"
                                     f.gPara基本(i).strTo = "b"
                                 Next
                                 ' The list switches are on only in pass 1, and no list entries
                                 ' are set.
                                 f.mblnTenpoFree = blnPass1
                                 f.mblnKisetuFree = blnPass1
                                 f.mblnKMFFree = blnPass1
                             End Sub)
            ' The log text is the failure message, so a rejected SQL statement shows in the test
            ' output.
            Assert.False(frm.gblnCancel, fncLog())
        Next
    End Sub

End Class
