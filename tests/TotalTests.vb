' 合計の抽出（gblnGet合計）：36 SITZT、34 URTZT、71 TRTZT のキーと行と並び
Public Class TotalTests
    Inherits DBTest

    ''' <summary>
    ''' Key columns in DataTable.PrimaryKey order.
    ''' </summary>
    Private Shared Function fncキー(ByVal dtb As DataTable) As String
        Return String.Join(",", dtb.PrimaryKey.Select(Function(col) col.ColumnName))
    End Function

    <Fact>
    Public Sub 仕入合計_36は8項目キーか行番号つき9項目キーで並べSIIRE_ERRで削除予定行も返す()
        ' DENP 1 has two lines (GYO 1 and 2). DENP 3 has DELDATE 20261201, DENP 5 has DELDATE
        ' 99999999, and DENP 4 is company 2.
        subInsert("SITZT", "KAISYA,DELDATE,S_DATE,TENPO,DENP,GYO,TDKEI",
                  {1, 0, 20261202, 10, 1, 1, 100},
                  {1, 0, 20261202, 10, 1, 2, 200},
                  {1, 0, 20261201, 10, 2, 1, 300},
                  {1, 20261201, 20261201, 10, 3, 1, 400},
                  {1, 99999999, 20261201, 10, 5, 1, 600},
                  {2, 0, 20261201, 10, 4, 1, 500})
        Dim sub合計 = Sub(f As mFrmモニター明細)
                        f.gintTABLE = 36
                        f.gblnGet合計 = True
                        f.gPara取得T(12).blnGetFlag = True
                    End Sub

        Dim frm = fncRun(sub合計)
        Assert.False(frm.gblnCancel)
        Assert.Equal("KAISYA,S_DATE,TENPO,KUBN,SIIRE,SEQ,DDATE,DENP", fncキー(frm.gdtbOutTableT))
        ' Without the GYO item the key has no line number, so DENP 1's two lines make one row.
        ' That gives two rows in all, with DENP 2 first because of its earlier S_DATE 20261201.
        Assert.Equal(2, frm.gintRowCoT)
        Assert.Equal("2,1", fnc列(frm.gdtbOutTableT, "DENP"))
        Assert.Equal("300", frm.gdtbOutTableT.Rows(0)("TDKEI").ToString())

        frm = fncRun(Sub(f)
                         sub合計(f)
                         f.gPara取得T(9).blnGetFlag = True
                     End Sub)
        ' Item 9 adds GYO to the key, so both DENP 1 lines come back, giving TDKEI 300, 100, 200.
        Assert.Equal("KAISYA,S_DATE,TENPO,KUBN,SIIRE,SEQ,DDATE,DENP,GYO", fncキー(frm.gdtbOutTableT))
        Assert.Equal("2,1,1", fnc列(frm.gdtbOutTableT, "DENP"))
        Assert.Equal("300,100,200", fnc列(frm.gdtbOutTableT, "TDKEI"))

        frm = fncRun(Sub(f)
                         sub合計(f)
                         f.gblnSIIRE_ERR = True
                     End Sub)
        ' gblnSIIRE_ERR adds DENP 5. It shares S_DATE 20261201 with DENP 2 and sorts after it by
        ' DENP. DENP 3 stays out.
        Assert.Equal("2,5,1", fnc列(frm.gdtbOutTableT, "DENP"))
    End Sub

    <Fact>
    Public Sub 売上合計_34は種類で区分を選び顧客一覧とURIAG_ERRと行番号キーに従う()
        ' DENP 1 has two lines with KUBN 1. DENP 2 has KUBN 12 and customer 200, and DENP 3 has
        ' KUBN 31. DENP 4 and 5 have KUBN 30 with DKUBN 5 and 28. DENP 6 has customer 300, and
        ' DENP 7 has DELDATE 99999999.
        subInsert("URTZT", "KAISYA,DELDATE,KUBN,DKUBN,KYAKU,DENP,GYO",
                  {1, 0, 1, 0, 100, 1, 1},
                  {1, 0, 1, 0, 100, 1, 2},
                  {1, 0, 12, 0, 200, 2, 1},
                  {1, 0, 31, 0, 100, 3, 1},
                  {1, 0, 30, 5, 100, 4, 1},
                  {1, 0, 30, 28, 100, 5, 1},
                  {1, 0, 2, 0, 300, 6, 1},
                  {1, 99999999, 11, 0, 100, 7, 1})
        Dim fnc合計 = Function(sub条件設定 As Action(Of mFrmモニター明細))
                        Return fncRun(Sub(f)
                                          f.gintTABLE = 34
                                          f.gblnGet合計 = True
                                          f.mblnKMFFree = True
                                          f.mudtKMF_SET = {100L, 200L}
                                          f.mintKMF_Free_MAX = 2
                                          f.gPara基本(12).blnWhereFlag = True
                                          sub条件設定(f)
                                      End Sub).gdtbOutTableT
                    End Function

        Dim dtb = fnc合計(Sub(f) f.gintURTZT_Type = 0)
        ' Type 0 keeps KUBN 1 and 12, and the key ends with DKUBN after DENP.
        Assert.Equal("KAISYA,S_DATE,TENPO,REGNO,KUBN,KYAKU,DDATE,DENP,DKUBN", fncキー(dtb))
        Assert.Equal("1,2", fnc列(dtb, "DENP"))

        ' For table 34 the GYO item is 10, not 9 as for SITZT. GYO enters the key before DKUBN.
        dtb = fnc合計(Sub(f) f.gPara取得T(10).blnGetFlag = True)
        Assert.Equal("KAISYA,S_DATE,TENPO,REGNO,KUBN,KYAKU,DDATE,DENP,GYO,DKUBN", fncキー(dtb))
        Assert.Equal("1,1,2", fnc列(dtb, "DENP"))
        Assert.Equal("1,2,1", fnc列(dtb, "GYO"))

        ' Type 1 keeps only KUBN 30 with DKUBN 5. The DKUBN 28 row drops, as do the KUBN 1 and 12
        ' rows.
        Assert.Equal("4", fnc列(fnc合計(Sub(f) f.gintURTZT_Type = 1), "DENP"))
        ' DENP 7 (KUBN 11) sorts between DENP 1 (KUBN 1) and DENP 2 (KUBN 12). The key columns
        ' before KUBN are not inserted here and so are equal.
        Assert.Equal("1,7,2", fnc列(fnc合計(Sub(f) f.gblnURIAG_ERR = True), "DENP"))
    End Sub

    <Fact>
    Public Sub TRTZT合計_71は区分チェックと日付時刻で絞り行番号キーに従う()
        ' DENP 1 has two lines, and DENP 2 has KUBN 2, which is not checked. DENP 3 is at 08:00 on
        ' the first date, before 09:00, while DENP 4 is at 08:00 on the last date, inside the
        ' span.
        subInsert("TRTZT", "KAISYA,DELDATE,KUBN,S_DATE,UTIME,DENP,GYO",
                  {1, 0, 0, 20261201, 120000, 1, 1},
                  {1, 0, 0, 20261201, 120000, 1, 2},
                  {1, 0, 2, 20261201, 120000, 2, 1},
                  {1, 0, 1, 20261201, 80000, 3, 1},
                  {1, 0, 1, 20261202, 80000, 4, 1})
        Dim fnc合計 = Function(blnGYO As Boolean)
                        Return fncRun(Sub(f)
                                          f.gintTABLE = 71
                                          f.gblnGet合計 = True
                                          f.gPara取得T(10).blnGetFlag = blnGYO
                                          sub条件(f, 1, 20261201, 20261202)
                                          sub条件(f, 2, 90000, 180000)
                                          sub条件(f, 18, 0, 99)
                                          f.gintKUBN_Type = 1
                                          f.gblnKUBN_1 = True
                                      End Sub).gdtbOutTableT
                    End Function

        Dim dtb = fnc合計(False)
        Assert.Equal("KAISYA,S_DATE,TENPO,REGNO,KUBN,KYAKU,DDATE,DENP,DKUBN", fncキー(dtb))
        ' Without GYO the two DENP 1 lines make one row. KUBN 0 is kept though only box 1 is
        ' checked.
        Assert.Equal("1,4", fnc列(dtb, "DENP"))

        dtb = fnc合計(True)
        Assert.Equal("KAISYA,S_DATE,TENPO,REGNO,KUBN,KYAKU,DDATE,DENP,GYO,DKUBN", fncキー(dtb))
        ' With GYO both lines of DENP 1 appear.
        Assert.Equal("1,1,4", fnc列(dtb, "DENP"))
    End Sub

    <Fact>
    Public Sub 明細と合計を一度に頼むと両方を返す()
        ' Two SITZM rows and one SITZT row, so the two result tables can be told apart by DENP and
        ' by count.
        subInsert("SITZM", "KAISYA,MKUBN,DELDATE,DENP", {1, 0, 0, 1}, {1, 0, 0, 2})
        subInsert("SITZT", "KAISYA,DELDATE,DENP", {1, 0, 3})

        Dim frm = fncRun(Sub(f)
                             f.gintTABLE = 36
                             f.gblnGeT明細 = True
                             f.gblnGet合計 = True
                             f.gPara取得M(9).blnGetFlag = True
                         End Sub)

        Assert.Equal("1,2", fnc列(frm.gdtbOutTableM, "DENP"))
        Assert.Equal("3", fnc列(frm.gdtbOutTableT, "DENP"))
        Assert.Equal(2, frm.gintRowCoM)
        Assert.Equal(1, frm.gintRowCoT)
    End Sub

    <Theory>
    <InlineData(36, "SITZT", "DENPR")>
    <InlineData(34, "URTZT", "DATA13")>
    <InlineData(71, "TRTZT", "DATA13")>
    Public Sub 条件29は合計を絞る(ByVal intTABLE As Integer, ByVal strTable As String, ByVal strCol As String)
        ' The two rows differ only in DENP and the condition column, so condition 29 with 1..1 is
        ' the only thing that can drop DENP 2. Condition 29 works on DENPR for SITZT and on DATA13
        ' for URTZT and TRTZT.
        subInsert(strTable, "KAISYA,DELDATE,KUBN,DENP," & strCol, {1, 0, 1, 1, 1}, {1, 0, 1, 2, 2})

        Dim frm = fncRun(Sub(f)
                             f.gintTABLE = intTABLE
                             f.gblnGet合計 = True
                             sub条件(f, 29, 1, 1)
                         End Sub)

        Assert.Equal("1", fnc列(frm.gdtbOutTableT, "DENP"))
    End Sub

End Class
