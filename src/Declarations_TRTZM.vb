' Builds the Oracle SELECT text for table TRTZM that this monitor detail form runs, and holds the
' form's shared state: settings read from the initialization file, an Oracle connection and
' command, filter sets, parameter arrays and result tables. subMake_SQL_TRTZM clears the SQL
' fragments and sets the company, non-deleted and MKUBN conditions. It then calls helper routines
' to add columns, conditions and sort keys, and joins the fragments into mstrSQLM. subTRTZM_Item
' picks the columns from the flags in gPara取得M, so those flags must be set before the SQL is
' built.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OracleClient
Imports clsCommDB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mFrmモニター明細
	Inherits System.Windows.Forms.Form

	'モニター明細画面
    '
    '機能　：システムオプションマスタ、トランマスタ
    '　　　　(1)購買$バラの集計を行う
    '
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Designer-declared controls; WithEvents lets handlers bind to them with Handles clauses.
    ''' </summary>
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pbrsyori As System.Windows.Forms.ProgressBar

    ''' <summary>
    ''' Positional codes 1 to 20 for the grouping categories; C_担当 = 11 is also used to size
    ''' mblnTable, giving it indexes 0 to 10.
    ''' </summary>
    Private Const C_日付 As Int32 = 1
    Private Const C_時間 As Int32 = 2
    Private Const C_店舗 As Int32 = 3
    Private Const C_大分 As Int32 = 4
    Private Const C_分類 As Int32 = 5
    Private Const C_部門 As Int32 = 6
    Private Const C_仕入 As Int32 = 7
    Private Const C_メー As Int32 = 8
    Private Const C_クラ As Int32 = 9
    Private Const C_商品 As Int32 = 10
    Private Const C_担当 As Int32 = 11
    Private Const C_顧客 As Int32 = 12
    Private Const C_客層 As Int32 = 13
    Private Const C_酒級 As Int32 = 14
    Private Const C_予１ As Int32 = 15
    Private Const C_予２ As Int32 = 16
    Private Const C_予３ As Int32 = 17
    Private Const C_予４ As Int32 = 18
    Private Const C_予５ As Int32 = 19
    Private Const C_予６ As Int32 = 20


    Public gstrName As String = "Mate_VB BUMON_OUT"
    Public gstrVER As String = ""
    Public gstrPGMID As String = "Frmモニター明細"   '画面ID

    '=============  初期化パラメータ  ===============
    Public gobjCommDB As New clsCommDB.mclsCommDB
    ''' <summary>
    ''' The fields from here down are plain holders for common values read from the initialization
    ''' file; this code only reads gintIni会社, when it builds the WHERE clause.
    ''' </summary>
    Public gintIni会社 As Integer       ' 初期ファイルより取得した共通項目：会社
    Public gintIni店舗 As Integer       ' 初期ファイルより取得した共通項目：店舗
    Public gstrIni名称 As String        ' 初期ファイルより取得した共通項目：名称
    Public gintIni端末 As Integer       ' 初期ファイルより取得した共通項目：端末
    Public gstrIni端末名称 As String    ' 初期ファイルより取得した共通項目：端末名称
    Public glngIni担当者 As Long        ' 初期ファイルより取得した共通項目：担当者
    Public gintInt複数起動 As Integer   ' 初期ファイルより取得した共通項目：複数起画面
    Public gstrIniオラクル As String    ' 初期ファイルより取得したオラクルの場所
    Public gstrIniCSV_READ_PATH As String     ' 初期ファイルより取得したCSVの場所
    Public gstrIniCSV_READ_PATHLast As String     ' 初期ファイルより取得したCSVの場所
    Public gintIniCSV_READ_Last As Int32     ' 初期ファイルより取得したCSVの場所
    Public gstrIniCSV_WRITE_PATH As String     ' 初期ファイルより取得したCSVの場所
    Public gstrIniCSV_WRITE_PATHLast As String     ' 初期ファイルより取得したCSVの場所
    Public gintIniCSV_WRITE_Last As Int32     ' 初期ファイルより取得したCSVの場所
    Public gstrIniEXCEL_PATH As String        ' 初期ファイルより取得したEXCELの場所
    Public gstrIniPDF_PATH As String          ' 初期ファイルより取得したPDFの場所
    Public gstrIniLOG_PATH As String          ' 初期ファイルより取得したLOGの場所
    Public gstrIniLOG As String          ' 初期ファイルより取得したLOG
    Public gintIni端末Level As Integer     ' 初期ファイルより取得した端末講座毎のレベル
    Public gintIni担当Level As Integer     ' オペレータマスタより取得した担当者毎のレベル
    Public gintIniメンテMode As Integer '初期ファイルより取得したシステムメンテナンス状態
    Public gblnIni実行chk As Boolean '初期ファイルより取得した実行現在チェック
    Public gintIniSuperPassWord As Integer '初期ファイルより取得したシステムメンテナンス状態
    Public gintIniPrintNo As Integer      ' 初期ファイルより取得したプリンナンバー
    Public gintIni検索 As Integer         ' 初期ファイルより取得した検索パス（公式・スタンダード）
    Public gstrAPL_PATH As String        ' 初期ファイル上のアプリケーションへのフルパス

    ''' <summary>
    ''' Start date and start time of processing are kept as Integer values, not as Date objects.
    ''' </summary>
    Public gintSTART_Date As Integer             '処理開始の日付
    Public gintSTART_Time As Integer             '処理開始時間
    ''' <summary>
    ''' One connection and one command object are created with the form and shared by every routine
    ''' that holds a reference to the form.
    ''' </summary>
    Public gcnnMate As New System.Data.OracleClient.OracleConnection
    Public gcmdMate As New System.Data.OracleClient.OracleCommand

    ''' <summary>
    ''' Chooses the MKUBN filter in subMake_SQL_TRTZM: 0 keeps MKUBN 0 and 1, and any other value
    ''' keeps MKUBN 0 and 2.
    ''' </summary>
    Public gintBaraType As Int32
    Public gintTABLE As Int32
    Public gblnGeT明細 As Boolean
    Public gblnGet合計 As Boolean
    Public gblnFrmDisp As Boolean
    Public gblnSort As Boolean

    ''' <summary>
    ''' Flags for specific error conditions, such as an operator-name error, exposed publicly so
    ''' callers can inspect them.
    ''' </summary>
    Public gblnTNAERR As Boolean    '担当者名エラー
    Public gblnSIENDDATE As Boolean 　　　'仕入先
    Public gblnSIIRE_ERR As Boolean
    Public gblnIDO_ERR As Boolean
    Public gblnHACYU_ERR As Boolean
    Public gblnURIAG_ERR As Boolean
    Public gblnTANATZ_ALL As Boolean
    ''' <summary>
    ''' Class and type selectors start at zero or False, so the unset state is well defined before
    ''' any screen input.
    ''' </summary>
    Public gintKUBN_Type As Int32 = 0
    Public gblnKUBN_1 As Boolean = False
    Public gblnKUBN_2 As Boolean = False
    Public gblnKUBN_3 As Boolean = False
    Public gintURTZT_Type As Int32 = 0
    '店舗
    Public mblnTenpoFree As Boolean
    ''' <summary>
    ''' Each filter group (store, department, supplier, maker, season, product) uses the same four
    ''' fields: a free-selection flag, an array of chosen codes, a count of those codes, and a
    ''' ready-made IN-list string for a WHERE clause.
    ''' </summary>
    Public mudtTENPO_SET() As Int32
    Public mintTENPO_Free_MAX As Int32
    Public mstrWhereInTenpo As String
    '部門
    Public mblnBumonFree As Boolean
    Public mudtBUMON_SET() As Int32
    Public mintBUMON_Free_MAX As Int32
    Public mstrWhereInBumon As String
    '仕入先
    Public mblnSiireFree As Boolean
    Public mudtSIIRE_SET() As Int32
    Public mintSIIRE_Free_MAX As Int32
    Public mstrWhereInSiire As String
    'メーカー
    Public mblnMakerFree As Boolean
    Public mudtMAKER_SET() As Int32
    Public mintMAKER_Free_MAX As Int32
    Public mstrWhereInMaker As String
    '季節
    Public mblnKisetuFree As Boolean
    Public mudtKISETU_SET() As Int32
    Public mintKISETU_Free_MAX As Int32
    Public mstrWhereInKisetu As String
    '商品(KMF)
    Public mblnKMFFree As Boolean
    ''' <summary>
    ''' Product codes are held as Int64, unlike the other groups' Int32 codes, so wide numeric codes
    ''' fit.
    ''' </summary>
    Public mudtKMF_SET() As Int64
    Public mintKMF_Free_MAX As Int32
    Public mstrWhereInKMF As String

    ''' <summary>
    ''' VB array bounds are inclusive, so these arrays have 51, 101 and 81 elements. subTRTZM_Item
    ''' reads indexes 1 to 100 of gPara取得M.
    ''' </summary>
    Public gPara基本(50) As 基本項目
    Public gPara取得M(100) As 取得項目
    Public gPara取得T(80) As 取得項目

    ''' <summary>
    ''' Set when no data matches the chosen conditions and the user asks to end.
    ''' </summary>
    Public gblnCancel As Boolean                '指定した条件にてデータが取得できない場合にユーザーが終了を求める
    Public gintRowCoM As Integer
    Public gintRowCoT As Integer
    ''' <summary>
    ''' Output tables are created empty with the form, so they are never Nothing before first use.
    ''' </summary>
    Public gdtbOutTableM As New DataTable '出力用（スクロールバーを外した）
    Public gdtbOutTableT As New DataTable '出力用（スクロールバーを外した）
    ''' <summary>
    ''' Private run-state flags: one for forced termination and one for whether the database has
    ''' been opened.
    ''' </summary>
    Private mbln強制終了 As Boolean = False
    Private mblnDBOpen As Boolean

    ''' <summary>
    ''' Private working tables and selection buffers; mintOrder_Max holds how many entries of
    ''' mintOrder are in use.
    ''' </summary>
    Private mdtbDataM As DataTable
    Private mdtbDataT As DataTable
    Private mstr取得(60) As String
    Private mintOrder(30) As Integer
    Private mintOrder_Max As Integer
    ''' <summary>
    ''' Fragments of the M statement. subMake_SQL_TRTZM joins Head, Item, From, Where and Order, in
    ''' that order, into mstrSQLM.
    ''' </summary>
    Private mstrSQLM As String
    Private mstrSQLM_Head As String
    Private mstrSQLM_Item As String
    Private mstrSQLM_From As String
    Private mstrSQLM_From0 As String
    Private mstrSQLM_From1 As String
    Private mstrSQLM_From2 As String
    Private mstrSQLM_Where As String
    Private mstrSQLM_Where1 As String
    Private mstrSQLM_Order As String
    ''' <summary>
    ''' The T-suffixed fragments mirror the M layout; the builder shown assembles only the M set.
    ''' </summary>
    Private mstrSQLT As String
    Private mstrSQLT_Head As String
    Private mstrSQLT_Item As String
    Private mstrSQLT_From As String
    Private mstrSQLT_From0 As String
    Private mstrSQLT_From1 As String
    Private mstrSQLT_From2 As String
    Private mstrSQLT_Where As String
    Private mstrSQLT_Where1 As String
    Private mstrSQLT_Order As String
    ''' <summary>
    ''' Sized from C_担当 - 1 = 10, giving eleven Boolean slots, indexes 0 to 10.
    ''' </summary>
    Private mblnTable(C_担当 - 1) As Boolean
    Private mstrSORT As String

    ''' <summary>
    ''' Public values on the form: a date range, a second start/end pair, a supplier code, a JAN
    ''' code held as Long, and a data table.
    ''' </summary>
    Public dtbAkData As New DataTable
    Public intAkDate_S As Integer
    Public intAkDate_E As Integer
    Public intAkHotel_S As Integer
    Public intAkHotel_E As Integer
    Public intAkSiire As Integer
    Public lngJAN As Long

    ''' <summary>
    ''' InitializeComponent creates and places the designer controls; it must run before any control
    ''' is touched.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub subMake_SQL_TRTZM()

        ' Every fragment is reset first. subTRTZM_Item only appends, so without this reset a
        ' second build would repeat the columns.
        mstrSQLM = ""
        ' KAISYA is always the first column, so each column that subTRTZM_Item adds can safely
        ' start with a comma.
        mstrSQLM_Head = " SELECT NVL(A.KAISYA,0) AS KAISYA "
        mstrSQLM_Item = ""
        mstrSQLM_From = " FROM  TRTZM A "
        ' The company number is put into the SQL text directly. DELDATE = 0 keeps only rows that
        ' have no deletion date.
        mstrSQLM_Where = " WHERE  A.KAISYA = " & gintIni会社 & " AND A.DELDATE = 0 "
        ' The text ends at a bare ORDER BY here. The statement is complete only after
        ' subTRTZM_Order has added its sort keys.
        mstrSQLM_Order = " ORDER BY "

        ' Runs before the item, where and order helpers, so they start from a cleared state.
        Call subTable_Chk_Clear()

        ' Example: gintBaraType = 0 adds "AND A.MKUBN IN ( 0 , 1 )"; 1, 2 or any other non-zero
        ' value adds "AND A.MKUBN IN ( 0 , 2 )".
        If gintBaraType = 0 Then
            mstrSQLM_Where = mstrSQLM_Where & " AND A.MKUBN IN ( 0 , 1 ) "
        Else
            mstrSQLM_Where = mstrSQLM_Where & " AND A.MKUBN IN ( 0 , 2 ) "
        End If

        ' The columns are added first, then the conditions, then the sort keys; each helper builds
        ' on the fragments set above.
        Call subTRTZM_Item()
        Call subTRTZM_Where()
        Call subTRTZM_Order()

        ' Example: flag 2 only, company 1, gintBaraType 0 gives "SELECT NVL(A.KAISYA,0) AS KAISYA
        ' ,NVL(A.S_DATE,0) AS S_DATE FROM TRTZM A WHERE A.KAISYA = 1 AND A.DELDATE = 0 AND A.MKUBN
        ' IN ( 0 , 1 ) ORDER BY", followed by whatever the where and order helpers added.
        mstrSQLM = mstrSQLM_Head & mstrSQLM_Item & mstrSQLM_From & mstrSQLM_Where & mstrSQLM_Order

    End Sub

    ''' <summary>
    ''' Adds one column expression to mstrSQLM_Item for each flagged entry of gPara取得M. It never
    ''' clears the string, so it relies on the caller's reset.
    ''' </summary>
    Private Sub subTRTZM_Item()
        Dim i As Int32

        ' Columns come out in index order. Indexes 1, 59 and 65 to 100 have no Case, so their
        ' flags add nothing even when set.
        For i = 1 To UBound(gPara取得M)
            If gPara取得M(i).blnGetFlag = True Then
                Select Case i
                    ' NVL turns NULL into 0, so numeric columns always carry a value in the
                    ' result. Each alias matches its column name.
                    Case Is = 2
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.S_DATE  ,0  )  AS  S_DATE  "
                    Case Is = 3
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TENPO   ,0  )  AS  TENPO   "
                    Case Is = 4
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.REGNO   ,0  )  AS  REGNO   "
                    Case Is = 5
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KUBN    ,0  )  AS  KUBN    "
                    Case Is = 6
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MKUBN   ,0  )  AS  MKUBN   "
                    Case Is = 7
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KYAKU   ,0  )  AS  KYAKU   "
                    Case Is = 8
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.CCD     ,0  )  AS  CCD     "
                    Case Is = 9
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DDATE   ,0  )  AS  DDATE   "
                    Case Is = 10
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DENP    ,0  )  AS  DENP    "
                    Case Is = 11
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.GYO     ,0  )  AS  GYO     "
                    Case Is = 12
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.BGYO    ,0  )  AS  BGYO    "
                    Case Is = 13
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TANTO   ,0  )  AS  TANTO   "
                    Case Is = 14
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIIRE   ,0  )  AS  SIIRE   "
                    Case Is = 15
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MAKER   ,0  )  AS  MAKER   "
                    Case Is = 16
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.BUMON   ,0  )  AS  BUMON   "
                    Case Is = 17
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KYKSU   ,0  )  AS  KYKSU   "
                    Case Is = 18
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.JAN     ,0  )  AS  JAN     "
                    Case Is = 19
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MIX     ,0  )  AS  MIX     "
                    Case Is = 20
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.ITAK    ,0  )  AS  ITAK    "
                    Case Is = 21
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TOKUBAI ,0  )  AS  TOKUBAI "
                    Case Is = 22
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TAXKUBN ,0  )  AS  TAXKUBN "
                    Case Is = 23
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KOSU    ,0  )  AS  KOSU    "
                    Case Is = 24
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKIN    ,0  )  AS  DKIN    "
                    Case Is = 25
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKINS   ,0  )  AS  DKINS   "
                    Case Is = 26
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKIN    ,0  )  AS  UKIN    "
                    Case Is = 27
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKINS   ,0  )  AS  UKINS   "
                    Case Is = 28
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.URKIN   ,0  )  AS  URKIN   "
                    Case Is = 29
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.URKINS  ,0  )  AS  URKINS  "
                    Case Is = 30
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKEI    ,0  )  AS  DKEI    "
                    Case Is = 31
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DKEIS   ,0  )  AS  DKEIS   "
                    Case Is = 32
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKEI    ,0  )  AS  UKEI    "
                    Case Is = 33
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UKEIS   ,0  )  AS  UKEIS   "
                    Case Is = 34
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.URKEI   ,0  )  AS  URKEI   "
                    Case Is = 35
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.URKEIS  ,0  )  AS  URKEIS  "
                    Case Is = 36
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.NKUBN   ,0  )  AS  NKUBN   "
                    Case Is = 37
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.NEBK    ,0  )  AS  NEBK    "
                    Case Is = 38
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.NEBKS   ,0  )  AS  NEBKS   "
                    Case Is = 39
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SKEIANBN,0  )  AS  SKEIANBN"
                    Case Is = 40
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.MIXANBN ,0  )  AS  MIXANBN "
                    Case Is = 41
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TAXANBN ,0  )  AS  TAXANBN "
                    Case Is = 42
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KYKSO   ,0  )  AS  KYKSO   "
                    Case Is = 43
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KYKSO1  ,0  )  AS  KYKSO1  "
                    Case Is = 44
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.UTIME   ,0  )  AS  UTIME   "
                    Case Is = 45
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.ZKOSIN  ,0  )  AS  ZKOSIN  "
                    Case Is = 46
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SETDATE ,0  )  AS  SETDATE "
                    Case Is = 47
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.HENDATE ,0  )  AS  HENDATE "
                    Case Is = 48
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.DELDATE ,0  )  AS  DELDATE "
                    Case Is = 49
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KOSDATE ,0  )  AS  KOSDATE "
                    Case Is = 50
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KOSTIME ,0  )  AS  KOSTIME "
                    Case Is = 51
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.TNMTNO  ,0  )  AS  TNMTNO  "
                    Case Is = 52
                        ' Text columns default to a single space instead of 0 when NULL.
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.PGMID   ,' ')  AS  PGMID   "
                    Case Is = 53
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.HINBAN  ,' ')  AS  HINBAN   "
                    Case Is = 54
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.COLONO  ,0  )  AS  COLONO  "
                    Case Is = 55
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SIZENO  ,0  )  AS  SIZENO  "
                    Case Is = 56
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.KISETU  ,0  )  AS  KISETU  "
                    Case Is = 57
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.COLOR    ,' ' ) AS COLOR "
                    Case Is = 58
                        mstrSQLM_Item = mstrSQLM_Item & " ,NVL(A.SSIZE    ,' ' ) AS SSIZE "
                    '消費税
                    Case Is = 60
                        ' The tax columns use COALESCE; with two arguments it gives the same
                        ' result as the NVL calls above, putting 0 in place of NULL.
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXNO, 0) AS TAXNO "
                    Case Is = 61
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXRATE, 0) AS TAXRATE "
                    Case Is = 62
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXNO_D, 0) AS TAXNO_D "
                    Case Is = 63
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXRATE_D, 0) AS TAXRATE_D "
                    Case Is = 64
                        mstrSQLM_Item = mstrSQLM_Item & " ,COALESCE(A.TAXSWITCHFLAG, 0) AS TAXSWITCHFLAG "
                End Select

            End If
        Next

    End Sub

End Class
