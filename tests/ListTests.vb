' 仕入一覧表と納入単価一覧表（画面を表示せずに呼ぶ関数）
Imports System.Data.OracleClient

''' <summary>
''' These tests call Fnc阿寒仕入一覧表_Get and Fnc阿寒納入単価一覧表_Get directly on a form that is never shown,
''' then read dtbAkData.
''' </summary>
Public Class ListTests
    Inherits DBTest

    ''' <summary>
    ''' The base constructor has emptied the tables first. Under the range set in fnc一覧 (companies 1
    ''' to 2, 20261201 to 20261210, JAN 4901), five rows must drop: company 3, the DELDATE 20261210
    ''' row, the MKUBN 2 row, the 20261220 row and the JAN 4902 row. The MKUBN 1 row has supplier
    ''' 20.
    ''' </summary>
    Public Sub New()
        subInsert("SITZM", "KAISYA,JAN,SIIRE,S_DATE,DKIN,KOSU,DKEI,DELDATE,MKUBN",
                  {1, 4901, 10, 20261201, 100, 3, 300, 0, 0},
                  {1, 4901, 20, 20261203, 100, 2, 200, 0, 1},
                  {1, 4901, 10, 20261205, 120, 1, 120, 0, 0},
                  {2, 4901, 10, 20261202, 100, 4, 400, 0, 0},
                  {3, 4901, 10, 20261202, 100, 9, 900, 0, 0},
                  {1, 4901, 10, 20261202, 100, 9, 900, 20261210, 0},
                  {1, 4901, 10, 20261202, 100, 9, 900, 0, 2},
                  {1, 4901, 10, 20261220, 100, 9, 900, 0, 0},
                  {1, 4902, 10, 20261202, 100, 9, 900, 0, 0})
    End Sub

    ''' <summary>
    ''' 呼出し側と同じく、画面は表示せず gobjCommDB で DB を開いて gcnnMate に渡し、範囲を設定する。
    ''' </summary>
    Private Shared Function fnc一覧(ByVal intSiire As Integer) As mFrmモニター明細
        Dim frm As New mFrmモニター明細
        frm.gobjCommDB.mstrPATH = Application.StartupPath
        ' True writes the start line to the log; the ERR test filters it out later.
        frm.gobjCommDB.pfc共通開始(True)
        frm.gobjCommDB.pfcDBOpen()
        ' The form gets the connection opened by its own gobjCommDB.
        frm.gcnnMate = frm.gobjCommDB.mcnnMate
        frm.intAkHotel_S = 1
        frm.intAkHotel_E = 2
        frm.intAkDate_S = 20261201
        frm.intAkDate_E = 20261210
        frm.intAkSiire = intSiire
        frm.lngJAN = 4901
        Return frm
    End Function

    Private Shared Function fnc行(ByVal dtb As DataTable, ParamArray strCol() As String) As String()
        ' One string per row, with the columns joined by "/", in the table's row order.
        Return dtb.Rows.Cast(Of DataRow).Select(Function(drw) String.Join("/", strCol.Select(Function(col) drw(col).ToString()))).ToArray()
    End Function

    <Fact>
    Public Sub 仕入一覧表は会社とJANと単価ごとに数量と金額を合計し再呼出しで入れ替える()
        Dim frm = fnc一覧(10)

        Assert.True(frm.Fnc阿寒仕入一覧表_Get())
        ' For supplier 10, company 1 at price 100 is row 1 (3, 300), company 1 at price 120 is the
        ' 20261205 row (1, 120), and company 2 gives (4, 400). The rows are sorted before
        ' comparing, since row order is not checked here.
        Assert.Equal({"1/4901/100/3/300", "1/4901/120/1/120", "2/4901/100/4/400"},
                     fnc行(frm.dtbAkData, "KAISYA", "JAN", "DKIN", "KOSU", "DKEI").OrderBy(Function(s) s).ToArray())

        frm.intAkHotel_S = 2
        ' Calling again with companies 2 to 2 leaves only the company 2 row, so dtbAkData is
        ' replaced, not added to.
        Assert.True(frm.Fnc阿寒仕入一覧表_Get())
        Assert.Equal({"2/4901/100/4/400"}, fnc行(frm.dtbAkData, "KAISYA", "JAN", "DKIN", "KOSU", "DKEI"))
    End Sub

    <Fact>
    Public Sub 仕入一覧表は仕入先999999で全仕入先を合計する()
        Dim frm = fnc一覧(999999)

        Assert.True(frm.Fnc阿寒仕入一覧表_Get())
        ' With every supplier, company 1 at price 100 adds the supplier 20 row (2, 200) to row 1
        ' (3, 300), giving 5 and 500. That row has MKUBN 1, so MKUBN 1 counts here.
        Assert.Equal({"1/100/5/500", "1/120/1/120", "2/100/4/400"},
                     fnc行(frm.dtbAkData, "KAISYA", "DKIN", "KOSU", "DKEI").OrderBy(Function(s) s).ToArray())
    End Sub

    <Fact>
    Public Sub 納入単価一覧表は仕入先ごとに新しい日付から並べる()
        Dim frm = fnc一覧(10)

        Assert.True(frm.Fnc阿寒納入単価一覧表_Get())
        ' This result is not sorted first: company comes first, then the newest S_DATE (20261205
        ' before 20261201). The date comes out as column SDATE.
        Assert.Equal({"1/4901/10/20261205/120", "1/4901/10/20261201/100", "2/4901/10/20261202/100"},
                     fnc行(frm.dtbAkData, "KAISYA", "JAN", "SIIRE", "SDATE", "DKIN"))

        frm.intAkSiire = 999999
        Assert.True(frm.Fnc阿寒納入単価一覧表_Get())
        ' For all suppliers the order is company, supplier, then date descending. So supplier 20's
        ' 20261203 follows supplier 10's older 20261201.
        Assert.Equal({"1/10/20261205", "1/10/20261201", "1/20/20261203", "2/10/20261202"},
                     fnc行(frm.dtbAkData, "KAISYA", "SIIRE", "SDATE"))
    End Sub

    <Fact>
    Public Sub DBが問合せを拒むとSQLをエラーログに書きFalseを返す()
        Dim frm = fnc一覧(10)
        ' SITZM の無いデータベースにつなぐ
        frm.gcnnMate = New OracleConnection
        frm.gcnnMate.ConnectionString = fnc接続文字列().Replace("Database=mate", "Database=information_schema")
        frm.gcnnMate.Open()

        Assert.False(frm.Fnc阿寒仕入一覧表_Get())
        Assert.False(frm.Fnc阿寒納入単価一覧表_Get())
        ' Only lines with " ERR " are kept, so the start line from fnc一覧 is skipped.
        Dim strErr() As String = fncLog().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(s) s.Contains(" ERR ")).ToArray()
        Assert.Equal(2, strErr.Length)
        ' The first error comes from the purchase list query (GROUP BY), the second from the unit
        ' price query (ORDER BY with date descending).
        Assert.Contains("GROUP BY A.KAISYA", strErr(0))
        Assert.Contains("ORDER BY A.KAISYA , A.JAN , A.SIIRE , A.S_DATE DESC", strErr(1))
    End Sub

End Class
