' 会社共通ライブラリ（clsCommDB）の代わり（スタブ）です。
' 画面が呼ぶメンバーだけを持ちます：初期設定ファイルの読込み、DB 接続、日付の取得、ログ出力。
Imports System.Data.OracleClient
Imports System.Xml.Serialization

''' <summary>
''' 初期設定ファイル（MateIni.xml）の各項目。ファイルはこのクラスを XML にしたもの。
''' </summary>
Public Class Xml初期設定項目
    Public Xml会社 As String
    Public Xml店舗 As String
    Public Xml名称 As String
    Public Xml端末 As String
    Public Xml端末名称 As String
    Public Xml担当者 As String
    Public Xml複数起動 As String
    Public Xmlオラクル As String        ' DB への接続文字列
    Public XmlCSV_READ_PATH As String
    Public XmlCSV_READ_PATHLast As String
    Public XmlCSV_READ_Last As String
    Public XmlCSV_WRITE_PATH As String
    Public XmlCSV_WRITE_PATHLast As String
    Public XmlCSV_WRITE_Last As String
    Public XmlEXCEL_PATH As String
    Public XmlPDF_PATH As String
    Public XmlLOG_PATH As String        ' ログのフォルダ（相対ならアプリケーションのフォルダから）
    Public XmlLOG As String             ' ログファイル名
    Public Xml端末Level As String
    Public Xml担当Level As String
    Public XmlメンテMode As String
    Public Xml実行チェック As String
    Public XmlSuperPassWord As String
    Public XmlPrintNo As String
    Public Xml検索 As String
End Class

Public Class mclsCommDB
    Public Const C_初期ファイル As String = "MateIni.xml"

    Public mstrPATH As String                   ' 初期設定ファイルのあるフォルダ
    Public Xml初期設定 As New Xml初期設定項目
    Public mcnnMate As OracleConnection
    Public mintSYSDATE As Integer               ' yyyyMMdd
    Public mintSYSDATE_Time As Integer          ' HHmmss

    ''' <summary>
    ''' 共通開始：初期設定ファイルを読む。無い、読めないときは False。
    ''' </summary>
    Public Function pfc共通開始(ByVal bln開始ログ As Boolean) As Boolean
        Try
            Using stmIni As New FileStream(Path.Combine(mstrPATH, C_初期ファイル), FileMode.Open, FileAccess.Read)
                Xml初期設定 = CType(New XmlSerializer(GetType(Xml初期設定項目)).Deserialize(stmIni), Xml初期設定項目)
            End Using
        Catch ex As Exception
            Return False
        End Try
        If bln開始ログ Then psbログ出力("開始")
        Return True
    End Function

    Public Function pfcDBOpen() As Boolean
        Try
            mcnnMate = New OracleConnection
            mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル
            mcnnMate.Open()
        Catch ex As Exception
            psbログ出力(ex.Message)
            Return False
        End Try
        Return True
    End Function

    Public Function pfcGetSysdate() As Boolean
        Dim dtmNow As DateTime = DateTime.Now
        mintSYSDATE = CInt(dtmNow.ToString("yyyyMMdd"))
        mintSYSDATE_Time = CInt(dtmNow.ToString("HHmmss"))
        Return True
    End Function

    Public Sub psbログ出力(ByVal strMsg As String)
        Dim strDir As String = Path.Combine(mstrPATH, Xml初期設定.XmlLOG_PATH)
        Directory.CreateDirectory(strDir)
        File.AppendAllText(Path.Combine(strDir, Xml初期設定.XmlLOG), DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & strMsg & Environment.NewLine)
    End Sub

    Public Sub psbログ出力ERR(ByVal strPGMID As String, ByVal strSQL As String, ByVal objErr As Exception)
        psbログ出力("ERR " & strPGMID & " " & strSQL & If(objErr Is Nothing, "", " " & objErr.Message))
    End Sub

    Public Sub psb共通終了()
        psbログ出力("終了")
    End Sub
End Class
