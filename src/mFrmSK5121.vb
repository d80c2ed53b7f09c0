' Runs a buyer-by-SKU analysis screen. Startup loads shared settings, opens the Oracle connection
' and hands it to every helper object, reads or creates an XML screen definition, and builds the
' in-memory result table. The range dialog gFrmプリント範囲 then drives all work through events it
' raises back into this form. F12 validates the input and fetches sales, purchases and stock per
' buyer through the aggregation dialog gFrm集計明細, adding them into gdtbMain, keyed by buyer code,
' and into a single grand-total row in gdtbTotal; it then sorts, derives rates and shows the
' result form. State is shared through globals (gudt項目Data, gintS_Date/gintE_Date, the radio type
' values, gItemData), so the fetch steps must run in the order Fncデータ取得実行 calls them.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports NnsTextBox.ValueIsNull
Imports NnsTextBox.IsNumeric_NNS
Imports NnsTextBox.HenkanNumeric
Imports System.Data.OracleClient
Imports System.Data.Odbc
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization


''' <summary>
''' Its Shown handler opens the range dialog modally and closes this form as soon as that dialog
''' returns, so the dialog's lifetime is the working session.
''' </summary>
Public Class mFrmSK5121
#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

#End Region
#Region " 変数 "

    ''' <summary>
    ''' Set True only when Load opened the connection itself through pfcDBOpen; FormClosed closes
    ''' the shared connection only in that case, leaving an already open connection to whoever
    ''' opened it.
    ''' </summary>
    Private mblnDBOpen As Boolean
    ''' <summary>
    ''' Relative path appended to the application's startup folder in subXml_画面定義_Read; if no file
    ''' exists there, the built-in default definition is written to this path.
    ''' </summary>
    Private mstr画面定義_File As String = "\INI\SK5121_ﾊﾞｲﾔｰ別SKU分析.xml"

    Private mstrXml画面定義_File As String
    ''' <summary>
    ''' Reading and writing the definition file both use this encoding, so a file written by
    ''' subXML_NoFile is read back with the same encoding on later runs.
    ''' </summary>
    Private Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
    '画面設定ＸＭＬ

    Public mXml画面定義 As XmlData
    ''' <summary>
    ''' Serializer for XmlData, used both to read the definition into mXml画面定義 and to write the
    ''' default; the public field names of XmlData are the element names in the file.
    ''' </summary>
    Private serializer As XmlSerializer = New XmlSerializer(GetType(XmlData))
    ''' <summary>
    ''' Row count of gdtbMain after a fetch; zero makes Fncデータ取得実行 show message 15 and return False
    ''' so nothing is displayed.
    ''' </summary>
    Private mdecRec_Cnt As Decimal = 0
    Private mdecRec_Cnt_M As Decimal = 0
    Private mdecRec_Cnt_T As Decimal = 0

    Private mTxtBox As NnsTextBox.NnsTextBox
    Private mintTag As Integer
    ''' <summary>
    ''' Command-line text captured in Load before the definition is read, because subXml_to_項目Data
    ''' ends by splitting it into gudtCommandData.
    ''' </summary>
    Private mstrCommand As String
    ''' <summary>
    ''' Index of the last control reported by the dialog's Got event; a repeat of the same index is
    ''' ignored. It is seeded with 102 before the dialog opens, so the first Got for 102 does
    ''' nothing.
    ''' </summary>
    Private mintBakGot_e As Integer

    ''' <summary>
    ''' Each of these three flags lets its free-selection list (department, maker, season) be opened
    ''' at most once per session by gFrmプリント範囲_Got.
    ''' </summary>
    Private mblnBumonFree_Get As Boolean = False
    Private mblnMakerFree_Get As Boolean = False
    Private mblnkisetFree_Get As Boolean = False
    '-----オラクル-----
    Public mcnnMate As New System.Data.OracleClient.OracleConnection
    Public mtrnOracle As OracleTransaction
    Public mcmdMate As New OracleCommand
    Public drdMate As OracleDataReader
    ''' <summary>
    ''' Row count of the product query result from FncTANAKAN_Data_Set, recorded even when that
    ''' dialog is cancelled.
    ''' </summary>
    Public mintSyohn_Co As Integer
#End Region
#Region "メイン処理 "
    ''' <summary>
    ''' Entry point; the STA attribute is required for Windows Forms dialogs, and Application.Run
    ''' keeps the message loop alive until this form closes.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()

        System.Windows.Forms.Application.Run(New mFrmSK5121)

    End Sub

#End Region
#Region "フォームオーバーライドメソッド "
    ''' <summary>
    ''' Writes the session's buyer code, level and last CSV folder back into the shared settings
    ''' object before psb共通終了 runs, so that call sees them; Format turns buyer 42 into "00042" and
    ''' level 3 into "3".
    ''' </summary>
    Private Sub mFrmSK5121_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        '共通終了処理
        gobjCommDB.psb共通終了()
        ' Only a connection that Load opened itself is closed here.
        If mblnDBOpen Then
            gobjCommDB.mcnnMate.Close()
        End If
        'インスタンス化（共通）
        gobjCommDB = Nothing
        'インスタンス化（ＤＢ）
        gobjTenpo = Nothing
        gobjDbnri = Nothing
        gobjBunri = Nothing
        gobjBumon = Nothing
        gobjTanto = Nothing
        gobjSiire = Nothing
        gobjMaker = Nothing
        gobjRegmf = Nothing
        gobjSystm = Nothing
        gobjClass = Nothing
        gobjSname = Nothing
        gobjHinban = Nothing
        gobjBunpai = Nothing
        gFrmMs_Get = Nothing
        gFrm集計明細 = Nothing
        ' 閉じたダイアログも破棄する（Mono の終了時ファイナライザで GDI+ 終了後に描画されないように）
        gFrmプリント範囲.Dispose()
        gFrmプリント範囲 = Nothing


    End Sub
    Private Sub mFrmSK5121_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '初期処理
        gstrVER = "Ver " & ProductVersion
        '実行中のフォルダパス取得
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath
        gobjCommDB.mstrPATH = gstrAPL_PATH
        '共通開始処理
        If gobjCommDB.pfc共通開始(vbNullString) = False Then
            ' End stops the program immediately at this point; the same happens below when the
            ' database cannot be opened.
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If
        'DBオープン
        If mcnnMate.State = ConnectionState.Closed Then
            ' A newly constructed form's connection starts closed, so normally this branch opens
            ' the database and this form becomes the owner of the connection; the Else branch
            ' instead adopts an already open connection without taking ownership.
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            mcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False
        End If

        ' Every helper object and sub-form receives the same connection, so all queries share one
        ' session; a new helper has to be wired in this block and in the mobjcommDB block below
        ' like the others.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjDbnri.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjBunri.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjKmf.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjClass.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjSname.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjHinban.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjBunpai.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjRegmf.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate '引継ぎ

        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate '引継ぎ
        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate '引継ぎ

        gobjTenpo.mobjcommDB = gobjCommDB '引継ぎ
        gobjDbnri.mobjcommDB = gobjCommDB '引継ぎ
        gobjBunri.mobjcommDB = gobjCommDB '引継ぎ
        gobjBumon.mobjcommDB = gobjCommDB '引継ぎ
        gobjTanto.mobjcommDB = gobjCommDB '引継ぎ
        gobjSiire.mobjcommDB = gobjCommDB '引継ぎ
        gobjMaker.mobjcommDB = gobjCommDB '引継ぎ
        gobjRegmf.mobjcommDB = gobjCommDB '引継ぎ
        gobjSystm.mobjcommDB = gobjCommDB '引継ぎ
        gobjSyohn.mobjcommDB = gobjCommDB '引継ぎ
        gobjKmf.mobjcommDB = gobjCommDB '引継ぎ
        gobjClass.mobjcommDB = gobjCommDB '引継ぎ
        gobjSname.mobjcommDB = gobjCommDB '引継ぎ
        gobjHinban.mobjcommDB = gobjCommDB '引継ぎ
        gobjBunpai.mobjcommDB = gobjCommDB '引継ぎ


        '帳票オブジェクトを渡す
        gFrmプリント範囲.gobjCommDB = gobjCommDB '引継ぎ

        'システム日付取得
        gobjCommDB.pfcGetSysdate()
        ' Start date and time are taken from the shared object after pfcGetSysdate has read the
        ' system date into it.
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        'XML初期設定取得
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル

        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last

        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH

        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック

        'ｻｽﾌﾟｰﾊﾟｽﾜｰﾄﾞ（ﾒﾆｭｰ移動）
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord

        '印字ＮＯ  
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo

        '検索条件
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索

        '処理店舗
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗

        'プリンター
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター

        '週開始
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日

        '下代表示
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示

        'トータルページ数
        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage

        ' Command() returns the command-line arguments as one string; it must be read before
        ' subXml_画面定義_Read, because that read finishes by splitting it into gudtCommandData.
        mstrCommand = Command()

        '帳票ＩＤと印刷種別の定義（２００９－１１－１２）
        subXml_画面定義_Read()
        gFrmプリント範囲.rbn1_3.Width = 155
        ' The system master is cleared, keyed by company and fetched; its first entry supplies the
        ' fiscal start (gint期首) and closing day (gint締日), which are later passed to the date
        ' manager for weekly and monthly ranges.
        gobjSystm.subシステム_Clear_All()
        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社
        gobjSystm.fncシステム_get()
        gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME
        gint締日 = gobjSystm.mudtSYSTM(0).mintSIME

        'DATATABLE   ( MAIN )
        SubMainDataTable_Set()

    End Sub
    ''' <summary>
    ''' Runs once when the form first appears: subscribes to the range dialog's events, hands it the
    ''' parsed definitions, fills its header and function-key footer, sets radio defaults, applies
    ''' the command-line type, loads lookup tables, then blocks in ShowDialog for the whole working
    ''' session.
    ''' </summary>
    Private Sub FrmSK5121_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim intI As Integer

        'イベントの受信準備
        With gFrmプリント範囲
            ' Shown fires only the first time the form is displayed, so each dialog event gets
            ' exactly one subscriber from here.
            AddHandler gFrmプリント範囲.Frmプリント範囲_ShownGo, AddressOf gFrmプリント範囲_ShownGo
            AddHandler gFrmプリント範囲.Frmプリント範囲_Disp_New_Go, AddressOf gFrmプリント範囲_Disp_New_Go
            AddHandler gFrmプリント範囲.Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out
            AddHandler gFrmプリント範囲.Frmプリント範囲_TxtIn, AddressOf gFrmプリント範囲_TxtIn
            AddHandler gFrmプリント範囲.Frmプリント範囲_Lost, AddressOf gFrmプリント範囲_Lost
            AddHandler gFrmプリント範囲.Frmプリント範囲_Got, AddressOf gFrmプリント範囲_Got
            AddHandler gFrmプリント範囲.Frmプリント範囲_Txtchg, AddressOf gFrmプリント範囲_TxtChg
            AddHandler gFrmプリント範囲.Frmプリント範囲_Rbn1Chg, AddressOf gFrmプリント範囲_Rbn1Chg
            AddHandler gFrmプリント範囲.Frmプリント範囲_Rbn2Chg, AddressOf gFrmプリント範囲_Rbn2Chg
            AddHandler gFrmプリント範囲.Frmプリント範囲_Rbn3Chg, AddressOf gFrmプリント範囲_Rbn3Chg
            AddHandler gFrmプリント範囲.Frmプリント範囲_Chk1Chg, AddressOf gFrmプリント範囲_Chk1Chg
            AddHandler gFrmプリント範囲.Frmプリント範囲_Chk2chg, AddressOf gFrmプリント範囲_Chk2Chg

            '画面定義書Ｋｅｙセット
            .mstr画面定義_File = mstr画面定義_File
            'コマンドラインの定義
            ReDim .gudtCommandData(UBound(gudtCommandData) + 1)
            ' This assignment replaces the array just sized by ReDim, so the dialog holds the same
            ' array object as this form and changes on either side are visible to both; the same
            ' holds for the three arrays below.
            .gudtCommandData = gudtCommandData
            'チェックボックスの定義
            ReDim .gudtチェックボックス項目Data(UBound(gudtチェックボックス項目Data) + 1)
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data
            'ラジオボックスの定義
            ReDim .gudtラジオボックス項目Data(UBound(gudtラジオボックス項目Data) + 1)
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data

            '項目定義データ
            ReDim .gudt項目Data(UBound(gudt項目Data) + 1)
            .gudt項目Data = gudt項目Data


            ' Title text is item 0's Memo1 field from the definition; full-width and half-width
            ' spaces are removed for the window caption but kept for the header.
            gHeaderTitle = Trim(gudt項目Data(0).mstrMemo1)
            .Text = gstrPGMID & " " & Replace(Replace(gHeaderTitle, "　", ""), " ", "")
            .CntHP.mcntHP_Init()

            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_NAME(1) = gstrIni名称 '名称
            .CntHP.mcntHP_NAME(2) = gstrVER   'Version
            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            .CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")  '店舗
            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")  '端末
            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")  '担当
            'プリンター
            If Len(mXml画面定義.Xmlプリンター.Trim) > 0 Then
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
            End If

            .CntHP.mcntHP_Disp()  '表示

            'フッダー関連の初期設定
            .CntFP.mcntFP_Init()
            ' mcntFPintF_FUNC holds each function key's enabled state, and the L and B name arrays
            ' hold its key label and caption; indexes 13 and 17 reuse the F1 and F5 labels with a
            ' trailing space for a second set of keys.
            .CntFP.mcntFPintF_FUNC(0) = True
            .CntFP.mcntFPintF_FUNC(1) = True

            .CntFP.mcntFPstrL_NAME(1) = "F1"
            .CntFP.mcntFPstrB_NAME(1) = "終了"
            .CntFP.mcntFPcolBColor(1) = Color.LightCoral
            .CntFP.mcntFPcolFColor(1) = Color.Black

            .CntFP.mcntFPintF_FUNC(3) = False
            .CntFP.mcntFPstrL_NAME(3) = "F3"
            .CntFP.mcntFPstrB_NAME(3) = "中止"
            .CntFP.mcntFPcolBColor(3) = Color.LightPink
            .CntFP.mcntFPcolFColor(3) = Color.Red

            .CntFP.mcntFPintF_FUNC(5) = False
            .CntFP.mcntFPstrL_NAME(5) = "F5"
            .CntFP.mcntFPstrB_NAME(5) = "表示"
            .CntFP.mcntFPcolBColor(5) = gcolB表示
            .CntFP.mcntFPcolFColor(5) = gcolF表示

            .CntFP.mcntFPintF_FUNC(6) = False
            .CntFP.mcntFPstrL_NAME(6) = "F6"
            .CntFP.mcntFPstrB_NAME(6) = "即印字"
            .CntFP.mcntFPcolBColor(6) = gcolB即印字
            .CntFP.mcntFPcolFColor(6) = gcolF即印字

            .CntFP.mcntFPintF_FUNC(7) = False
            .CntFP.mcntFPstrL_NAME(7) = "F7"
            .CntFP.mcntFPstrB_NAME(7) = "ＰＤＦ"
            .CntFP.mcntFPcolBColor(7) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(7) = gcolFＰＤＦ

            .CntFP.mcntFPintF_FUNC(8) = False
            .CntFP.mcntFPstrL_NAME(8) = "F8"
            .CntFP.mcntFPstrB_NAME(8) = "ＣＳＶ"
            .CntFP.mcntFPcolBColor(8) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(8) = gcolFＣＳＶ
            '店舗移動
            .CntFP.mcntFPintF_FUNC(9) = True
            .CntFP.mcntFPstrL_NAME(9) = "F9"
            .CntFP.mcntFPstrB_NAME(9) = "店舗移動"
            .CntFP.mcntFPcolBColor(9) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(9) = gcolFＣＳＶ

            .CntFP.mcntFPintF_FUNC(12) = True
            .CntFP.mcntFPstrL_NAME(12) = "F12"
            .CntFP.mcntFPstrB_NAME(12) = "実行"
            .CntFP.mcntFPcolBColor(12) = Color.White
            .CntFP.mcntFPcolFColor(12) = Color.Black

            .CntFP.mcntFPintF_FUNC(13) = False
            .CntFP.mcntFPstrL_NAME(13) = "F1 "
            .CntFP.mcntFPstrB_NAME(13) = "担当者"
            .CntFP.mcntFPcolBColor(13) = Color.LightGray
            .CntFP.mcntFPcolFColor(13) = Color.Black

            .CntFP.mcntFPintF_FUNC(17) = False
            .CntFP.mcntFPstrL_NAME(17) = "F5 "
            .CntFP.mcntFPstrB_NAME(17) = "設定"
            .CntFP.mcntFPcolBColor(17) = Color.LightGray
            .CntFP.mcntFPcolFColor(17) = Color.Black


            ' Copies the enabled states for keys 1 to 24 into the dialog; the explicit settings
            ' further down then override them, so F3, F13 and F17 end up enabled although their
            ' footer flags are False.
            For intI = 1 To 24
                .Fkey(intI) = .CntFP.mcntFPintF_FUNC(intI)
            Next
            .CntFP.cntsubFP_Disp(1)  '表示

            .mblnChk_Cancel = False
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
            .CntHP.mcntHP_Disp()

            .Fkey(1) = True
            .Fkey(3) = True
            .Fkey(5) = False
            .Fkey(6) = False
            .Fkey(7) = False
            .Fkey(8) = False
            .Fkey(9) = False
            .Fkey(12) = True
            .Fkey(13) = True
            .Fkey(17) = True
            ' subFkey_Function applies the Fkey states set just above to the dialog.
            .subFkey_Function()
            .CntFP.mcntFPintPbar(0) = 0
            .CntFP.cntsubFP_Disp(6)

            'ラジオボックスの初期値設定
            .gudtラジオボックス項目Data(1).mblnchkNm1_Chk = True
            .gudtラジオボックス項目Data(2).mblnchkNm1_Chk = True
            .gudtラジオボックス項目Data(3).mblnchkNm2_Chk = True


        End With


        ' Runs after the dialog has its definitions; it reads gudtCommandData, which
        ' subXml_to_項目Data filled during Load.
        Call subCommand_処理()      '初期処理終了後の処理
        ' Lookup tables for shops, buyers and names must exist before any fetch, because buyer
        ' names are resolved through gdtbTanto when result rows are created.
        subMF_Index_Get()

        ' Marks item 102 as already focused, so the department free-selection list does not open
        ' on the dialog's first focus there.
        mintBakGot_e = 102
        ' Blocks until the user leaves the dialog; all further work happens in the event handlers
        ' below.
        gFrmプリント範囲.ShowDialog()
        ' Mono ignores Close on a disabled form, so the host is enabled before it closes.
        Me.Enabled = True
        Me.Close()

    End Sub
    ''' <summary>
    ''' The first comma-separated command-line field selects gint処理タイプ: empty gives 0, otherwise Val
    ''' reads the leading digits, so "2" gives 2, "12x" gives 12 and non-numeric text gives 0.
    ''' </summary>
    Private Sub subCommand_処理()

        If gudtCommandData(1).mstrConnand = "" Then
            gint処理タイプ = 0
        Else
            gint処理タイプ = Val(gudtCommandData(1).mstrConnand)
        End If

    End Sub

#End Region

#Region "subXml_画面定義_Read "
    ''' <summary>
    ''' Loads the definition from the startup folder plus mstr画面定義_File. A missing file is replaced
    ''' by the built-in default, which is saved and then parsed in the same way, so both paths end
    ''' in subXml_to_項目Data. A file that fails to deserialize shows message 90 and closes the form
    ''' without being parsed.
    ''' </summary>
    Private Sub subXml_画面定義_Read()

        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File

        If File.Exists(mstrXml画面定義_File) = True Then
            'ファイルが存在している

            ' Shift JIS で読み込むためのテキストリーダを作成
            Dim sr As System.IO.StreamReader
            ' The reader is opened before the Try, so a failure to open the file is not handled by
            ' the Catch below.
            sr = New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)
            Try


                ' With Option Strict Off, the Object returned by Deserialize is converted to
                ' XmlData implicitly; a file whose content does not match XmlData throws and ends
                ' in the Catch.
                mXml画面定義 = serializer.Deserialize(sr)
                sr.Close()

                subXml_to_項目Data()

            Catch ex As Exception
                With gobjCommDB
                    If .FncGET_MSG(90, 90) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                sr.Close()
                Me.Close()

            End Try
        Else
            'ファイルが存在していない
            subXML_NoFile()
            subXml_to_項目Data()

        End If

    End Sub

#End Region

#Region " subXML_NoFile "
    ''' <summary>
    ''' Fills mXml画面定義 with the built-in definition and writes it, overwriting any file at the path.
    ''' Item lines follow the column order in Xml名称: field 0 is a placeholder and fields 1 to 18 map
    ''' to the item structure in sub各項目定義変換処理; the trailing comma adds an empty field that nothing
    ''' reads.
    ''' </summary>
    Private Sub subXML_NoFile()
        ' ファイル名を指定して ShiftJIS で書き込むためのファイルを開く
        ' ファイルが既に存在している場合は、上書きする
        'レイアウトの定義
        mXml画面定義.Xml名称 = "Dummy,Name                     ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents         ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                    ,Meno2             ,"

        mXml画面定義.Xmlタイトル = "Dummy,                     ,0000,000,0000,0000,0000,0000,0999,00000,0000,                     ,000000000,0000000000000,0000000000000,0000000000,00000000,バイヤー別ＳＫＵ分析                                     ,                  ,"

        ' The Flag field drives sub集計明細_共通項目作成_1: 0 leaves the item out of the filters, 1 uses
        ' typed From/To values, and 10 or 11 switch shop, department and season to a list of codes
        ' ticked in a selection form. The shop item uses 10 here, so shops come from such a list.
        mXml画面定義.Xml店舗 = "Dummy,店舗コード*:             ,0010,001,0220,0100,0001,0001,0003,00001,0000,店舗                 ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                 ,                  ,"
        mXml画面定義.Xml年月 = "Dummy,基準年月*:               ,0000,002,0000,0000,0000,0000,0900,00000,0002,年月                 ,000000000,0000000000000,0000000999999,0000000007,00000000,年月を設定してください。                                 ,                  ,"

        mXml画面定義.Xml日付 = "Dummy,基準年月日*:             ,0001,003,0220,0455,0006,0001,0900,00000,0002,日付                 ,000000001,0000000000000,0000099999999,0000000010,00000001,基準年月日を設定してください。                           ,                  ,"
        mXml画面定義.Xml大分類 = "Dummy,大分類*:               ,0000,004,0270,0234,0000,0000,0007,00000,0000,大分類               ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                 ,                  ,"
        mXml画面定義.Xml分類 = "Dummy,分類*:                   ,0000,005,0270,0286,0000,0000,0006,00000,0000,分類                 ,000000000,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                   ,                  ,"

        ' Department, labelled アイテム, also uses flag 10, so its codes come from the list built in
        ' sub部門_範囲_To_集計.
        mXml画面定義.Xml部門 = "Dummy,アイテム*:               ,0010,006,0220,0150,0002,0001,0005,00001,0000,部門                 ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml仕入先 = "Dummy,仕入先*:               ,0000,007,0270,0386,0000,0000,0008,00001,0000,仕入先               ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９             ,                  ,"

        mXml画面定義.Xmlメーカー = "Dummy,ブランド*:           ,0000,008,0270,0386,0000,0000,0009,00001,0000,メーカー             ,000000001,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９     ,                  ,"
        mXml画面定義.Xml商品 = "Dummy,商品*:                   ,0000,009,0270,0498,0000,0000,0101,00001,0000,商品　　             ,000000001,0000000000000,0999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xml得意先 = "Dummy,得意先*:    　         ,0000,010,0220,0515,0000,0000,0022,00001,0000,得意先　             ,000000001,0000000000000,0999999999999,0000000013,00000001,得意先を設定してください。　０－９９９９９９９９９       ,                  ,"

        ' Buyer uses flag 1, so the typed From/To codes become filter field 34 in every fetch, and
        ' ToTxtFlag 1 keeps the To value as the upper limit.
        mXml画面定義.Xml担当者 = "Dummy,バイヤー*:       　    ,0001,011,0220,0515,0009,0001,0014,00001,0000,担当者　　           ,000000001,0000000000000,0000000099999,0000000005,00000001,バイヤーを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xmlクラス = "Dummy,クラス*:             　,0000,012,0270,0498,0000,0000,0023,00001,0000,クラス　　           ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                 ,                  ,"

        mXml画面定義.Xml委託 = "Dummy,委託:     　             ,0000,013,0270,0554,0000,0000,0999,00001,0000,委託　　　           ,000000001,0000000000000,0000000000009,0000000001,00000001,委託を設定してください。　０－９  　　               　　,                  ,"
        mXml画面定義.Xmlレポート = "Dummy,順位:                ,0000,014,0220,0370,0000,0000,0999,00001,0000,レポート　           ,000000000,0000000000999,0000000099999,0000000003,00000001,順位を設定してください。　                      　　     ,                  ,"
        mXml画面定義.Xmlレジ = "Dummy,レジ番号:                ,0000,015,0270,0430,0000,0000,0999,00001,0000,レジ番号　           ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　 ,                  ,"

        ' Part number holds text limits, a blank and a run of letters, which is why sub各項目定義変換処理
        ' stores slot 16 in string fields rather than the numeric ones.
        mXml画面定義.Xml品番 = "Dummy,品番*:    　　 　　      ,0000,016,0220,0515,0000,0000,0030,00001,0000,品番番号　           ,000000000, ,zzzzzzzzzzzzzzz,0000000015,00000001,品番を設定してください。　　　　　　　　　　　　   　　  ,                  ,"
        mXml画面定義.Xmlカラー = "Dummy,カラー*:             　,0000,017,0270,0286,0000,0000,0999,00001,0000,カラー　　           ,000000000,0000000000000,0000000000999,0000000003,00000001,カラーを設定してください。　　　　　　　　　　　　       ,                  ,"
        mXml画面定義.Xmlサイズ = "Dummy,サイズ*: 　 　         ,0000,018,0270,0486,0000,0000,1306,00001,0000,サイズ               ,000000001,0000000000000,0000000000099,0000000003,00000001,サイズ番号を設定してください。　　　　　　　　　　　　   ,                  ,"
        mXml画面定義.Xml季節 = "Dummy,シーズン*: 　    　      ,0001,019,0220,0200,0003,0001,1303,00001,0000,シーズン             ,000000001,0000000000000,0000000009999,0000000004,00000001,シーズン番号を設定してください。　　　　　　　　　　　　 ,                  ,"
        mXml画面定義.Xml年月日 = "Dummy,店頭投入日*:           ,0001,020,0220,0485,0008,0001,0900,00000,0002,年月日               ,000000001,0000000000000,0000099999999,0000000010,00000000,最初仕入日を設定してください。                           ,                  ,"
        mXml画面定義.Xml年月日２ = "Dummy,投入期間２*:         ,0000,021,0270,0332,0000,0000,0900,00000,0002,年月日               ,000000001,0000000000000,0000099999999,0000000008,00000000,投入期間２を設定してください。                           ,                  ,"
        mXml画面定義.Xml年月日３ = "Dummy,投入期間３*:         ,0000,022,0270,0384,0000,0000,0900,00000,0002,年月日               ,000000001,0000000000000,0000099999999,0000000008,00000000,投入期間３を設定してください。                           ,                  ,"
        mXml画面定義.Xml年月日４ = "Dummy,投入期間４*:         ,0000,023,0270,0436,0000,0000,0900,00000,0002,年月日               ,000000001,0000000000000,0000099999999,0000000008,00000000,投入期間４を設定してください。                           ,                  ,"

        ' Check box and radio lines share one layout: use label, group flag, group caption, X, Y,
        ' width, height, then six options of flag, X, Y and caption, ending at field 30.
        mXml画面定義.Xmlチェック1 = "使用禁止,0,NotUse  ,000,000,000,000,0,000,000,NotUse           ,0,000,000,NotUse       ,0,000,000,NotUse    ,0,000,000,NotUse      ,0,000,000,NotUse    ,0,000,000,NotUse  ,,,"
        mXml画面定義.Xmlチェック2 = "使用禁止,0,NotUse  ,000,000,000,000,0,000,000,NotUse           ,0,000,000,NotUse       ,0,000,000,NotUse    ,0,000,000,NotUse      ,0,000,000,NotUse    ,0,000,000,NoyUse  ,,,"

        ' Group 1 picks the ranking (best, worst, or worst including buyers with no sales), group
        ' 2 the period (daily, weekly, monthly) and group 3 the sort measure (sales amount or
        ' quantity); unused options carry flag 0.
        mXml画面定義.Xmlラジオ1 = "　Use     ,1,表示順１,220,250,590,055,1,130,020,ベスト           ,1,280,020,ワースト     ,1,430,020,ﾜｰｽﾄ(0含)   ,0,000,000,NotUse      ,0,000,000,NotUse    ,0,000,000,NotUse  ,,,"
        mXml画面定義.Xmlラジオ2 = "　Use     ,1,売上期間,220,400,590,055,1,130,020,日次             ,1,280,020,週           ,1,430,020,月次      ,0,000,000,NotUse      ,0,000,000,NotUse    ,0,000,000,NotUse  ,,,"
        mXml画面定義.Xmlラジオ3 = "　Use     ,1,表示順２,220,310,590,055,1,130,020,売上額           ,1,280,020,売上数       ,0,000,000,NotUse    ,0,000,000,NotUse      ,0,000,000,NotUse    ,0,000,000,NotUse  ,,,"

        ' Header line A names up to 30 report columns in order; lines B to D are blank, but each
        ' still needs at least 31 comma-separated fields, because sub帳票ヘッダー項目定義変換処理 reads indexes
        ' 1 to 30.
        mXml画面定義.Xml帳票ヘッダーA = "Dummy,ﾊﾞｲﾔｰ,名称,売数,実売高,粗利率,粗利高,消化率,オフ率,ロス高,在庫数,在庫高,在庫回転,下代率,仕入数,仕入高(上代),,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーB = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xmlプリンター = ""
        ' The False argument means an existing file is overwritten, not appended to.
        Dim sw As New System.IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        serializer.Serialize(sw, mXml画面定義)
        sw.Close()

    End Sub

#End Region

#Region " subXml_to_項目Data "
    ''' <summary>
    ''' Splits each definition line on commas and passes the pieces to the matching converter. The
    ''' slot numbers used here (0 title, 1 shop, 6 department, 11 buyer, 16 part number, 19 season,
    ''' 20 in-store date) are the indexes that the filter code and the dialog read, so an item must
    ''' keep its slot.
    ''' </summary>
    Private Sub subXml_to_項目Data()

        'タイトル
        gudt項目Data(0).mintHome = 14
        Dim strData() As String
        '名称
        strData = Split(mXml画面定義.Xmlタイトル, ",")
        Call sub各項目定義変換処理(strData, 0)

        '店舗コード
        strData = Split(mXml画面定義.Xml店舗, ",")
        Call sub各項目定義変換処理(strData, 1)
        '年月
        strData = Split(mXml画面定義.Xml年月, ",")
        Call sub各項目定義変換処理(strData, 2)

        '日付
        strData = Split(mXml画面定義.Xml日付, ",")
        Call sub各項目定義変換処理(strData, 3)
        '大分類
        strData = Split(mXml画面定義.Xml大分類, ",")
        Call sub各項目定義変換処理(strData, 4)
        '分類
        strData = Split(mXml画面定義.Xml分類, ",")
        Call sub各項目定義変換処理(strData, 5)
        'アイテム
        strData = Split(mXml画面定義.Xml部門, ",")
        Call sub各項目定義変換処理(strData, 6)
        '仕入先
        strData = Split(mXml画面定義.Xml仕入先, ",")
        Call sub各項目定義変換処理(strData, 7)
        'ブランド（メーカー）
        strData = Split(mXml画面定義.Xmlメーカー, ",")
        Call sub各項目定義変換処理(strData, 8)
        '商品名
        strData = Split(mXml画面定義.Xml商品, ",")
        Call sub各項目定義変換処理(strData, 9)
        '得意先名
        strData = Split(mXml画面定義.Xml得意先, ",")
        Call sub各項目定義変換処理(strData, 10)
        'バイヤー
        strData = Split(mXml画面定義.Xml担当者, ",")
        Call sub各項目定義変換処理(strData, 11)

        'クラス
        strData = Split(mXml画面定義.Xmlクラス, ",")
        Call sub各項目定義変換処理(strData, 12)

        '委託
        strData = Split(mXml画面定義.Xml委託, ",")
        Call sub各項目定義変換処理(strData, 13)

        'レポート
        strData = Split(mXml画面定義.Xmlレポート, ",")
        Call sub各項目定義変換処理(strData, 14)

        'レジ番号
        strData = Split(mXml画面定義.Xmlレジ, ",")
        Call sub各項目定義変換処理(strData, 15)

        '品番
        strData = Split(mXml画面定義.Xml品番, ",")
        Call sub各項目定義変換処理(strData, 16)

        'カラー
        strData = Split(mXml画面定義.Xmlカラー, ",")
        Call sub各項目定義変換処理(strData, 17)
        'サイズ
        strData = Split(mXml画面定義.Xmlサイズ, ",")
        Call sub各項目定義変換処理(strData, 18)
        'シーズン
        strData = Split(mXml画面定義.Xml季節, ",")
        Call sub各項目定義変換処理(strData, 19)
        '店頭投入日
        strData = Split(mXml画面定義.Xml年月日, ",")
        Call sub各項目定義変換処理(strData, 20)

        '投入期間２
        strData = Split(mXml画面定義.Xml年月日２, ",")
        Call sub各項目定義変換処理(strData, 21)
        '投入期間３
        strData = Split(mXml画面定義.Xml年月日３, ",")
        Call sub各項目定義変換処理(strData, 22)
        '投入期間４
        strData = Split(mXml画面定義.Xml年月日４, ",")
        Call sub各項目定義変換処理(strData, 23)

        'チェックボックス１
        strData = Split(mXml画面定義.Xmlチェック1, ",")
        Call subチェックボックス定義変換処理(strData, 1)

        'チェックボックス２
        strData = Split(mXml画面定義.Xmlチェック2, ",")
        Call subチェックボックス定義変換処理(strData, 2)

        'ラジオボックス１
        strData = Split(mXml画面定義.Xmlラジオ1, ",")
        Call subラジオボックス定義変換処理(strData, 1)
        'ラジオボックス２
        strData = Split(mXml画面定義.Xmlラジオ2, ",")
        Call subラジオボックス定義変換処理(strData, 2)
        'ラジオボックス３
        strData = Split(mXml画面定義.Xmlラジオ3, ",")
        Call subラジオボックス定義変換処理(strData, 3)

        '帳票ヘッダー定義
        strData = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, 1)
        strData = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, 2)
        strData = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, 3)
        strData = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
        Call sub帳票ヘッダー項目定義変換処理(strData, 4)

        ' The printer name is copied into the global used by the printing code.
        gstrPrinterNm = mXml画面定義.Xmlプリンター

        ' The command line is parsed last, after a definition, loaded or default, exists; with no
        ' arguments Split returns one empty field, which leaves command 1 empty.
        strData = Split(mstrCommand, ",")
        Call subＣｏｍｍａｎｄ項目定義変換処理(strData)

    End Sub

    ''' <summary>
    ''' Option Strict Off lets the text fields be assigned to numeric and Boolean members: "0010"
    ''' becomes 10, a flag of "1" becomes True and "0" False. A line with fewer than 31 fields
    ''' throws on the first missing index.
    ''' </summary>
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)


        With gudtチェックボックス項目Data(intI)
            .mintFlag = strData(1)
            .mstrGbxNm = strData(2)
            .mintLocationX = strData(3)
            .mintLocationY = strData(4)
            .mintSizeWidth = strData(5)
            .mintSizeHeight = strData(6)

            .mblnchkNm1Flag = strData(7)
            .mintchkNm1_X = strData(8)
            .mintchkNm1_Y = strData(9)
            .mstrchkNm1 = strData(10).Trim


            .mblnchkNm2Flag = strData(11)
            .mintchkNm2_X = strData(12)
            .mintchkNm2_Y = strData(13)
            .mstrchkNm2 = strData(14).Trim


            .mblnchkNm3Flag = strData(15)
            .mintchkNm3_X = strData(16)
            .mintchkNm3_Y = strData(17)
            .mstrchkNm3 = strData(18).Trim


            .mblnchkNm4Flag = strData(19)
            .mintchkNm4_X = strData(20)
            .mintchkNm4_Y = strData(21)
            .mstrchkNm4 = strData(22).Trim


            .mblnchkNm5Flag = strData(23)
            .mintchkNm5_X = strData(24)
            .mintchkNm5_Y = strData(25)
            .mstrchkNm5 = strData(26).Trim


            .mblnchkNm6Flag = strData(27)
            .mintchkNm6_X = strData(28)
            .mintchkNm6_Y = strData(29)
            .mstrchkNm6 = strData(30).Trim


        End With

    End Sub
    ''' <summary>
    ''' Same field layout and conversions as the check box converter, writing into
    ''' gudtラジオボックス項目Data; option captions are trimmed because the definition pads them with spaces.
    ''' </summary>
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)


        With gudtラジオボックス項目Data(intI)
            .mintFlag = strData(1)
            .mstrGbxNm = strData(2)
            .mintLocationX = strData(3)
            .mintLocationY = strData(4)
            .mintSizeWidth = strData(5)
            .mintSizeHeight = strData(6)

            .mblnchkNm1Flag = strData(7)
            .mintchkNm1_X = strData(8)
            .mintchkNm1_Y = strData(9)
            .mstrchkNm1 = strData(10).Trim


            .mblnchkNm2Flag = strData(11)
            .mintchkNm2_X = strData(12)
            .mintchkNm2_Y = strData(13)
            .mstrchkNm2 = strData(14).Trim


            .mblnchkNm3Flag = strData(15)
            .mintchkNm3_X = strData(16)
            .mintchkNm3_Y = strData(17)
            .mstrchkNm3 = strData(18).Trim


            .mblnchkNm4Flag = strData(19)
            .mintchkNm4_X = strData(20)
            .mintchkNm4_Y = strData(21)
            .mstrchkNm4 = strData(22).Trim


            .mblnchkNm5Flag = strData(23)
            .mintchkNm5_X = strData(24)
            .mintchkNm5_Y = strData(25)
            .mstrchkNm5 = strData(26).Trim


            .mblnchkNm6Flag = strData(27)
            .mintchkNm6_X = strData(28)
            .mintchkNm6_Y = strData(29)
            .mstrchkNm6 = strData(30).Trim

        End With

    End Sub

    ''' <summary>
    ''' Maps fields 1 to 18 of an item line onto gudt項目Data(intI), converting text to numbers
    ''' implicitly, so "0220" becomes 220 and "0010" becomes 10.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudt項目Data(intI)
            .mstrName = strData(1)
            .mintFlag = strData(2)
            .mintKey = strData(3)
            .mintPosX = strData(4)
            .mintPosY = strData(5)
            .mintIndex = strData(6)
            .mintTabStop = strData(7)
            .mintHome = strData(8)
            .mintOrder = strData(9)
            .mintNoteFlag = strData(10)
            .mstrNoteContents = strData(11)
            ' ToTxtFlag is kept only for typed-range items (flag 1); any other flag forces 0,
            ' which the filter code treats as a single value taken from the From box.
            If .mintFlag = 1 Then
                .mintToTxtFlag = strData(12)
            Else
                .mintToTxtFlag = 0
            End If

            ' Slot 16 has non-numeric limits such as a run of letters that a numeric field could
            ' not hold, so its limits are kept as text, with the To value trimmed.
            If intI = 16 Then
                .mstrInitFrom = strData(13)
                .mstrInitTo = strData(14).Trim
            Else
                .mlngInitFrom = strData(13)
                .mlngInitTo = strData(14)
            End If
            .mintNnsMaxByte = strData(15)
            .mintCopyFlag = strData(16)

            .mstrMemo1 = strData(17)
            .mstrMemo2 = strData(18)
        End With

    End Sub
    '自由帳票文字変換（２０１０－０３－１９）
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)

        ' Copies up to five comma-separated command-line fields into gudtCommandData(1) to (5);
        ' any further fields are ignored, and fields not supplied leave their entries unchanged.
        Dim intI As Integer

        '変数DataにSplitで分割したDataを代入
        For intI = 0 To strData.GetUpperBound(0)

            Select Case intI

                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)

                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)
                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)

                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)
                Case Else
            End Select

        Next

    End Sub

    ''' <summary>
    ''' Copies fields 1 to 30 untrimmed into the 30 column names of report header intI (1 to 4).
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudt帳票ヘッダー項目Data(intI)
            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)
        End With

    End Sub
#End Region

#Region " MF_Index_Get "
    ''' <summary>
    ''' Builds the three lookup tables once per run; each helper adds columns and a primary key, so
    ''' the tables must not already have these columns.
    ''' </summary>
    Private Sub subMF_Index_Get()
        subMF_Index_Get_Tenpo()
        subMF_Index_Get_Tanto()
        subMF_Index_Get_SName()

    End Sub

    ''' <summary>
    ''' Shop lookup keyed by an Int32 code; FncBUKA_DataTable_Get fills it for codes 0 to 99999 of
    ''' the current company.
    ''' </summary>
    Private Sub subMF_Index_Get_Tenpo()
        Dim prmKey(0) As DataColumn
        prmKey(0) = gdtbTenpo.Columns.Add("CD", GetType(System.Int32))
        gdtbTenpo.PrimaryKey = prmKey
        gdtbTenpo.Columns.Add("BUKACD", GetType(System.String))
        With gobjTenpo
            .mintKAISYA = gintIni会社
            .FncBUKA_DataTable_Get(gdtbTenpo, 0, 99999)
        End With

    End Sub

    ''' <summary>
    ''' Buyer lookup keyed by an Int64 code with a name column; FncTANTO_Nm_Get searches this key,
    ''' so it works only after this has run.
    ''' </summary>
    Private Sub subMF_Index_Get_Tanto()

        '担当者コードをキーとして連結
        Dim prmKey(0) As DataColumn
        prmKey(0) = gdtbTanto.Columns.Add("CD", GetType(System.Int64))
        gdtbTanto.PrimaryKey = prmKey
        gdtbTanto.Columns.Add("NM", GetType(System.String))
        With gobjTanto
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbTanto)
        End With

    End Sub
    ''' <summary>
    ''' Returns the buyer name by primary-key lookup in gdtbTanto, or an empty string when the code
    ''' is not listed, so a result row for an unknown buyer gets a blank name rather than an error.
    ''' </summary>
    Public Function FncTANTO_Nm_Get(ByVal lngCd As Long) As String

        Dim datrow As DataRow

        FncTANTO_Nm_Get = ""
        Dim strKEY(0) As Object
        strKEY(0) = lngCd

        datrow = gdtbTanto.Rows.Find(strKEY)
        If datrow Is Nothing Then
        Else
            Return datrow("NM")
        End If

    End Function

    ''' <summary>
    ''' Name lookup with a two-part key (MAIN Int32, SUB Int64); Rows.Find on this table needs both
    ''' parts, in that order.
    ''' </summary>
    Private Sub subMF_Index_Get_SName()

        '名称コードをキーとして連結
        Dim prmKey(1) As DataColumn
        prmKey(0) = gdtbsname.Columns.Add("MAIN", GetType(System.Int32))
        prmKey(1) = gdtbsname.Columns.Add("SUB", GetType(System.Int64))
        gdtbsname.PrimaryKey = prmKey
        gdtbsname.Columns.Add("NM", GetType(System.String))
        With gobjSname
            .mintKaisya = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbsname)
        End With

    End Sub

#End Region

#Region " ＴＡＮＡＫＡＮ_Data_Set "
    ''' <summary>
    ''' Used only for the worst-including-zero ranking. It sets up the aggregation dialog for a
    ''' product-level query (product index hint, grouping on fields 3 and 10, items 取得 68 and 明細
    ''' 13), runs it modally and, unless cancelled, hands the result table to gdtbWork. It returns
    ''' False only on cancel.
    ''' </summary>
    Private Function FncTANAKAN_Data_Set() As Boolean

        FncTANAKAN_Data_Set = True
        Dim strSY As String = ""
        With gFrm集計明細
            .subPara_new()
            '項目クリア 
            .gintDataTableNo = 1        '常に１で処理
            .gintBaraType = 0
            .gblnFrmDisp = True
            .gintTanaDate = 0

            .gParaヒント(0).strHinto = " /*+ INDEX(syohn syohn_idx_4) */ "

            Call sub集計明細_共通項目作成_1()

            .gPara基本(3).intGroup = 0  '店舗
            .gPara基本(10).intGroup = 1

            .gPara取得(68).blnGetFlag = True
            .gPara明細(13).blnGetFlag = True

            .ShowDialog()
            strSY = .mstrSQL_Where
            ' The count is read before the cancel check, so it is recorded even for a cancelled
            ' run.
            mintSyohn_Co = .gudtOutTable_1.Rows.Count
            If .gblnCancel = True Then
                FncTANAKAN_Data_Set = False
            Else
                If FncTANAKAN_Data_Set = True Then
                    'データ取得
                    gdtbWork = .gudtOutTable_1
                End If
            End If
        End With

    End Function

#End Region

#Region " Fnc売上_Get "
    ''' <summary>
    ''' Fetches sales for the selected period (gintS_Date to gintE_Date), grouped by buyer on field
    ''' 34, with sales totals requested through 取得 51. Every returned row is merged into gdtbMain as
    ''' type 1, the only type allowed to create buyer rows. Cancelling returns False and stops the
    ''' run.
    ''' </summary>
    Private Function Fnc売上_Get() As Boolean

        Fnc売上_Get = True

        With gFrm集計明細

            .subPara_new()
            '項目クリア 
            .gintDataTableNo = 1        '常に１で処理
            .gintBaraType = 0

            'サブフォームの集計明細を表示するかどうか
            .gblnFrmDisp = True
            .gintTanaDate = 0
            .gblnTanaJanFlag = False

            .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_4) */ "
            .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_4) */ "

            Call sub集計明細_共通項目作成_1()

            ' Field 1 is the date filter; its range was derived from the period radio in
            ' Fncデータ取得実行.
            .gPara基本(1).blnWhereFlag = True
            .gPara基本(1).lngFrom = gintS_Date
            .gPara基本(1).lngTo = gintE_Date
            .gPara基本(34).intGroup = 0

            .gPara取得(51).blnGetFlag = True

            .gPara明細(1).blnGetFlag = True
            .gPara明細(2).blnGetFlag = True
            .gPara明細(3).blnGetFlag = True
            .gPara明細(4).blnGetFlag = True
            .gPara明細(11).blnGetFlag = True


            .ShowDialog()


            If .gblnCancel = True Then

                Fnc売上_Get = False
            Else
                If .gudtOutTable_1.Rows.Count <> 0 Then
                    Call subdtbData_To_dtbMain_Syori(1)

                End If

            End If
        End With

    End Function

#End Region

#Region " Fnc仕入取得 "
    ''' <summary>
    ''' Fetches purchases grouped by buyer and merges them as type 2 into the S_ columns; the date
    ''' range starts at 0, so the totals are cumulative up to the period end instead of limited to
    ''' the period.
    ''' </summary>
    Private Function Fnc仕入取得() As Boolean

        Fnc仕入取得 = True

        With gFrm集計明細
            .subPara_new()
            '項目クリア 
            .gintDataTableNo = 1        '常に１で処理
            .gintBaraType = 0

            'サブフォームの集計明細を表示するかどうか
            .gblnFrmDisp = True
            .gintTanaDate = 0
            .gblnTanaJanFlag = False

            .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_4) */ "

            '共通項目作成() 
            Call sub集計明細_共通項目作成_1()

            '-------------------------------------

            .gPara基本(1).blnWhereFlag = True
            ' From 0 takes every purchase up to gintE_Date, so even a daily sales period is
            ' compared with all earlier purchases.
            .gPara基本(1).lngFrom = 0
            .gPara基本(1).lngTo = gintE_Date
            .gPara基本(34).intGroup = 0


            .gPara取得(53).blnGetFlag = True

            .gPara明細(1).blnGetFlag = True
            .gPara明細(2).blnGetFlag = True
            .gPara明細(3).blnGetFlag = True

            .ShowDialog()

            If .gblnCancel = True Then

                Fnc仕入取得 = False
            Else
                If .gudtOutTable_1.Rows.Count <> 0 Then
                    Call subdtbData_To_dtbMain_Syori(2)

                End If


            End If
        End With

    End Function

#End Region

#Region " Fnc在庫_Get "
    ''' <summary>
    ''' Fetches stock figures per buyer relative to the period end and merges them as type 3 into
    ''' the Z_ columns.
    ''' </summary>
    Private Function Fnc在庫_Get() As Boolean

        Fnc在庫_Get = True

        With gFrm集計明細

            .subPara_new()
            '項目クリア 
            .gintDataTableNo = 1        '常に１で処理
            .gintBaraType = 0

            'サブフォームの集計明細を表示するかどうか
            .gblnFrmDisp = True
            .gintTanaDate = 0
            .gblnTanaJanFlag = False

            .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_4) */ "
            .gParaヒント(8).strHinto = " /*+ INDEX(idotz idotz_idx_4) */ "
            .gParaヒント(10).strHinto = " /*+ INDEX(zaitz zaitz_idx_4) */ "
            .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_4) */ "

            '共通項目作成() 
            Call sub集計明細_共通項目作成_1()

            '-------------------------------------
            .gPara基本(1).blnWhereFlag = False
            .gPara基本(1).lngFrom = gintE_Date
            .gPara基本(1).lngTo = gintE_Date

            .gPara基本(34).intGroup = 0

            ' Each requested item carries a sign in intTotal41, and item 11 is the only one given
            ' -1; item 41 is requested as well, and the merge reads the TOT1_ columns of the
            ' result.
            .gPara取得(1).blnGetFlag = True
            .gPara取得(1).intTotal41 = 1
            .gPara取得(3).blnGetFlag = True
            .gPara取得(3).intTotal41 = 1
            .gPara取得(7).blnGetFlag = True
            .gPara取得(7).intTotal41 = 1
            .gPara取得(8).blnGetFlag = True
            .gPara取得(8).intTotal41 = 1
            .gPara取得(9).blnGetFlag = True
            .gPara取得(9).intTotal41 = 1
            .gPara取得(10).blnGetFlag = True
            .gPara取得(10).intTotal41 = 1
            .gPara取得(11).blnGetFlag = True
            .gPara取得(11).intTotal41 = -1
            .gPara取得(12).blnGetFlag = True
            .gPara取得(12).intTotal41 = 1
            .gPara取得(41).blnGetFlag = True

            .gPara明細(1).blnGetFlag = True
            .gPara明細(2).blnGetFlag = True
            .gPara明細(3).blnGetFlag = True


            .ShowDialog()
            If .gblnCancel = True Then

                Fnc在庫_Get = False
            Else
                If .gudtOutTable_1.Rows.Count <> 0 Then
                    Call subdtbData_To_dtbMain_Syori(3)

                End If

            End If
        End With

    End Function

#End Region

#Region "Frmプリント範囲 "


    ''' <summary>
    ''' Only copies the index into a local; no other action is taken.
    ''' </summary>
    Public Sub gFrmプリント範囲_TxtIn(ByVal e As Integer)
        Dim intFoControle As Integer
        intFoControle = e
    End Sub
    ''' <summary>
    ''' When the dialog reports that it is shown, the header title is redrawn and focus starts in
    ''' the shop From box.
    ''' </summary>
    Public Sub gFrmプリント範囲_ShownGo()
        With gFrmプリント範囲
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_Disp()
            .txt店舗From.Focus()
        End With
    End Sub
    ''' <summary>
    ''' Chooses the first field after a reset. With gintIni処理店舗 99999 (any shop), a typed shop range
    ''' (flag 1) gets focus; otherwise focus goes to the in-store date and the shop list opens. With
    ''' a fixed shop, focus goes to the date box.
    ''' </summary>
    Public Sub gFrmプリント範囲_Disp_New_Go()
        With gFrmプリント範囲
            If gintIni処理店舗 = 99999 Then
                If .gudt項目Data(1).mintFlag = 1 Then
                    .txt店舗From.Focus()
                Else
                    .txt年月日From.Focus()
                    Call .Sub店舗自由選択()
                End If
            Else
                .txt日付From.Focus()
            End If
        End With

    End Sub
    Public Sub gFrmプリント範囲_TxtChg(ByVal e As Integer)
        Dim intFoControle As Integer
        With gFrmプリント範囲
            intFoControle = e
        End With
    End Sub
    ''' <summary>
    ''' Returns early once the dialog reference has been released on close; otherwise mblnChk_Cancel
    ''' is reset after every lost-focus event.
    ''' </summary>
    Public Sub gFrmプリント範囲_Lost(ByVal e As Integer)

        Dim intFoControle As Integer

        If gFrmプリント範囲 Is Nothing Then Exit Sub

        With gFrmプリント範囲
            If .mblnChk_Cancel = False Then
                intFoControle = e
            End If

            .mblnChk_Cancel = False
        End With
    End Sub
    ''' <summary>
    ''' Radio change notifications take no action here; ranking and period are read from the radio
    ''' controls when F12 runs.
    ''' </summary>
    Public Sub gFrmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Dim intFoControle As Integer = e
        Select Case intFoControle
            Case 1
                '表示順１
            Case 2

            Case 3

            Case 4

            Case 5

        End Select
    End Sub
    Public Sub gFrmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Dim intFoControle As Integer = e
        Select Case intFoControle
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

        End Select
    End Sub
    Public Sub gFrmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Dim intFoControle As Integer = e
        Select Case intFoControle
            Case 1

            Case 2

            Case 3

            Case 4


            Case 5

        End Select
    End Sub
    ''' <summary>
    ''' Check box change notifications likewise take no action.
    ''' </summary>
    Public Sub gFrmプリント範囲_Chk1Chg(ByVal e As Integer)
        Dim intFoControle As Integer

        intFoControle = e
        Select Case intFoControle
            Case 1

            Case 2

            Case 3


            Case 4

            Case 5

        End Select
    End Sub
    Public Sub gFrmプリント範囲_Chk2Chg(ByVal e As Integer)
        Dim intFoControle As Integer


        intFoControle = e
        Select Case intFoControle
            Case 1

            Case 2

            Case 3

            Case 4


            Case 5

        End Select
    End Sub
    ''' <summary>
    ''' Opens a free-selection list the first time its item gains focus: 102 department, 104 maker,
    ''' 105 season. A repeat of the previous index returns at once, and each list opens at most once
    ''' per session through its flag.
    ''' </summary>
    Public Sub gFrmプリント範囲_Got(ByVal e As Integer)

        '自由帳票用（２０１０－０３－１９）
        If mintBakGot_e = e Then Exit Sub


        mintBakGot_e = e
        With gFrmプリント範囲

            Select Case e
                Case 102
                    If mblnBumonFree_Get = False Then
                        .Sub部門自由選択()
                        mblnBumonFree_Get = True
                    End If
                Case 104
                    If mblnMakerFree_Get = False Then
                        .Subメーカー自由選択()
                        mblnMakerFree_Get = True
                    End If
                Case 105
                    If mblnkisetFree_Get = False Then
                        .Sub季節自由選択()
                        mblnkisetFree_Get = True
                    End If
            End Select
        End With

    End Sub
    ''' <summary>
    ''' Shows the result form only when gdtbMain has rows, then clears the progress bar in either
    ''' case.
    ''' </summary>
    Private Sub sub表示実行()

        If gdtbMain.Rows.Count > 0 Then
            gFrmﾊﾞｲﾔｰ別SKU分析.ShowDialog()
        End If

        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(0) = 0
            .CntFP.cntsubFP_Disp(6)

        End With
    End Sub
    ''' <summary>
    ''' Feeds every row of the last aggregation result to subRowData_Syori; types other than 1 to 3
    ''' are ignored.
    ''' </summary>
    Private Sub subdtbData_To_dtbMain_Syori(ByVal intType As Integer)

        Dim intI As Integer, intCo As Integer

        With gFrm集計明細
            Select Case intType
                Case 1, 2, 3

                    intCo = .gudtOutTable_1.Rows.Count
                    For intI = 0 To intCo - 1
                        subRowData_Syori(intType, .gudtOutTable_1.Rows(intI))
                    Next

            End Select
        End With
    End Sub
    ''' <summary>
    ''' Merges one aggregation row by its GBUYER code. A buyer already in gdtbMain is updated; a
    ''' missing buyer is added only for sales (type 1), so purchases and stock count only for buyers
    ''' that had sales or were seeded by the product query. Each merged row is also added to the
    ''' grand-total row in gdtbTotal.
    ''' </summary>
    Private Sub subRowData_Syori(ByVal intType As Integer, ByVal dROW As DataRow)

        Dim strKEY(0) As Object
        Dim strKEY1(0) As Object
        Dim RowFind As DataRow
        Dim RowFind_1 As DataRow

        ' gItemData.lngTANTO is shared state that subMain_Insert reads, so it must be set before
        ' that call.
        gItemData.lngTANTO = dROW("GBUYER")

        strKEY(0) = gItemData.lngTANTO

        RowFind = gdtbMain.Rows.Find(strKEY)

        If RowFind Is Nothing Then
            If intType = 1 Then
                Call subMain_Insert(intType, dROW)

                ' This is the same key that subMain_Total_Insert gives the total row, so the first
                ' contribution creates that row and later ones add to it. Example: buyer 5 with
                ' sales quantities 3 and 4 in two rows ends with U_KOSU 7, and the total row gains
                ' 7 as well.
                strKEY1(0) = 9999999999999
                RowFind_1 = gdtbTotal.Rows.Find(strKEY1)

                If RowFind_1 Is Nothing Then
                    Call subMain_Total_Insert(intType, dROW)
                Else
                    Call subMain_UpDate(intType, RowFind_1, dROW)
                End If
            End If



        Else

            Call subMain_UpDate(intType, RowFind, dROW)
            strKEY1(0) = 9999999999999
            RowFind_1 = gdtbTotal.Rows.Find(strKEY1)

            If RowFind_1 Is Nothing Then
                Call subMain_Total_Insert(intType, dROW)
            Else
                Call subMain_UpDate(intType, RowFind_1, dROW)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Creates a buyer row from column defaults (all amounts 0), names it from gdtbTanto, applies
    ''' the first contribution while the row is still detached, then adds it to the table.
    ''' </summary>
    Private Sub subMain_Insert(ByVal intType As Integer, ByVal dROW As DataRow)

        Dim RowNew As DataRow
        RowNew = gdtbMain.NewRow()
        RowNew("TANTO") = gItemData.lngTANTO
        RowNew("TNM") = FncTANTO_Nm_Get(gItemData.lngTANTO)

        Call subMain_UpDate(intType, RowNew, dROW)

        gdtbMain.Rows.Add(RowNew)
    End Sub
    ''' <summary>
    ''' The total row uses code 9999999999999 and the caption 合計; it lives in gdtbTotal, so sorting
    ''' gdtbMain never moves it.
    ''' </summary>
    Private Sub subMain_Total_Insert(ByVal intType As Integer, ByVal dROW As DataRow)

        Dim RowNew As DataRow
        RowNew = gdtbTotal.NewRow()
        RowNew("TANTO") = 9999999999999
        RowNew("TNM") = "合計"

        Call subMain_UpDate(intType, RowNew, dROW)

        gdtbTotal.Rows.Add(RowNew)
    End Sub
    ''' <summary>
    ''' Adds the incoming figures to the running sums for the given type: sales to U_, purchases to
    ''' S_, stock to Z_; other types change nothing. CDec throws on DBNull, so these aggregation
    ''' columns must hold values.
    ''' </summary>
    Private Sub subMain_UpDate(ByVal intType As Integer, ByVal RowFind As DataRow, ByVal dROW As DataRow)

        Select Case intType
            Case 1
                RowFind("U_KOSU") = CDec(RowFind("U_KOSU")) + CDec(dROW("URIALL_KOSU"))
                RowFind("U_DKEI") = CDec(RowFind("U_DKEI")) + CDec(dROW("URIALL_DKEI"))
                RowFind("U_UKEI") = CDec(RowFind("U_UKEI")) + CDec(dROW("URIALL_UKEI"))
                RowFind("U_URKEI") = CDec(RowFind("U_URKEI")) + CDec(dROW("URIALL_URKEI"))
                RowFind("U_NEBIK") = CDec(RowFind("U_NEBIK")) + CDec(dROW("URIALL_UNEBIK"))


            Case 2
                RowFind("S_KOSU") = CDec(RowFind("S_KOSU")) + CDec(dROW("SIRALL_KOSU"))
                RowFind("S_DKEI") = CDec(RowFind("S_DKEI")) + CDec(dROW("SIRALL_DKEI"))
                RowFind("S_UKEI") = CDec(RowFind("S_UKEI")) + CDec(dROW("SIRALL_UKEI"))


            Case 3
                RowFind("Z_KOSU") = CDec(RowFind("Z_KOSU")) + CDec(dROW("TOT1_KOSU"))
                RowFind("Z_DKEI") = CDec(RowFind("Z_DKEI")) + CDec(dROW("TOT1_DKEI"))
                RowFind("Z_UKEI") = CDec(RowFind("Z_UKEI")) + CDec(dROW("TOT1_UKEI"))


        End Select
    End Sub
#End Region

#Region " dataTable_Set "
    ''' <summary>
    ''' Defines the result schema once at load: an Int64 primary key TANTO, a name, and Decimal sums
    ''' and rates defaulting to 0 (GROUP to 1), so a new row can be added to without any setup.
    ''' </summary>
    Private Sub SubMainDataTable_Set()
        gdtbMain.Clear()

        Dim prmKey(0) As DataColumn
        prmKey(0) = gdtbMain.Columns.Add("TANTO", GetType(System.Int64))
        gdtbMain.Columns("TANTO").DefaultValue = 0
        gdtbMain.PrimaryKey = prmKey
        gdtbMain.Columns.Add("TNM", GetType(System.String))
        gdtbMain.Columns("TNM").DefaultValue = ""
        gdtbMain.Columns.Add("GROUP", GetType(System.Decimal))
        gdtbMain.Columns("GROUP").DefaultValue = 1
        gdtbMain.Columns.Add("U_KOSU", GetType(System.Decimal))
        gdtbMain.Columns("U_KOSU").DefaultValue = 0
        gdtbMain.Columns.Add("U_URKEI", GetType(System.Decimal))
        gdtbMain.Columns("U_URKEI").DefaultValue = 0
        gdtbMain.Columns.Add("U_UKEI", GetType(System.Decimal))
        gdtbMain.Columns("U_UKEI").DefaultValue = 0
        gdtbMain.Columns.Add("U_DKEI", GetType(System.Decimal))
        gdtbMain.Columns("U_DKEI").DefaultValue = 0
        gdtbMain.Columns.Add("U_NEBIK", GetType(System.Decimal))
        gdtbMain.Columns("U_NEBIK").DefaultValue = 0
        gdtbMain.Columns.Add("U_SORIR", GetType(System.Decimal))
        gdtbMain.Columns("U_SORIR").DefaultValue = 0
        gdtbMain.Columns.Add("U_SORI", GetType(System.Decimal))
        gdtbMain.Columns("U_SORI").DefaultValue = 0
        gdtbMain.Columns.Add("SYOUKA", GetType(System.Decimal))
        gdtbMain.Columns("SYOUKA").DefaultValue = 0
        'ｵﾌ率
        gdtbMain.Columns.Add("U_OFFR", GetType(System.Decimal))
        gdtbMain.Columns("U_OFFR").DefaultValue = 0
        gdtbMain.Columns.Add("U_OFF", GetType(System.Decimal))
        gdtbMain.Columns("U_OFF").DefaultValue = 0
        gdtbMain.Columns.Add("Z_KOSU", GetType(System.Decimal))
        gdtbMain.Columns("Z_KOSU").DefaultValue = 0
        gdtbMain.Columns.Add("Z_DKEI", GetType(System.Decimal))
        gdtbMain.Columns("Z_DKEI").DefaultValue = 0
        gdtbMain.Columns.Add("Z_UKEI", GetType(System.Decimal))
        gdtbMain.Columns("Z_UKEI").DefaultValue = 0
        gdtbMain.Columns.Add("S_KOSU", GetType(System.Decimal))
        gdtbMain.Columns("S_KOSU").DefaultValue = 0
        gdtbMain.Columns.Add("S_DKEI", GetType(System.Decimal))
        gdtbMain.Columns("S_DKEI").DefaultValue = 0
        gdtbMain.Columns.Add("S_UKEI", GetType(System.Decimal))
        gdtbMain.Columns("S_UKEI").DefaultValue = 0
        gdtbMain.Columns.Add("KAITEN", GetType(System.Decimal))
        gdtbMain.Columns("KAITEN").DefaultValue = 0
        gdtbMain.Columns.Add("GEDAIR", GetType(System.Decimal))
        gdtbMain.Columns("GEDAIR").DefaultValue = 0


        ' Clone copies the schema, including the primary key and defaults, but no rows, so the
        ' total table matches gdtbMain column for column.
        gdtbTotal = gdtbMain.Clone
        gdtbTotal.Clear()

    End Sub
#End Region

#Region " Fncデータ取得実行 "
    ''' <summary>
    ''' Runs a whole analysis. It reads the three radio groups and the rank box, derives the period
    ''' from the base date, clears the tables, then performs seven steps on a progress bar of 7:
    ''' product seeding (worst-including-zero only), sales, purchases, stock, sort, rates, finish.
    ''' Each step runs only while the result is still True, so a cancel or failure skips the rest.
    ''' </summary>
    Private Function Fncデータ取得実行() As Boolean

        Dim strWhere As String = ""
        Fncデータ取得実行 = True

        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(0) = 7
            .CntFP.mcntFPintPbar(1) = 0
            .CntFP.cntsubFP_Disp(6)

            .CntFP.mcntFPstrMsg = "データーの抽出中です。"
            .CntFP.cntsubFP_Disp(5)

            .CntFP.Refresh()

#Region "順位選択処理（２）"


            ' 0 means none of the options is checked; with a 0 rank type the sort order stays
            ' empty.
            gintRbn1_Type = 0
            If .rbn1_1.Checked = True Then  'OK


                gintRbn1_Type = 1
            ElseIf .rbn1_2.Checked = True Then  'OK
                gintRbn1_Type = 2
            ElseIf .rbn1_3.Checked = True Then  'OK
                gintRbn1_Type = 3
            End If
#End Region

#Region "オプション１測定タイプ選択処理（集計データ)"
            '測定タイプ選択による項目表示処理
            gintRbn2_Type = 0
            If .rbn2_1.Checked = True Then  'OK
                gintRbn2_Type = 1
            ElseIf .rbn2_2.Checked = True Then  'OK
                gintRbn2_Type = 2
            ElseIf .rbn2_3.Checked = True Then  'OK
                gintRbn2_Type = 3
            End If
#End Region
#Region "オプション２表示タイプ選択処理 "

            '測定タイプ選択による項目表示処理
            gintRbn3_Type = 0

            If .rbn3_1.Checked = True Then  'OK
                gintRbn3_Type = 1
            ElseIf .rbn3_2.Checked = True Then  'OK
                gintRbn3_Type = 2

            End If
#End Region

            gintLANK = CInt(.txtレポートFrom.Text)
            '集計方法切替用（２０１０－０４－０８）
            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日

            ' Slashes are removed so the date text converts to an integer; start and end are both
            ' the base date, from which the manager derives the surrounding week and month.
            gobj日付管理.mintStartDate = Replace(.txt日付From.Text, "/", "")
            gobj日付管理.mintEndDate = Replace(.txt日付From.Text, "/", "")
            gobj日付管理.Fnc日付範囲取得()
            gobj日付管理.Fnc年月範囲取得()

            gintMainDate = Replace(.txt日付From.Text, "/", "")
            ' Daily uses the base date alone; weekly and monthly take the range the date manager
            ' computed from the base date, week start day, fiscal start and closing day.
            Select Case gintRbn2_Type  '集計方法切替用（２０１０－０４－０８）
                Case 1
                    gintS_Date = Replace(.txt日付From.Text, "/", "")
                    gintE_Date = Replace(.txt日付From.Text, "/", "")
                Case 2
                    gintS_Date = gobj日付管理.mintStart週日付
                    gintE_Date = gobj日付管理.mintEnd週日付
                Case 3
                    gintS_Date = gobj日付管理.mintStart月日付
                    gintE_Date = gobj日付管理.mintEnd月日付
            End Select

            ' All three tables are emptied before fetching so results never mix with a previous
            ' run; gdtbWork may still be the previous product result table, and it is emptied in
            ' place.
            gdtbWork.Clear()
            gdtbMain.Clear()
            gdtbTotal.Clear()

            If Fncデータ取得実行 = True Then
                ' Seeding runs before the sales merge so buyers without sales already have rows;
                ' otherwise they could not appear in the worst-including-zero list.
                If .rbn1_3.Checked = True Then
                    .CntFP.mcntFPintPbar(1) = 1
                    .CntFP.cntsubFP_Disp(6)
                    If FncTANAKAN_Data_Set() = True Then 'OK!
                        If FncgdtbWork_To_gdtbMain() = False Then 'OK!
                            Fncデータ取得実行 = False 'OK!
                        End If
                    Else
                        Fncデータ取得実行 = False
                    End If
                End If
            End If

            If Fncデータ取得実行 = True Then
                .CntFP.mcntFPintPbar(1) = 2
                .CntFP.cntsubFP_Disp(6)
                If Fnc売上_Get() = False Then 'OK
                    Fncデータ取得実行 = False

                End If

            End If

            If Fncデータ取得実行 = True Then
                .CntFP.mcntFPintPbar(1) = 3
                .CntFP.cntsubFP_Disp(6)
                If Fnc仕入取得() = False Then   'OK
                    Fncデータ取得実行 = False

                End If

            End If

            If Fncデータ取得実行 = True Then
                .CntFP.mcntFPintPbar(1) = 4
                .CntFP.cntsubFP_Disp(6)
                If Fnc在庫_Get() = False Then 'OK
                    Fncデータ取得実行 = False
                End If

            End If

            If Fncデータ取得実行 = True Then
                .CntFP.mcntFPintPbar(1) = 5
                .CntFP.cntsubFP_Disp(6)
                'データ処理
                If FncdtbMAIN_Syori() = False Then
                    Fncデータ取得実行 = False
                End If
            End If

            If Fncデータ取得実行 = True Then
                .CntFP.mcntFPintPbar(1) = 6
                .CntFP.cntsubFP_Disp(6)
                Call subgdtbMain_Data_Set()
            End If


            If Fncデータ取得実行 = True Then
                .CntFP.mcntFPintPbar(1) = 7
                .CntFP.cntsubFP_Disp(6)
                .CntFP.mcntFPstrMsg = ""
                .CntFP.cntsubFP_Disp(5)
                .CntFP.Refresh()
                mdecRec_Cnt = gdtbMain.Rows.Count
                ' No buyer rows gives message 15, puts focus on the shop box or, if that is
                ' disabled, the date box, and resets the progress bar; the run then returns False
                ' so nothing is displayed.
                If mdecRec_Cnt = 0 Then
                    With gobjCommDB
                        If .FncGET_MSG(15, 15) Then
                            MsgBox(.mstrMsg_1)
                            If gFrmプリント範囲.txt店舗From.Enabled = True Then
                                gFrmプリント範囲.txt店舗From.Focus()  'OK
                            Else
                                'スルー店舗入力
                                gFrmプリント範囲.txt日付From.Focus()  'OK
                            End If
                            gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 0
                            gFrmプリント範囲.CntFP.cntsubFP_Disp(6)
                        End If
                    End With
                    Fncデータ取得実行 = False
                End If
            End If

        End With

    End Function

#End Region

#Region " FncgdtbWork_To_gdtbMain "
    ''' <summary>
    ''' Adds an empty buyer row for each distinct buyer code in gdtbWork, read from its
    ''' TENPOJAN_KOSU_S column; existing rows are left untouched, so repeated codes create one row.
    ''' The result is always True.
    ''' </summary>
    Private Function FncgdtbWork_To_gdtbMain() As Boolean

        FncgdtbWork_To_gdtbMain = True

        Dim intI As Integer
        Dim strKEY(0) As Object
        Dim RowMoto As DataRow
        Dim rowWork As DataRow
        Dim lngTANTO As Long

        For intI = 0 To gdtbWork.Rows.Count - 1

            rowWork = gdtbWork.Rows(intI)
            lngTANTO = rowWork("TENPOJAN_KOSU_S")
            strKEY(0) = lngTANTO
            RowMoto = gdtbMain.Rows.Find(strKEY)


            If RowMoto Is Nothing Then
                RowMoto = gdtbMain.NewRow()
                RowMoto("TANTO") = lngTANTO
                RowMoto("TNM") = FncTANTO_Nm_Get(lngTANTO)

                gdtbMain.Rows.Add(RowMoto)
            End If

        Next

    End Function
#End Region

#Region " FncdtbMAIN_Syori "
    ''' <summary>
    ''' Rebuilds gdtbMain in ranking order. Best sorts sales amount or quantity descending, with the
    ''' other as tie-breaker; worst sorts ascending; worst including zero sorts ascending with stock
    ''' quantity descending as third key. Example, best by amount: amounts 900, 500, 900 with
    ''' quantities 2, 8, 5 sort as 900/5, 900/2, 500/8.
    ''' </summary>
    Private Function FncdtbMAIN_Syori() As Boolean

        FncdtbMAIN_Syori = True
        Dim intCntMax As Integer
        Dim intCnt As Integer
        Dim gdtbWork1 As DataTable
        Dim strORDER As String
        strORDER = ""
        intCntMax = gdtbMain.Rows.Count - 1
        intCnt = 0

        '順位選択処理（２）
        Select Case gintRbn1_Type
            Case 1

                Select Case gintRbn3_Type
                    Case 1
                        '売り上げ高ベスト 
                        strORDER = " U_URKEI DESC , U_KOSU DESC "
                    Case 2
                        '売上数ベスト 
                        strORDER = " U_KOSU  DESC , U_URKEI DESC  "

                End Select
            Case 2
                Select Case gintRbn3_Type
                    Case 1
                        '売上額ﾜｽﾄ
                        strORDER = " U_URKEI , U_KOSU "

                    Case 2
                        '売上数ﾜｽﾄ 
                        strORDER = " U_KOSU ,U_URKEI "

                End Select
            Case 3
                Select Case gintRbn3_Type
                    Case 1
                        '売り上げ高0含む 
                        strORDER = " U_URKEI , U_KOSU , Z_KOSU DESC "
                    Case 2
                        '売上数0含む 
                        strORDER = " U_KOSU ,U_URKEI , Z_KOSU DESC "
                End Select

        End Select

        Dim dv As DataView
        ' The sorted view is copied row by row into a clone, and gdtbMain is then replaced by that
        ' clone, which keeps the primary key; any other reference to the old table sees it emptied
        ' by Clear.
        dv = gdtbMain.DefaultView
        gdtbWork1 = gdtbMain.Clone

        '並び替え


        dv.Sort = strORDER

        For Each drv As DataRowView In dv
            gdtbWork1.ImportRow(drv.Row)
        Next
        gdtbMain.Clear()
        gdtbMain = gdtbWork1

        Return FncdtbMAIN_Syori

    End Function

#End Region
    ''' <summary>
    ''' Computes the rate columns for every buyer row and for the total row; it runs after sorting,
    ''' which uses only the raw sums.
    ''' </summary>
    Private Sub subgdtbMain_Data_Set()

        Dim intI As Integer
        Dim RowNew As DataRow

        For intI = 0 To gdtbMain.Rows.Count - 1
            RowNew = gdtbMain.Rows(intI)
            Call subgdtbMain_Data_Set_Sub(RowNew)
        Next

        For intI = 0 To gdtbTotal.Rows.Count - 1
            RowNew = gdtbTotal.Rows(intI)
            Call subgdtbMain_Data_Set_Sub(RowNew)
        Next

    End Sub
    ''' <summary>
    ''' Derives margin, sell-through, discount, turnover and cost rate from the summed columns; each
    ''' rate is written only when its inputs are positive, otherwise the column keeps its default 0.
    ''' Example: U_URKEI 10000 and U_DKEI 6000 give U_SORI 4000 and U_SORIR 40.
    ''' </summary>
    Private Sub subgdtbMain_Data_Set_Sub(ByRef Row As DataRow)

        Row("U_SORI") = CDec(Row("U_URKEI")) - CDec(Row("U_DKEI"))
        ' Margin rate needs positive sales and positive margin, so a loss leaves U_SORIR at 0
        ' rather than negative.
        If CDec(Row("U_URKEI")) <= 0 Or CDec(Row("U_SORI")) <= 0 Then
        Else
            Row("U_SORIR") = CDec(Row("U_SORI")) / CDec(Row("U_URKEI")) * 100
        End If
        '消化率
        If CDec(Row("S_KOSU")) <= 0 Or CDec(Row("Z_KOSU")) < 0 Then
        Else
            ' Sell-through is the share of purchased quantity no longer in stock. E.g. 200 bought
            ' and 50 left give (200 - 50) / 200 * 100 = 75, and none left gives 100. When stock is
            ' negative the rate stays 0.
            Row("SYOUKA") = ((CDec(Row("S_KOSU")) - CDec(Row("Z_KOSU"))) / CDec(Row("S_KOSU"))) * 100
        End If
        'OFF額 
        Row("U_OFF") = CDec(Row("U_UKEI")) - CDec(Row("U_URKEI"))

        ' Discount is list value minus actual sales: U_UKEI 12000 and U_URKEI 9000 give U_OFF 3000
        ' and U_OFFR 25; no rate is written when either amount is not positive.
        If CDec(Row("U_UKEI")) <= 0 Or CDec(Row("U_OFF")) <= 0 Then

        Else
            Row("U_OFFR") = (CDec(Row("U_OFF")) / CDec(Row("U_UKEI"))) * 100

        End If
        '在庫回転

        If CDec(Row("U_KOSU")) <= 0 Or CDec(Row("Z_KOSU")) <= 0 Then

        Else
            ' Turnover scales stock over sales by period length: with Z_KOSU 60 and U_KOSU 20,
            ' daily gives 3, weekly 21, and monthly multiplies by the day part (characters 7 and 8
            ' of the eight digits) of the month-end date, giving 90 for a month ending on day 30.
            Select Case gintRbn2_Type
                Case 1
                    Row("KAITEN") = CDec(Row("Z_KOSU")) / CDec(Row("U_KOSU"))
                Case 2
                    Row("KAITEN") = (CDec(Row("Z_KOSU")) / CDec(Row("U_KOSU"))) * 7
                Case 3
                    Row("KAITEN") = _
                       (CDec(Row("Z_KOSU")) / CDec(Row("U_KOSU"))) * _
                       CDec(Mid(gobj日付管理.mintEnd月日付.ToString, 7, 2))
            End Select
        End If
        '下代率 
        If CDec(Row("S_UKEI")) <= 0 Or CDec(Row("S_DKEI")) <= 0 Then
        Else
            ' Cost rate of purchases: S_DKEI 6000 over S_UKEI 10000 gives 60.
            Row("GEDAIR") = CDec(Row("S_DKEI")) / CDec(Row("S_UKEI")) * 100
        End If

    End Sub

    ''' <summary>
    ''' Handles function keys from the dialog after resetting the progress bar to a maximum of 20
    ''' and clearing the message: 17 opens the settings form, 1 copies the dialog's buyer code back
    ''' and closes both forms, and 12 validates, fetches and displays. Other keys do nothing here.
    ''' </summary>
    Private Sub gFrmプリント範囲_Out(ByVal e As Integer)
        Dim intFoControle As Integer
        intFoControle = e
        Dim orApInfo As FrmSK5121A_設定


        With gFrmプリント範囲
            .CntFP.mcntFPintPbar(0) = 20
            .CntFP.mcntFPintPbar(1) = 0
            .CntFP.cntsubFP_Disp(6)
            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)

            Select Case intFoControle
                Case 17
                    orApInfo = New FrmSK5121A_設定
                    orApInfo.ShowDialog()
                    orApInfo = Nothing
                    .CntFP.cntsubFP_Disp(1)
                Case 1
                    ' Copied before closing so FormClosed writes back the buyer chosen in the
                    ' dialog.
                    glngIni担当者 = .glngIni担当者
                    .Close()
                    Me.Close()
                Case 12  '実行
                    If fnc実行条件チェック() = True Then


                        If Fncデータ取得実行() = True Then

                            Call sub表示実行()

                        End If
                    End If
            End Select

        End With
        intFoControle = 0
    End Sub
#Region " 実行条件チェック "
    ''' <summary>
    ''' Validation stops at the first failure: an input error flagged by the dialog shows message 17
    ''' in the footer, then shops, departments and the rank count are checked, in that order.
    ''' </summary>
    Private Function fnc実行条件チェック() As Boolean
        fnc実行条件チェック = True

        With gFrmプリント範囲
            If .mblnERR_On = True Then
                With gobjCommDB
                    If .FncGET_MSG(17, 17) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                .CntFP.cntsubFP_Disp(5)
                Return False
            End If
            If FncTENPO_選択_Check() = True Then
                If FncBUMON_選択_Check() = True Then
                    If Fnc順位_input_Check() = True Then
                    Else
                        fnc実行条件チェック = False
                    End If

                Else
                    fnc実行条件チェック = False
                End If
            Else
                fnc実行条件チェック = False
            End If
        End With


    End Function
#End Region
#Region " FncTENPO_選択_Check "
    ''' <summary>
    ''' Applies only when the shop item is not a typed range (flag other than 1). It counts the
    ''' ticked shops, and with none ticked it shows a message, reopens the shop list and returns
    ''' False.
    ''' </summary>
    Private Function FncTENPO_選択_Check() As Boolean

        FncTENPO_選択_Check = True

        Dim intI As Integer
        Dim intTenpo_Max As Integer
        Dim intCntTenpo As Integer
        Dim intGroup As Integer
        intTenpo_Max = gFrmプリント範囲.gFrm店舗選択.mintTenpo_Max
        If gudt項目Data(1).mintFlag <> 1 Then
            intCntTenpo = 0
            intGroup = 0
            For intI = 0 To intTenpo_Max - 1

                If gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(intI).blnTSEL = True Then
                    intCntTenpo = intCntTenpo + 1
                End If
            Next
            If intCntTenpo = 0 Then
                MsgBox("店舗が選択されていません。")
                gFrmプリント範囲.Sub店舗自由選択()
                FncTENPO_選択_Check = False
            Else

                For intI = 0 To UBound(gFrmプリント範囲.gFrm店舗選択.mudtGROUP_SET)
                    If gFrmプリント範囲.gFrm店舗選択.mudtGROUP_SET(intI).blnGSEL = True Then
                        intGroup = intGroup + 1
                    End If

                Next

            End If
        End If

    End Function

#End Region
#Region "FncBUMON_選択_Check "

    Private Function FncBUMON_選択_Check() As Boolean

        FncBUMON_選択_Check = True

        Dim intI As Integer
        Dim intBumon_Max As Integer
        Dim intCntBumon As Integer

        intBumon_Max = gFrmプリント範囲.gFrm部門選択.mintBumon_Max
        If gudt項目Data(6).mintFlag <> 1 Then
            intCntBumon = 0

            For intI = 0 To intBumon_Max - 1
                If gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(intI).blnBSEL = True Then
                    intCntBumon = intCntBumon + 1
                End If
            Next
        End If

    End Function

#End Region


    ''' <summary>
    ''' A rank count of 0 is refused with a message, and the box is selected and focused for
    ''' re-entry.
    ''' </summary>
    Private Function Fnc順位_input_Check() As Boolean

        Fnc順位_input_Check = True

        If CLng(gFrmプリント範囲.txtレポートFrom.Text) = 0 Then
            MsgBox("順位が入力されていません。")
            gFrmプリント範囲.txtレポートFrom.SelectAll()
            gFrmプリント範囲.txtレポートFrom.Focus()

            Fnc順位_input_Check = False
            Exit Function

        End If
    End Function


#Region " sub集計明細_共通項目作成_1 "

    ''' <summary>
    ''' Translates the dialog inputs into the shared filters of gFrm集計明細; every fetch calls it after
    ''' resetting its parameters, so all queries use the same conditions. A range covering the whole
    ''' code space, such as 0 to 9999 for departments, adds no filter.
    ''' </summary>
    Private Sub sub集計明細_共通項目作成_1()

        With gFrm集計明細
            If gudt項目Data(1).mintFlag <> 0 Then              '店舗コード

                ' 99999 in gintIni処理店舗 means any shop may be chosen; any other value pins the
                ' filter to that one shop, ignoring the shop boxes.
                If gintIni処理店舗 = 99999 Then
                    If gudt項目Data(1).mintFlag = 10 Or gudt項目Data(1).mintFlag = 11 Then
                        Call sub店舗_範囲_To_集計()
                    ElseIf CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And _
                        CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then
                        ' From 0 with To 99999 or more leaves the shop unfiltered.
                        .gPara基本(3).blnWhereFlag = False
                    Else
                        .gPara基本(3).blnWhereFlag = True
                        .gPara基本(3).lngFrom = CLng(gFrmプリント範囲.txt店舗From.Text)
                        .gPara基本(3).lngTo = CLng(gFrmプリント範囲.txt店舗To.Text)
                    End If
                Else
                    .gPara基本(3).blnWhereFlag = True
                    .gPara基本(3).lngFrom = gintIni処理店舗
                    .gPara基本(3).lngTo = gintIni処理店舗

                End If

            End If
            If gudt項目Data(6).mintFlag <> 0 Then              '部門コード
                If gudt項目Data(6).mintFlag = 10 Or gudt項目Data(6).mintFlag = 11 Then
                    Call sub部門_範囲_To_集計()
                Else
                    If CLng(gFrmプリント範囲.txt部門From.Text) = 0 And _
                        CLng(gFrmプリント範囲.txt部門To.Text) >= 9999 Then
                    Else
                        .gPara基本(6).blnWhereFlag = True
                        ' With ToTxtFlag 1, the From and To boxes give the range; otherwise From
                        ' is used for both ends, so From 12 filters department 12 alone.
                        If gudt項目Data(6).mintToTxtFlag = 1 Then
                            .gPara基本(6).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)
                            .gPara基本(6).lngTo = CLng(gFrmプリント範囲.txt部門To.Text)
                        Else
                            .gPara基本(6).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)
                            .gPara基本(6).lngTo = CLng(gFrmプリント範囲.txt部門From.Text)
                        End If
                    End If
                End If
            End If

            ' The buyer filter is field 34, the same field that the fetches use for grouping.
            If gudt項目Data(11).mintFlag = 1 Then              '担当者コード
                If CLng(gFrmプリント範囲.txt担当者From.Text) = 0 And _
                    CLng(gFrmプリント範囲.txt担当者To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(34).blnWhereFlag = True

                    If gudt項目Data(11).mintToTxtFlag = 1 Then
                        .gPara基本(34).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                        .gPara基本(34).lngTo = CLng(gFrmプリント範囲.txt担当者To.Text)
                    Else
                        .gPara基本(34).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                        .gPara基本(34).lngTo = CLng(gFrmプリント範囲.txt担当者From.Text)
                    End If
                End If
            End If

            ' Season uses field 29, and From 0 with To 999 or more counts as the full range.
            If gudt項目Data(19).mintFlag <> 0 Then              '季節コード
                If gudt項目Data(19).mintFlag = 10 Or gudt項目Data(19).mintFlag = 11 Then
                    Call sub季節_範囲_To_集計()
                Else
                    If CLng(gFrmプリント範囲.txt季節From.Text) = 0 And _
                        CLng(gFrmプリント範囲.txt季節To.Text) >= 999 Then
                    Else
                        .gPara基本(29).blnWhereFlag = True
                        If gudt項目Data(19).mintToTxtFlag = 1 Then
                            .gPara基本(29).lngFrom = CLng(gFrmプリント範囲.txt季節From.Text)
                            .gPara基本(29).lngTo = CLng(gFrmプリント範囲.txt季節To.Text)
                        Else
                            .gPara基本(29).lngFrom = CLng(gFrmプリント範囲.txt季節From.Text)
                            .gPara基本(29).lngTo = CLng(gFrmプリント範囲.txt季節From.Text)
                        End If
                    End If
                End If
            End If

            ' In-store date boxes are compared after removing slashes; From 0 with a To of at
            ' least 999 counts as the full range and adds no filter.
            If gudt項目Data(20).mintFlag = 1 Then              '店頭投入日
                If CLng(Replace(gFrmプリント範囲.txt年月日From.Text, "/", "")) = 0 And _
                    CLng(Replace(gFrmプリント範囲.txt年月日To.Text, "/", "")) >= 999 Then
                Else
                    .gPara基本(35).blnWhereFlag = True

                    .gPara基本(35).lngFrom = CLng(Replace(gFrmプリント範囲.txt年月日From.Text, "/", ""))
                    .gPara基本(35).lngTo = CLng(Replace(gFrmプリント範囲.txt年月日To.Text, "/", ""))

                End If
            End If

        End With

    End Sub

#End Region
#Region " 明細_店舗_範囲_To_集計 "

    ''' <summary>
    ''' Builds the shop list for a free-selection filter: the array is first emptied with ReDim(-1),
    ''' then each ticked shop code is appended, and mintTENPO_Free_MAX ends as the count. Example:
    ''' ticks at positions 0 and 3 give a two-element array and a count of 2; no ticks give an empty
    ''' array with the filter flag still on.
    ''' </summary>
    Private Sub sub店舗_範囲_To_集計()
        Dim intI As Integer
        Dim intRowCNT As Integer
        Dim intTenpo_Max As Integer

        intTenpo_Max = gFrmプリント範囲.gFrm店舗選択.mintTenpo_Max

        With gFrm集計明細
            intRowCNT = -1

            .gPara基本(3).blnWhereFlag = True


            ReDim .mudtTENPO_SET(-1)

            .mintTENPO_Free_MAX = 0
            .mblnTenpoFree = True

            For intI = 0 To intTenpo_Max - 1

                If gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(intI).blnTSEL = True Then
                    intRowCNT = intRowCNT + 1
                    .mintTENPO_Free_MAX = intRowCNT + 1
                    ReDim Preserve .mudtTENPO_SET(intRowCNT)
                    .mudtTENPO_SET(intRowCNT) = gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(intI).intCd
                End If
            Next
        End With
    End Sub


#End Region
#Region " 明細_部門_範囲_To_集計 "

    ''' <summary>
    ''' Same list building as for shops, using the ticked entries of the department selection form
    ''' and filter field 6.
    ''' </summary>
    Private Sub sub部門_範囲_To_集計()
        Dim intI As Integer
        Dim intRowCNT As Integer
        Dim intBumon_Max As Integer


        intBumon_Max = gFrmプリント範囲.gFrm部門選択.mintBumon_Max


        With gFrm集計明細
            intRowCNT = -1

            .gPara基本(6).blnWhereFlag = True


            ReDim .mudtBUMON_SET(-1)

            .mintBUMON_Free_MAX = 0
            .mblnBumonFree = True

            For intI = 0 To intBumon_Max - 1
                If gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(intI).blnBSEL = True Then
                    intRowCNT = intRowCNT + 1
                    .mintBUMON_Free_MAX = intRowCNT + 1
                    ReDim Preserve .mudtBUMON_SET(intRowCNT)
                    .mudtBUMON_SET(intRowCNT) = gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(intI).intCd
                End If
            Next

        End With
    End Sub


#End Region
#Region " 明細_仕入先_範囲_To_集計 "
    Private Sub sub仕入先_範囲_To_集計()
        Dim intI As Integer
        Dim intRowCNT As Integer
        Dim intSiire_MAX As Integer


        intSiire_MAX = gFrmプリント範囲.gFrm仕入選択.mintSiire_Max


        With gFrm集計明細
            intRowCNT = -1

            .gPara基本(7).blnWhereFlag = True


            ReDim .mudtSIIRE_SET(-1)

            .mintSIIRE_Free_MAX = 0
            .mblnSiireFree = True

            For intI = 0 To intSiire_MAX - 1
                If gFrmプリント範囲.gFrm仕入選択.mudtSiire_SET(intI).blnSEL = True Then
                    intRowCNT = intRowCNT + 1
                    .mintSIIRE_Free_MAX = intRowCNT + 1
                    ReDim Preserve .mudtSIIRE_SET(intRowCNT)
                    .mudtSIIRE_SET(intRowCNT) = gFrmプリント範囲.gFrm仕入選択.mudtSiire_SET(intI).intCd
                End If
            Next
        End With
    End Sub


#End Region
#Region " 明細_メーカー_範囲_To_集計 "
    Private Sub subメーカー_範囲_To_集計()
        Dim intI As Integer
        Dim intRowCNT As Integer
        Dim intmaker_Max As Integer


        intmaker_Max = gFrmプリント範囲.gFrmメーカー選択.mintmaker_Max


        With gFrm集計明細
            intRowCNT = -1

            .gPara基本(8).blnWhereFlag = True


            ReDim .mudtMAKER_SET(-1)

            .mintMAKER_Free_MAX = 0
            .mblnMakerFree = True

            For intI = 0 To intmaker_Max - 1
                If gFrmプリント範囲.gFrmメーカー選択.mudtmaker_SET(intI).blnSEL = True Then
                    intRowCNT = intRowCNT + 1
                    .mintMAKER_Free_MAX = intRowCNT + 1
                    ReDim Preserve .mudtMAKER_SET(intRowCNT)
                    .mudtMAKER_SET(intRowCNT) = gFrmプリント範囲.gFrmメーカー選択.mudtmaker_SET(intI).intCd
                End If
            Next
        End With
    End Sub


#End Region
#Region " 明細_季節_範囲_To_集計 "

    ''' <summary>
    ''' Same list building for the ticked seasons, filling filter field 29.
    ''' </summary>
    Private Sub sub季節_範囲_To_集計()
        Dim intI As Integer
        Dim intRowCNT As Integer
        Dim intKisetu_MAX As Integer


        intKisetu_MAX = gFrmプリント範囲.gFrm季節選択.mintKisetu_Max


        With gFrm集計明細
            intRowCNT = -1

            .gPara基本(29).blnWhereFlag = True


            ReDim .mudtKISETU_SET(-1)

            .mintKISETU_Free_MAX = 0
            .mblnKisetuFree = True

            For intI = 0 To intKisetu_MAX - 1
                If gFrmプリント範囲.gFrm季節選択.mudtKISETU_SET(intI).blnSEL = True Then
                    intRowCNT = intRowCNT + 1
                    .mintKISETU_Free_MAX = intRowCNT + 1
                    ReDim Preserve .mudtKISETU_SET(intRowCNT)

                    .mudtKISETU_SET(intRowCNT) = gFrmプリント範囲.gFrm季節選択.mudtKISETU_SET(intI).intCd
                End If
            Next
        End With

    End Sub
#End Region

#Region " XmlData "
    ''' <summary>
    ''' XmlSerializer writes each public field as an element with the field's name, and unknown
    ''' elements are skipped when reading. Renaming a field therefore stops existing definition
    ''' files from supplying that line, and the converters then fail on the missing indexes.
    ''' </summary>
    Public Structure XmlData
        Public Xml名称 As String
        Public Xmlタイトル As String
        Public Xml店舗 As String
        Public Xml年月 As String
        Public Xml日付 As String
        Public Xml大分類 As String
        Public Xml分類 As String
        Public Xml部門 As String
        Public Xml仕入先 As String
        Public Xmlメーカー As String
        Public Xml商品 As String
        Public Xml得意先 As String
        Public Xml担当者 As String
        Public Xmlクラス As String
        Public Xml委託 As String
        Public Xmlレポート As String
        Public Xmlレジ As String
        Public Xml品番 As String
        Public Xmlカラー As String
        Public Xmlサイズ As String
        Public Xml季節 As String
        Public Xml年月日 As String
        Public Xml年月日２ As String
        Public Xml年月日３ As String
        Public Xml年月日４ As String
        Public Xmlチェック1 As String
        Public Xmlチェック2 As String
        Public Xmlラジオ1 As String
        Public Xmlラジオ2 As String
        Public Xmlラジオ3 As String
        Public Xml帳票ヘッダーA As String
        Public Xml帳票ヘッダーB As String
        Public Xml帳票ヘッダーC As String
        Public Xml帳票ヘッダーD As String
        Public Xmlプリンター As String
    End Structure
#End Region
End Class
