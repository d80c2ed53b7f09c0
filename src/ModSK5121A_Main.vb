Option Strict Off
Option Explicit On

''' <summary>
''' プログラム全体で使う変数・オブジェクト・定義データ
''' </summary>
Public Module ModSK5121A_Main

#Region " 定義データの構造 "
    '各項目定義（画面定義ファイルの１行）
    Public Structure udt項目Data
        ''' <summary>
        ''' Fields of one screen item, in file order; the screen item table gudt項目Data holds these,
        ''' with room for 24 items.
        ''' </summary>
        Public mstrName As String
        Public mintFlag As Integer
        Public mintKey As Integer
        Public mintPosX As Integer
        Public mintPosY As Integer
        Public mintIndex As Integer
        Public mintTabStop As Integer
        Public mintHome As Integer
        Public mintOrder As Integer
        Public mintNoteFlag As Integer
        Public mstrNoteContents As String
        Public mintToTxtFlag As Integer
        Public mlngInitFrom As Long
        Public mlngInitTo As Long
        Public mstrInitFrom As String
        Public mstrInitTo As String
        Public mintNnsMaxByte As Integer
        Public mintCopyFlag As Integer
        Public mstrMemo1 As String
        Public mstrMemo2 As String
    End Structure

    'チェックボックス・ラジオボックスの定義（１グループ６項目）
    Public Structure udtボックス項目Data
        ''' <summary>
        ''' The group box name, location and size come first, followed by six repeated blocks for
        ''' boxes 1 to 6: a use flag, X and Y, caption text and a checked state. The boxes are
        ''' separate fields, not an array, so a seventh box needs new fields and each box must be
        ''' reached by name.
        ''' </summary>
        Public mintFlag As Integer
        Public mstrGbxNm As String
        Public mintLocationX As Integer
        Public mintLocationY As Integer
        Public mintSizeWidth As Integer
        Public mintSizeHeight As Integer
        Public mblnchkNm1Flag As Boolean
        Public mintchkNm1_X As Integer
        Public mintchkNm1_Y As Integer
        Public mstrchkNm1 As String
        Public mblnchkNm1_Chk As Boolean
        Public mblnchkNm2Flag As Boolean
        Public mintchkNm2_X As Integer
        Public mintchkNm2_Y As Integer
        Public mstrchkNm2 As String
        Public mblnchkNm2_Chk As Boolean
        Public mblnchkNm3Flag As Boolean
        Public mintchkNm3_X As Integer
        Public mintchkNm3_Y As Integer
        Public mstrchkNm3 As String
        Public mblnchkNm3_Chk As Boolean
        Public mblnchkNm4Flag As Boolean
        Public mintchkNm4_X As Integer
        Public mintchkNm4_Y As Integer
        Public mstrchkNm4 As String
        Public mblnchkNm4_Chk As Boolean
        Public mblnchkNm5Flag As Boolean
        Public mintchkNm5_X As Integer
        Public mintchkNm5_Y As Integer
        Public mstrchkNm5 As String
        Public mblnchkNm5_Chk As Boolean
        Public mblnchkNm6Flag As Boolean
        Public mintchkNm6_X As Integer
        Public mintchkNm6_Y As Integer
        Public mstrchkNm6 As String
        Public mblnchkNm6_Chk As Boolean
    End Structure

    '帳票ヘッダー項目名
    Public Structure udt帳票ヘッダー項目Data
        ''' <summary>
        ''' Thirty header names are kept as separate fields, not an array, so code must address each
        ''' one by its number in the field name.
        ''' </summary>
        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
        Public mstrHeaderNm11 As String
        Public mstrHeaderNm12 As String
        Public mstrHeaderNm13 As String
        Public mstrHeaderNm14 As String
        Public mstrHeaderNm15 As String
        Public mstrHeaderNm16 As String
        Public mstrHeaderNm17 As String
        Public mstrHeaderNm18 As String
        Public mstrHeaderNm19 As String
        Public mstrHeaderNm20 As String
        Public mstrHeaderNm21 As String
        Public mstrHeaderNm22 As String
        Public mstrHeaderNm23 As String
        Public mstrHeaderNm24 As String
        Public mstrHeaderNm25 As String
        Public mstrHeaderNm26 As String
        Public mstrHeaderNm27 As String
        Public mstrHeaderNm28 As String
        Public mstrHeaderNm29 As String
        Public mstrHeaderNm30 As String
    End Structure

    'コマンドライン項目
    Public Structure udtCommandData
        ''' <summary>
        ''' The field name is spelled mstrConnand, and any code that reads it must use that
        ''' spelling.
        ''' </summary>
        Public mstrConnand As String
    End Structure

    '明細キー
    Public Structure udtItemData
        Public lngTANTO As Long
    End Structure
#End Region

#Region " 定数・色 "
    ''' <summary>
    ''' Program identifier for this program; it is an ordinary public field, so any code can change
    ''' it at run time.
    ''' </summary>
    Public gstrPGMID As String = "SK5121"

    ''' <summary>
    ''' Background (B) and foreground (F) color pairs for the display, immediate print, PDF and CSV
    ''' modes. They follow the same B/F split that cntFkeyPanel applies, with mcntFPcolBColor going
    ''' to a key's BackColor and mcntFPcolFColor to its ForeColor.
    ''' </summary>
    Public gcolB表示 As Color = Color.LightGreen
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightSkyBlue
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.Wheat
    Public gcolFＣＳＶ As Color = Color.Black
#End Region

#Region " オブジェクト "
    ''' <summary>
    ''' These objects are created once, when the module is first used, and are shared by the whole
    ''' program. mclsCommDB must load its settings with pfc共通開始 before pfcDBOpen can read the
    ''' connection string from them.
    ''' </summary>
    Public gobjCommDB As New clsCommDB.mclsCommDB
    Public gobjTenpo As New clsTenpo
    ''' <summary>
    ''' Each clsMaster gets its table name here, and that name is pasted into the SQL text. It must
    ''' be a real table with CD, NM and KAISYA columns. The constructor does not set the object's
    ''' mcnnMate and mintKAISYA, so they must be assigned before any query runs. Until then
    ''' fncDataTable_Fill fails and returns False.
    ''' </summary>
    Public gobjTanto As New clsMaster("TANTO")
    Public gobjSname As New clsSname
    Public gobjSystm As New clsSystm
    Public gobjBumon As New clsMaster("BUMON")
    Public gobjSiire As New clsMaster("SIIRE")
    Public gobjMaker As New clsMaster("MAKER")
    Public gobjDbnri As New clsMaster("DBNRI")
    Public gobjBunri As New clsMaster("BUNRI")
    Public gobjSyohn As New clsMaster("SYOHN")
    Public gobjKmf As New clsMaster("KMF")
    Public gobjClass As New clsMaster("CLASS")
    Public gobjHinban As New clsMaster("HINBAN")
    Public gobjBunpai As New clsMaster("BUNPAI")
    Public gobjRegmf As New clsMaster("REGMF")
    Public gobj日付管理 As New cls日付管理
    Public gFrmMs_Get As New clsMaster("")
    Public gFrm集計明細 As New Frm集計明細
    Public gFrmプリント範囲 As New Frmプリント範囲
    Public gFrmﾊﾞｲﾔｰ別SKU分析 As New Frmﾊﾞｲﾔｰ別SKU分析
    ''' <summary>
    ''' Declared without New, so it is Nothing until it is assigned to the panel on a form.
    ''' </summary>
    Public gcntFP As cntFkeyPanel.cntFkeyPanel
#End Region

#Region " テーブル "
    ''' <summary>
    ''' Shared result tables. OracleDataAdapter.Fill, which clsMaster uses, adds rows to a table
    ''' that has no primary key instead of replacing them. A table must therefore be cleared before
    ''' it is reloaded, or its rows are duplicated.
    ''' </summary>
    Public gdtbMain As New DataTable
    Public gdtbTotal As New DataTable
    Public gdtbWork As New DataTable
    Public gdtbTenpo As New DataTable
    Public gdtbTanto As New DataTable
    Public gdtbsname As New DataTable
#End Region

#Region " 定義データ "
    ''' <summary>
    ''' VB array bounds are upper indexes. This gives 24 screen items (0 to 23), 3 check box groups,
    ''' 4 radio groups, 5 header sets of 30 names and 6 command entries.
    ''' </summary>
    Public gudt項目Data(23) As udt項目Data
    Public gudtチェックボックス項目Data(2) As udtボックス項目Data
    Public gudtラジオボックス項目Data(3) As udtボックス項目Data
    Public gudt帳票ヘッダー項目Data(4) As udt帳票ヘッダー項目Data
    Public gudtCommandData(5) As udtCommandData
    Public gItemData As udtItemData
#End Region

#Region " 初期設定（初期設定.xml） "
    ''' <summary>
    ''' Typed working values for the settings. mclsCommDB itself keeps every setting from the file
    ''' as a String in Xml初期設定.
    ''' </summary>
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIni下代表示 As Integer
    Public gintIniTotalPage As Integer
#End Region

#Region " 実行状態 "
    Public gstrVER As String
    Public gstrAPL_PATH As String
    Public gHeaderTitle As String
    Public gstrPrinterNm As String = ""
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gint処理タイプ As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer
    ''' <summary>
    ''' One type value for each of three radio groups. gudtラジオボックス項目Data, however, has four groups.
    ''' </summary>
    Public gintRbn1_Type As Integer
    Public gintRbn2_Type As Integer
    Public gintRbn3_Type As Integer
    Public gintLANK As Integer
    Public gintMainDate As Integer
    ''' <summary>
    ''' Start and end dates of the range being processed, kept as Integers like the other dates in
    ''' this program.
    ''' </summary>
    Public gintS_Date As Integer
    Public gintE_Date As Integer
    Public gintPrintType As Integer
#End Region

End Module
