' 呼出し側の例：抽出画面を作って条件を渡し、表示して、受け取った表を出力する。
' 使い方: Example.exe [テーブルコード]（省略時は 36 = 仕入）
Module Program

    <STAThread()>
    Sub Main(ByVal args() As String)
        Dim frm As New Frmモニター明細.mFrmモニター明細
        ' Resets the option flags, parameter arrays and IN-list sets, so options must be assigned
        ' after this call.
        frm.subPara_new()
        ' With no argument the code is 36; a non-numeric argument makes CInt throw.
        frm.gintTABLE = If(args.Length > 0, CInt(args(0)), 36)
        frm.gblnGeT明細 = True
        frm.gblnGet合計 = True
        frm.gblnFrmDisp = True
        ' Blocks until the form runs the extraction on Shown and closes itself.
        frm.ShowDialog()

        Console.WriteLine("gblnCancel=" & frm.gblnCancel & " gintRowCoM=" & frm.gintRowCoM & " gintRowCoT=" & frm.gintRowCoT)
        subPrint("gdtbOutTableM", frm.gdtbOutTableM)
        subPrint("gdtbOutTableT", frm.gdtbOutTableT)
    End Sub

    Private Sub subPrint(ByVal strName As String, ByVal dtbOut As DataTable)
        ' Prints a tab-separated header of column names before the rows.
        Console.WriteLine(strName & ": " & String.Join(vbTab, dtbOut.Columns.Cast(Of DataColumn).Select(Function(col) col.ColumnName)))
        For Each drwOut As DataRow In dtbOut.Rows
            Console.WriteLine(String.Join(vbTab, drwOut.ItemArray))
        Next
    End Sub

End Module
