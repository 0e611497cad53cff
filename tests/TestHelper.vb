' テスト共通：DB の行の準備、画面の実行（呼出し側と同じ手順）、結果とログの読取り
Imports MySqlConnector

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' 各テストの前に全表とログを空にする。
''' </summary>
Public MustInherit Class DBTest

    ''' <summary>
    ''' Must match the log folder and file name in MateIni.xml: the stub writes to XmlLOG_PATH and
    ''' XmlLOG under mstrPATH.
    ''' </summary>
    Protected ReadOnly mstrLog As String = Path.Combine(Application.StartupPath, "log", "Frm.log")
    ''' <summary>
    ''' Filled by the timer in fncRun; a test that runs fncRun more than once clears it itself when
    ''' needed.
    ''' </summary>
    Protected mlstMsgBox As New List(Of String)     ' 閉じたメッセージボックスの本文

    Protected Sub New()
        ' xUnit builds a new instance for each test, so this runs before every test. A table
        ' missing from this list would keep its rows between tests.
        For Each strTable As String In {"SITZM", "URTZM", "IDOTZ", "HACFL", "HACYU", "TNATZ", "TRTZM", "SITZT", "URTZT", "TRTZT", "BUMON", "BUNRI", "SYOHN"}
            subSQL("DELETE FROM " & strTable)
        Next
        ' Deleting the log lets fncLog see only this test's lines.
        If File.Exists(mstrLog) Then File.Delete(mstrLog)
    End Sub

    Protected Shared Function fnc接続文字列() As String
        Dim objCommDB As New clsCommDB.mclsCommDB With {.mstrPATH = Application.StartupPath}
        ' False keeps the start line out of the log.
        objCommDB.pfc共通開始(False)
        Return objCommDB.Xml初期設定.Xmlオラクル
    End Function

    Protected Shared Sub subSQL(ByVal strSQL As String, ParamArray objValue() As Object)
        ' A new connection is opened for each statement.
        Using cnn As New MySqlConnection(fnc接続文字列())
            cnn.Open()
            Using cmd As New MySqlCommand(strSQL, cnn)
                For i As Integer = 0 To objValue.Length - 1
                    ' Values are bound in order as @p0, @p1 and so on, so text with quotes or
                    ' backslashes is stored as it is.
                    cmd.Parameters.AddWithValue("@p" & i, objValue(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' strCols の列に、1 行ずつ値を入れる。例: subInsert("SITZM", "KAISYA,TENPO", {1, 10}, {1, 20})
    ''' </summary>
    Protected Shared Sub subInsert(ByVal strTable As String, ByVal strCols As String, ParamArray objRows As Object()())
        For Each objRow As Object() In objRows
            ' Example: the row {1, 10} gives "@p0,@p1", so the statement is INSERT INTO SITZM
            ' (KAISYA,TENPO) VALUES (@p0,@p1). Table and column names go into the SQL as text;
            ' only the values are parameters.
            Dim strParam As String = String.Join(",", Enumerable.Range(0, objRow.Length).Select(Function(i) "@p" & i))
            subSQL("INSERT INTO " & strTable & " (" & strCols & ") VALUES (" & strParam & ")", objRow)
        Next
    End Sub

    ''' <summary>
    ''' 呼出し側と同じく、画面を作り subPara_new の後に条件を渡して ShowDialog する。
    ''' 出たメッセージボックスはタイマーで閉じ、本文を mlstMsgBox に残す（Mono の MessageBoxForm の msgbox_text）。
    ''' </summary>
    Protected Function fncRun(ByVal sub条件 As Action(Of mFrmモニター明細)) As mFrmモニター明細
        Dim frm As New mFrmモニター明細
        frm.subPara_new()
        sub条件(frm)
        ' The Windows Forms Timer ticks on the UI thread inside ShowDialog's message loop, every
        ' 50 ms.
        Using tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     ' ToArray copies the list, because closing a form changes
                                     ' OpenForms while it is being walked. Every form other than
                                     ' the one under test is taken for a message box.
                                     For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                         If frmOpen IsNot frm Then
                                             ' Reads the private msgbox_text field when the form
                                             ' type has one; otherwise it uses the form's caption.
                                             Dim fldText = frmOpen.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                             mlstMsgBox.Add(If(fldText Is Nothing, frmOpen.Text, CStr(fldText.GetValue(frmOpen))))
                                             frmOpen.Close()
                                         End If
                                     Next
                                 End Sub
            tmr.Start()
            frm.ShowDialog()
            ' The timer is stopped once ShowDialog returns.
            tmr.Stop()
        End Using
        Return frm
    End Function

    ''' <summary>
    ''' 条件 i を From～To で設定する。intOrder が 0 以外なら並び順にもする。
    ''' </summary>
    Protected Shared Sub sub条件(ByVal frm As mFrmモニター明細, ByVal i As Integer, ByVal lngFrom As Long, ByVal lngTo As Long, Optional ByVal intOrder As Integer = 0)
        frm.gPara基本(i).blnWhereFlag = True
        frm.gPara基本(i).lngFrom = lngFrom
        frm.gPara基本(i).lngTo = lngTo
        ' When intOrder is omitted this writes 0, which clears any order set earlier on the same
        ' condition.
        frm.gPara基本(i).intOrderBy = intOrder
    End Sub

    ''' <summary>
    ''' 列の値を行の順に "," でつなぐ。
    ''' </summary>
    Protected Shared Function fnc列(ByVal dtb As DataTable, ByVal strCol As String) As String
        ' Row order is kept, so tests compare the result of the query's ORDER BY.
        Return String.Join(",", dtb.Rows.Cast(Of DataRow).Select(Function(drw) drw(strCol).ToString()))
    End Function

    Protected Shared Function fnc列名(ByVal dtb As DataTable) As String
        Return String.Join(",", dtb.Columns.Cast(Of DataColumn).Select(Function(col) col.ColumnName))
    End Function

    Protected Function fncLog() As String
        ' A missing log reads as "".
        Return If(File.Exists(mstrLog), File.ReadAllText(mstrLog), "")
    End Function

End Class
