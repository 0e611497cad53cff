' 明細の抽出（gblnGeT明細）：テーブルコードごとの行と並び、条件の規則
Public Class DetailTests
    Inherits DBTest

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
                             sub条件(f, 3, 10, 30, 1)
                             f.gPara取得M(2).blnGetFlag = True
                             f.gPara取得M(3).blnGetFlag = True
                             f.gPara取得M(21).blnGetFlag = True
                         End Sub)

        Assert.False(frm.gblnCancel)
        Assert.Equal(3, frm.gintRowCoM)
        Assert.Equal("KAISYA,S_DATE,TENPO,DKIN", fnc列名(frm.gdtbOutTableM))
        Assert.Equal("10,20,30", fnc列(frm.gdtbOutTableM, "TENPO"))
        Assert.Equal("100,200,300", fnc列(frm.gdtbOutTableM, "DKIN"))
        Assert.Equal("1,1,1", fnc列(frm.gdtbOutTableM, "KAISYA"))
    End Sub

End Class
