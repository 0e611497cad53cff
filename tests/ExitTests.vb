' 終わり方：開始できない、DB につながらない、問合せが拒まれる、中止ボタン、呼出し側の接続
Imports System.Data.OracleClient

''' <summary>
''' Each test runs the form through fncRun, then checks gblnCancel, the message boxes caught by the
''' helper and the log file.
''' </summary>
Public Class ExitTests
    Inherits DBTest

    ''' <summary>
    ''' The same MateIni.xml that the form and fnc接続文字列 read from the startup folder.
    ''' </summary>
    Private ReadOnly mstrIni As String = Path.Combine(Application.StartupPath, "MateIni.xml")

    ''' <summary>
    ''' 初期設定ファイルを strText に替えて（Nothing なら消して）subRun を行い、元に戻す。
    ''' </summary>
    Private Sub sub設定を替えて(ByVal strText As String, ByVal subRun As Action)
        ' The file is read first, so a missing file fails the test before anything changes. The
        ' Finally writes the text back even when subRun throws, and it recreates the file after a
        ' deletion.
        Dim strOrg As String = File.ReadAllText(mstrIni)
        Try
            If strText Is Nothing Then
                File.Delete(mstrIni)
            Else
                File.WriteAllText(mstrIni, strText)
            End If
            subRun()
        Finally
            File.WriteAllText(mstrIni, strOrg)
        End Try
    End Sub

    Private Function fnc仕入明細(Optional ByVal sub条件設定 As Action(Of mFrmモニター明細) = Nothing) As mFrmモニター明細
        Return fncRun(Sub(f)
                          f.gintTABLE = 36
                          f.gblnGeT明細 = True
                          If sub条件設定 IsNot Nothing Then sub条件設定(f)
                      End Sub)
    End Function

    <Fact>
    Public Sub 設定ファイルが無いか読めなければ強制終了しCancelを返す()
        ' Nothing deletes the file, and the second text is not valid XML; both must give only the
        ' start-failure message.
        For Each strText As String In {Nothing, "<壊れた設定"}
            mlstMsgBox.Clear()
            sub設定を替えて(strText, Sub() Assert.True(fnc仕入明細().gblnCancel))
            Assert.Equal({"プログラム開始できませんでした。強制終了いたします。"}, mlstMsgBox)
        Next
        ' Neither case writes to the log.
        Assert.Equal("", fncLog())
    End Sub

    <Fact>
    Public Sub DBにつながらなければ強制終了しCancelを返す()
        ' Only the password in the connection string changes, so the ini still reads but the
        ' connection fails.
        sub設定を替えて(File.ReadAllText(mstrIni).Replace("Password=mate", "Password=wrong"),
                        Sub() Assert.True(fnc仕入明細().gblnCancel))

        Assert.Equal({"データベースに接続できませんでした。強制終了いたします。"}, mlstMsgBox)
        ' The end line is not logged when the connection failed.
        Assert.DoesNotContain("終了", fncLog())
    End Sub

    <Fact>
    Public Sub DBが問合せを拒むとSQLをエラーログに書きCancelで閉じる()
        ' グループの条件なしにグループで並べると、C（BUNRI）が結合されず DB が拒む
        Dim frm = fnc仕入明細(Sub(f) f.gPara基本(4).intOrderBy = 1)

        Assert.True(frm.gblnCancel)
        Assert.False(frm.Visible)
        ' The ERR line carries the program id and the SQL text as sent.
        Assert.Contains("ERR ,Frmモニター明細  SELECT NVL(A.KAISYA,0) AS KAISYA  FROM  SITZM A ", fncLog())
        Assert.Contains("ORDER BY  C.GRUP", fncLog())
        ' This failure shows no message box.
        Assert.Empty(mlstMsgBox)
    End Sub

    <Fact>
    Public Sub 抽出中に中止を押すと処理中断しCancelで閉じる()
        ' 抽出の直前に Shown が捨てる出力用の表の Disposed で中止の押下を送ると、抽出中の DoEvents で処理される
        Dim frm = fnc仕入明細(Sub(f)
                                  f.gblnFrmDisp = True
                                  AddHandler f.gdtbOutTableM.Disposed,
                                      Sub() f.BeginInvoke(New Action(Sub() CType(f.Controls("btnCancel"), Button).PerformClick()))
                              End Sub)

        Assert.True(frm.gblnCancel)
        Assert.Equal({"処理中断が宣言されました."}, mlstMsgBox)
        Assert.Contains("ユーザーキャンセルされました。", fncLog())
    End Sub

    <Fact>
    Public Sub 呼出し側の接続は開いたまま残し自分で開いた接続は閉じる()
        Dim cnnCaller As New OracleConnection
        cnnCaller.ConnectionString = fnc接続文字列()
        cnnCaller.Open()

        ' The caller's open connection goes in through gcnnMate. The form must use it, leave it in
        ' gcnnMate and keep it open.
        Dim frm = fnc仕入明細(Sub(f) f.gcnnMate = cnnCaller)
        Assert.False(frm.gblnCancel)
        Assert.Same(cnnCaller, frm.gcnnMate)
        Assert.Equal(ConnectionState.Open, cnnCaller.State)
        cnnCaller.Close()

        ' Without a caller connection the form opens its own, and that connection is closed once
        ' the form has finished.
        frm = fnc仕入明細()
        Assert.False(frm.gblnCancel)
        Assert.Equal(ConnectionState.Closed, frm.gcnnMate.State)
    End Sub

End Class
