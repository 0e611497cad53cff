' A one-shot progress dialog that runs an extraction and hands the results back through shared
' global variables. On Load it starts the common layer in gobjCommDB. It then opens an Oracle
' connection, or reuses an open gcnnMate, and copies the XML initial settings into globals. On
' Shown it builds the IN lists, runs subMain_Syori, copies mdtbDataM and mdtbDataT into
' gdtbOutTableM and gdtbOutTableT, and closes itself. The file also holds the HACFL SQL builders
' and two SITZM lookups, which fill dtbAkData through the shared gcmdMate command.
Imports System.Data.OracleClient
Imports clsCommDB
Partial Public Class mFrmモニター明細
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。

#Region "パブリック　変数　（抽出共通）"

    '＋———————————————————————————————＋
    '｜     変数定義                    ｜
    '＋———————————————————————————————＋
    '

#End Region

#Region "パブリック　変数　（PC情報）"

#End Region

#Region "パブリック　変数　（DB関連）"

#End Region

#Region "プライベート　変数"

#End Region

#Region "　パブリック定数"


#End Region


#Region "阿寒仕入一覧表 変数"

#End Region

#Region "99:FNC"
#Region "阿寒仕入一覧表 99:Function 阿寒仕入一覧表_Get()"
    '----------------------------------------------------------------
    ' 機能      :阿寒仕入一覧表_Get      各種データのSET
    ' 返り値    :True  : 成功
    ' 機能説明  :阿寒仕入一覧表を取得し
    '           :阿寒仕入一覧表用の個別CLEAR後にデータテーブルに格納する
    ' 備考      :
    '----------------------------------------------------------------
    Public Function Fnc阿寒仕入一覧表_Get() As Boolean
        ' Only the Catch sets this to False, so True means the reader opened and dtbAkData was
        ' loaded.
        Dim rtn As Boolean = True

        ' This starts as Nothing so the close check after the Try still works when ExecuteReader
        ' throws before it is assigned.
        Dim objRead As OracleDataReader = Nothing
        Dim strsql As String

        ' データテーブルのクリア
        Me.dtbAkData.Clear()

        ' Groups SITZM rows by KAISYA, JAN and DKIN and sums KOSU and DKEI. Each distinct DKIN for
        ' the JAN gives one row per KAISYA, with its total quantity and amount.
        strsql = ""
        strsql += " SELECT "
        strsql += "   NVL(A.KAISYA    ,0   ) AS KAISYA "
        strsql += "  ,NVL(A.JAN       ,0   ) AS JAN "
        strsql += "  ,NVL(A.DKIN      ,0   ) AS DKIN "
        strsql += "  ,SUM(NVL(A.KOSU  ,0  )) AS KOSU "
        strsql += "  ,SUM(NVL(A.DKEI  ,0  )) AS DKEI "
        strsql += "  FROM SITZM A "
        ' Only rows with DELDATE 0 and MKUBN 0 or 1 count.
        strsql += " WHERE A.DELDATE = 0 "
        strsql += "   AND A.MKUBN IN ( 0 , 1 ) "
        ' Numbers are joined straight into the SQL text, and BETWEEN includes both ends. For
        ' example, intAkHotel_S = 1 and intAkHotel_E = 3 selects KAISYA 1, 2 and 3. A start
        ' greater than the end returns no rows.
        strsql += "   AND A.KAISYA BETWEEN " & intAkHotel_S & " AND " & intAkHotel_E
        strsql += "   AND A.S_DATE BETWEEN " & intAkDate_S & " AND " & intAkDate_E
        ' 999999 means every supplier, so no SIIRE condition is added.
        If intAkSiire <> 999999 Then
            strsql += "   AND A.SIIRE = " & intAkSiire
        End If
        ' Only the single JAN in lngJAN is read.
        strsql += "   AND A.JAN   = " & lngJAN
        strsql += "  GROUP BY A.KAISYA , A.JAN , A.DKIN "

        ' 一覧表用データセット
        Me.dtbAkData.Clear()
        ' gcmdMate is shared by both lookups. CommandText and Connection are set on every call, so
        ' the previous query text is always replaced.
        Try
            With Me.gcmdMate
                .CommandText = strsql
                .Connection = Me.gcnnMate
            End With

            objRead = Me.gcmdMate.ExecuteReader()
            Me.dtbAkData.Clear()
            ' The table was cleared just before, so after a successful call it holds only this
            ' query's result.
            Me.dtbAkData.Load(objRead, LoadOption.OverwriteChanges)

        Catch ex As Exception

            ' On failure, only PGMID and the SQL text go to the error log. dtbAkData is left empty
            ' because it was cleared before the call.
            Me.gobjCommDB.psbログ出力ERR(Me.gstrPGMID, strsql, Nothing)
            rtn = False

        End Try

        ' データリーダーのクローズ処理
        If objRead IsNot Nothing AndAlso objRead.IsClosed = False Then
            ' IsClosed is checked first so an already closed reader is not closed again.
            objRead.Close()
        End If

        ' Callers must check this value. On False, dtbAkData is empty, not stale.
        Return rtn

    End Function
#End Region
#Region "阿寒仕入一覧表 99:Function 阿寒納入単価一覧表_Get()"
    '----------------------------------------------------------------
    ' 機能      :阿寒納入単価一覧表_Get      各種データのSET
    ' 返り値    :True  : 成功
    ' 機能説明  :阿寒納入単価一覧表を取得し
    '           :阿寒納入単価一覧表用の個別CLEAR後にデータテーブルに格納する
    ' 備考      :
    '----------------------------------------------------------------
    Public Function Fnc阿寒納入単価一覧表_Get() As Boolean
        ' Uses the same filters as Fnc阿寒仕入一覧表_Get and the same shared command and table, but
        ' returns raw rows with SIIRE and S_DATE instead of grouped totals.
        Dim rtn As Boolean = True

        Dim objRead As OracleDataReader = Nothing
        Dim strsql As String

        ' データテーブルのクリア
        Me.dtbAkData.Clear()

        strsql = ""
        strsql += " SELECT "
        strsql += "   NVL(A.KAISYA    ,0   ) AS KAISYA "
        strsql += "  ,NVL(A.JAN       ,0   ) AS JAN "
        strsql += "  ,NVL(A.SIIRE     ,0   ) AS SIIRE "
        ' S_DATE is returned under the name SDATE, so readers of dtbAkData must use SDATE.
        strsql += "  ,NVL(A.S_DATE    ,0   ) AS SDATE "
        strsql += "  ,NVL(A.DKIN      ,0   ) AS DKIN "
        strsql += "  FROM SITZM A "
        strsql += " WHERE A.DELDATE = 0 "
        strsql += "   AND A.MKUBN IN ( 0 , 1 ) "
        strsql += "   AND A.KAISYA BETWEEN " & intAkHotel_S & " AND " & intAkHotel_E
        strsql += "   AND A.S_DATE BETWEEN " & intAkDate_S & " AND " & intAkDate_E
        If intAkSiire <> 999999 Then
            strsql += "   AND A.SIIRE = " & intAkSiire
        End If
        strsql += "   AND A.JAN   = " & lngJAN
        ' Within each KAISYA, JAN and SIIRE, rows run newest S_DATE first. The first row of each
        ' group carries the latest DKIN.
        strsql += "   ORDER BY A.KAISYA , A.JAN , A.SIIRE , A.S_DATE DESC "

        ' 一覧表用データセット
        Me.dtbAkData.Clear()
        Try
            With Me.gcmdMate
                .CommandText = strsql
                .Connection = Me.gcnnMate
            End With

            objRead = Me.gcmdMate.ExecuteReader()
            Me.dtbAkData.Clear()
            Me.dtbAkData.Load(objRead, LoadOption.OverwriteChanges)

        Catch ex As Exception

            ' Logs as in the purchase lookup. Because dtbAkData was cleared, a failure leaves no
            ' rows from an earlier call.
            Me.gobjCommDB.psbログ出力ERR(Me.gstrPGMID, strsql, Nothing)
            rtn = False

        End Try

        ' データリーダーのクローズ処理
        If objRead IsNot Nothing AndAlso objRead.IsClosed = False Then
            objRead.Close()
        End If

        Return rtn

    End Function
#End Region


#End Region

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is released only on an explicit dispose, never from the finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.pbrsyori = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(76, 104)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(111, 32)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "中　止"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 32)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "処理中です。しばらくお待ちください。"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbrsyori
        '
        Me.pbrsyori.Location = New System.Drawing.Point(21, 62)
        Me.pbrsyori.Name = "pbrsyori"
        Me.pbrsyori.Size = New System.Drawing.Size(224, 24)
        Me.pbrsyori.TabIndex = 9
        '
        'mFrmモニター明細
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(275, 161)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pbrsyori)
        Me.Name = "mFrmモニター明細"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "抽出処理"
        Me.ResumeLayout(False)

    End Sub

    Private Sub mFrmモニター明細_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title shows the assembly ProductVersion after the fixed caption.
        Me.Text = "抽出処理 Ver(" & Me.ProductVersion & ")"
        gstrAPL_PATH = Application.StartupPath
        gobjCommDB.mstrPATH = gstrAPL_PATH
        ' If common start fails, mbln強制終了 is set and Load exits. Shown then closes the form
        ' without processing, and FormClosed sets gblnCancel.
        If Not gobjCommDB.pfc共通開始(True) Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。", MsgBoxStyle.OkOnly)
            mbln強制終了 = True
            Exit Sub
        End If
        ' mblnDBOpen records who owns the connection. True means this form opened it and
        ' FormClosed closes it. False means a caller's open connection was handed to gobjCommDB
        ' and stays open.
        If gcnnMate.State = ConnectionState.Closed Then
            If Not gobjCommDB.pfcDBOpen() Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。", MsgBoxStyle.OkOnly)
                mbln強制終了 = True
                Exit Sub
            End If
            gcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else
            gobjCommDB.mcnnMate = gcnnMate
            mblnDBOpen = False
        End If
        ' The database system date and time are kept as the start stamp of this run.
        gobjCommDB.pfcGetSysdate()
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time
        ' CInt, CLng and CBool throw on text they cannot convert, so a non-numeric setting makes
        ' Load fail here.
        gintIni会社 = CInt(gobjCommDB.Xml初期設定.Xml会社)
        gintIni店舗 = CInt(gobjCommDB.Xml初期設定.Xml店舗)
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = CInt(gobjCommDB.Xml初期設定.Xml端末)
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)
        gintInt複数起動 = CInt(gobjCommDB.Xml初期設定.Xml複数起動)
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_READ_Last)
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last)
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = CInt(gobjCommDB.Xml初期設定.Xml端末Level)
        gintIni担当Level = CInt(gobjCommDB.Xml初期設定.Xml担当Level)
        gintIniメンテMode = CInt(gobjCommDB.Xml初期設定.XmlメンテMode)
        gblnIni実行chk = CBool(gobjCommDB.Xml初期設定.Xml実行チェック)
        gintIniSuperPassWord = CInt(gobjCommDB.Xml初期設定.XmlSuperPassWord)
        gintIniPrintNo = CInt(gobjCommDB.Xml初期設定.XmlPrintNo)
        gintIni検索 = CInt(gobjCommDB.Xml初期設定.Xml検索)
    End Sub

    Private Sub mFrmモニター明細_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The IN lists are rebuilt from the Free arrays before any SQL is made, so the current
        ' selection is always used.
        SubWhereIn_TBSMK_Set()
        ' gblnFrmDisp decides whether the dialog is seen while it works.
        Me.Visible = gblnFrmDisp
        Dim dtvData As DataView
        Dim drvData As DataRowView
        If mbln強制終了 Then
            Me.Close()
        Else
            gblnCancel = False
            ' New work tables are created and the old global output tables are disposed and
            ' replaced, so no rows carry over from an earlier run.
            mdtbDataM = New DataTable
            mdtbDataT = New DataTable
            gdtbOutTableM.Dispose()
            gdtbOutTableT.Dispose()
            gdtbOutTableM = New DataTable
            gdtbOutTableT = New DataTable
            subMain_Syori()
            gintRowCoM = mdtbDataM.Rows.Count
            ' gdtbOutTableM takes the same DataTable object as mdtbDataM.
            gdtbOutTableM = mdtbDataM
            gintRowCoT = mdtbDataT.Rows.Count
            ' Clone copies only the schema. Rows are imported in view order, so with gblnSort set
            ' to True, gdtbOutTableT physically holds rows in mstrSORT order.
            gdtbOutTableT = mdtbDataT.Clone()
            dtvData = mdtbDataT.DefaultView
            If gblnSort Then
                dtvData.Sort = mstrSORT
            End If
            For Each drvData In dtvData
                gdtbOutTableT.ImportRow(drvData.Row)
            Next
            mdtbDataM.Dispose()
            mdtbDataT.Dispose()
        End If
        ' The form closes in both branches, because it runs once per Show.
        Me.Close()
    End Sub

    Private Sub mFrmモニター明細_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If mbln強制終了 Then
            ' gblnCancel tells the caller the run did not finish.
            gblnCancel = True
        Else
            gobjCommDB.psb共通終了()
            If mblnDBOpen Then
                ' The connection is closed only if Load opened it.
                gobjCommDB.mcnnMate.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancel logs, sets gblnCancel for the caller, and closes the form.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        MsgBox("処理中断が宣言されました.", MsgBoxStyle.OkOnly)
        gobjCommDB.psbログ出力("ユーザーキャンセルされました。")
        gblnCancel = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts all selection parameters back to defaults. The loops start at 1, so index 0 of gPara基本,
    ''' gPara取得M, gPara取得T and mintOrder is never reset. mintOrder_Max = -1 marks an empty order
    ''' list.
    ''' </summary>
    Public Sub subPara_new()
        gblnSort = True
        gblnTNAERR = False
        gblnSIENDDATE = False
        gblnSIIRE_ERR = False
        gblnIDO_ERR = False
        gblnHACYU_ERR = False
        gblnURIAG_ERR = False
        gblnTANATZ_ALL = False
        gintKUBN_Type = 0
        gblnKUBN_1 = False
        gblnKUBN_2 = False
        gblnKUBN_3 = False
        Dim i As Integer
        For i = 1 To UBound(gPara基本, 1)
            gPara基本(i).blnWhereFlag = False
            gPara基本(i).lngFrom = 0
            gPara基本(i).lngTo = 0
            gPara基本(i).strFrom = ""
            gPara基本(i).strTo = ""
        Next
        For i = 1 To UBound(gPara取得M, 1)
            gPara取得M(i).blnGetFlag = False
        Next
        For i = 1 To UBound(gPara取得T, 1)
            gPara取得T(i).blnGetFlag = False
        Next
        For i = 1 To UBound(mintOrder, 1)
            mintOrder(i) = 0
        Next
        mintOrder_Max = -1
        SubFree_new()
    End Sub

    ''' <summary>
    ''' Turns every free-selection filter off, with empty arrays and zero counts.
    ''' SubWhereIn_TBSMK_Set then builds only empty IN strings.
    ''' </summary>
    Public Sub SubFree_new()
        mblnTenpoFree = False
        mudtTENPO_SET = New Integer() {}
        mintTENPO_Free_MAX = 0
        mblnBumonFree = False
        mudtBUMON_SET = New Integer() {}
        mintBUMON_Free_MAX = 0
        mblnSiireFree = False
        mudtSIIRE_SET = New Integer() {}
        mintSIIRE_Free_MAX = 0
        mblnMakerFree = False
        mudtMAKER_SET = New Integer() {}
        mintMAKER_Free_MAX = 0
        mblnKisetuFree = False
        mudtKISETU_SET = New Integer() {}
        mintKISETU_Free_MAX = 0
        mblnKMFFree = False
        mudtKMF_SET = New Long() {}
        mintKMF_Free_MAX = 0
    End Sub

    ''' <summary>
    ''' Each list starts with the literal 0, so the IN text stays valid even with a count of 0. For
    ''' example, TENPO {3,5} with a count of 2 gives " IN ( 0 ,3,5 ) ". The KMF list starts with
    ''' 9999999999999 instead.
    ''' </summary>
    Private Sub SubWhereIn_TBSMK_Set()
        mstrWhereInTenpo = ""
        mstrWhereInBumon = ""
        mstrWhereInSiire = ""
        mstrWhereInMaker = ""
        mstrWhereInKisetu = ""
        Dim i As Integer
        If mblnTenpoFree Then
            mstrWhereInTenpo = " IN ( 0 "
            ' The loop runs on the *_Free_MAX count, not the array length. A count larger than the
            ' array raises IndexOutOfRangeException.
            For i = 0 To mintTENPO_Free_MAX - 1
                mstrWhereInTenpo = mstrWhereInTenpo & "," & Format(mudtTENPO_SET(i), "####0")
            Next
            mstrWhereInTenpo += " ) "
        End If
        If mblnBumonFree Then
            mstrWhereInBumon = " IN ( 0 "
            For i = 0 To mintBUMON_Free_MAX - 1
                mstrWhereInBumon = mstrWhereInBumon & "," & Format(mudtBUMON_SET(i), "####0")
            Next
            mstrWhereInBumon += " ) "
        End If
        If mblnSiireFree Then
            mstrWhereInSiire = " IN ( 0 "
            For i = 0 To mintSIIRE_Free_MAX - 1
                mstrWhereInSiire = mstrWhereInSiire & "," & Format(mudtSIIRE_SET(i), "######0")
            Next
            mstrWhereInSiire += " ) "
        End If
        If mblnMakerFree Then
            mstrWhereInMaker = " IN ( 0 "
            For i = 0 To mintMAKER_Free_MAX - 1
                mstrWhereInMaker = mstrWhereInMaker & "," & Format(mudtMAKER_SET(i), "########0")
            Next
            mstrWhereInMaker += " ) "
        End If
        If mblnKisetuFree Then
            mstrWhereInKisetu = " IN ( 0 "
            For i = 0 To mintKISETU_Free_MAX - 1
                mstrWhereInKisetu = mstrWhereInKisetu & "," & Format(mudtKISETU_SET(i), "#0")
            Next
            mstrWhereInKisetu += " ) "
        End If
        ' mstrWhereInKMF is cleared here, apart from the other lists, and built the same way.
        mstrWhereInKMF = ""
        If mblnKMFFree Then
            mstrWhereInKMF = " IN ( 9999999999999 "
            For i = 0 To mintKMF_Free_MAX - 1
                mstrWhereInKMF = mstrWhereInKMF & "," & Format(mudtKMF_SET(i), "####0")
            Next
            mstrWhereInKMF += " ) "
        End If
    End Sub

    ''' <summary>
    ''' For each selected flag from 1 to 50, a Long column named mstr取得(i) with default 0 is added
    ''' to mdtbDataM. The Contains check keeps each name to a single column, however often the inner
    ''' loop repeats.
    ''' </summary>
    Private Sub subDtb_Item()
        Dim i As Integer
        Dim j As Integer
        For i = 1 To 50
            If gPara取得M(i).blnGetFlag Then
                For j = 1 To C_商品
                    Dim strName As String = mstr取得(i)
                    If Not mdtbDataM.Columns.Contains(strName) Then
                        mdtbDataM.Columns.Add(strName, GetType(Long))
                        mdtbDataM.Columns(strName).DefaultValue = 0
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds mstrSQLM from its parts. KAISYA is always the first column, and rows are limited to
    ''' the company in gintIni会社. subTable_Chk_Clear runs before the item, where and order steps,
    ''' and the parts are joined only after all three have appended.
    ''' </summary>
    Private Sub subMake_SQL_HACFL()
        mstrSQLM = ""
        mstrSQLM_Head = " SELECT NVL(A.KAISYA,0) AS KAISYA "
        mstrSQLM_Item = ""
        mstrSQLM_From = " FROM  HACFL A "
        mstrSQLM_Where = " WHERE  A.KAISYA = " & gintIni会社
        ' The order part starts as a bare ORDER BY, which subHACFL_Order is left to complete.
        mstrSQLM_Order = " ORDER BY "
        subTable_Chk_Clear()
        subHACFL_Item()
        subHACFL_Where()
        subHACFL_Order()
        Me.mstrSQLM = mstrSQLM_Head & mstrSQLM_Item & mstrSQLM_From & mstrSQLM_Where & mstrSQLM_Order
    End Sub

    ''' <summary>
    ''' Each selected index from 2 to 33 appends one column with a leading comma after the KAISYA
    ''' head. Index 1 and indexes 34 to 60 add nothing. Text columns turn null into ' ' and numeric
    ''' columns into 0. The loop reads gPara取得M up to index 60, so the array must reach that bound.
    ''' </summary>
    Private Sub subHACFL_Item()
        Dim i As Integer
        For i = 1 To 60
            If gPara取得M(i).blnGetFlag Then
                Select Case i
                    Case 2
                        mstrSQLM_Item += " ,NVL(A.TENPO   ,0   ) AS TENPO   "
                    Case 3
                        mstrSQLM_Item += " ,NVL(A.SEQ     ,0   ) AS SEQ     "
                    Case 4
                        mstrSQLM_Item += " ,NVL(A.SDATE   ,0   ) AS SDATE   "
                    Case 5
                        mstrSQLM_Item += " ,NVL(A.NDATE   ,0   ) AS NDATE   "
                    Case 6
                        mstrSQLM_Item += " ,NVL(A.HDATE   ,0   ) AS HDATE   "
                    Case 7
                        mstrSQLM_Item += " ,NVL(A.JAN     ,0   ) AS JAN     "
                    Case 8
                        mstrSQLM_Item += " ,NVL(A.JANNM   ,' ' ) AS JANNM   "
                    Case 9
                        mstrSQLM_Item += " ,NVL(A.BUNRI   ,0   ) AS BUNRI   "
                    Case 10
                        mstrSQLM_Item += " ,NVL(A.BUMON   ,0   ) AS BUMON   "
                    Case 11
                        mstrSQLM_Item += " ,NVL(A.SIIRE   ,0   ) AS SIIRE   "
                    Case 12
                        mstrSQLM_Item += " ,NVL(A.SIIRENM ,' ' ) AS SIIRENM "
                    Case 13
                        mstrSQLM_Item += " ,NVL(A.TANTO   ,0   ) AS TANTO   "
                    Case 14
                        mstrSQLM_Item += " ,NVL(A.KUBN    ,0   ) AS KUBN    "
                    Case 15
                        mstrSQLM_Item += " ,NVL(A.HAHOU   ,0   ) AS HAHOU   "
                    Case 16
                        mstrSQLM_Item += " ,NVL(A.IKUBN   ,0   ) AS IKUBN   "
                    Case 17
                        mstrSQLM_Item += " ,NVL(A.TAXKUBN ,0   ) AS TAXKUBN "
                    Case 18
                        mstrSQLM_Item += " ,NVL(A.ERFLAG  ,0   ) AS ERFLAG  "
                    Case 19
                        mstrSQLM_Item += " ,NVL(A.UKIN    ,0   ) AS UKIN    "
                    Case 20
                        mstrSQLM_Item += " ,NVL(A.UKINS   ,0   ) AS UKINS   "
                    Case 21
                        mstrSQLM_Item += " ,NVL(A.DKIN    ,0   ) AS DKIN    "
                    Case 22
                        mstrSQLM_Item += " ,NVL(A.DKINS   ,0   ) AS DKINS   "
                    Case 23
                        mstrSQLM_Item += " ,NVL(A.KOSU    ,0   ) AS KOSU    "
                    Case 24
                        mstrSQLM_Item += " ,NVL(A.KOSI    ,0   ) AS KOSI    "
                    Case 25
                        mstrSQLM_Item += " ,NVL(A.MEMO1   ,' ' ) AS MEMO1   "
                    Case 26
                        mstrSQLM_Item += " ,NVL(A.MEMO2   ,' ' ) AS MEMO2   "
                    Case 27
                        mstrSQLM_Item += " ,NVL(A.HTNO    ,0   ) AS HTNO    "
                    Case 28
                        mstrSQLM_Item += " ,NVL(A.SETDATE ,0   ) AS SETDATE "
                    Case 29
                        mstrSQLM_Item += " ,NVL(A.HENDATE ,0   ) AS HENDATE "
                    Case 30
                        mstrSQLM_Item += " ,NVL(A.KOSDATE ,0   ) AS KOSDATE "
                    Case 31
                        mstrSQLM_Item += " ,NVL(A.KOSTIME ,0   ) AS KOSTIME "
                    Case 32
                        mstrSQLM_Item += " ,NVL(A.TNMTNO  ,0   ) AS TNMTNO  "
                    Case 33
                        mstrSQLM_Item += " ,NVL(A.PGMID   ,' ' ) AS PGMID   "
                End Select
            End If
        Next
    End Sub
End Class
