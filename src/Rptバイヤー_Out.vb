' Prints a report of per-row sales and stock figures from the shared table gdtbMain, with one
' grand-total row from gdtbTotal shown in the group header. The reporting engine calls the event
' handlers in a fixed order: DataInitialize registers the fields, fills the page header from the
' print-range form and sets the progress-bar maximum. FetchData is then called repeatedly and
' copies one gdtbMain row per call into the fields until EOF is set. Format events shade detail
' rows and write the totals. The row counter mintI is shared by FetchData and Detail_Format, and
' gdtbMain and gdtbTotal must already be filled before the report object is created.
Imports System.Drawing.Printing
''' <summary>
''' mintI starts at 0 and counts rows already handed to the engine, RowM holds the row being copied,
''' and mintDitailMax is read from gdtbMain.Rows.Count once, when the object is constructed.
''' </summary>
Public Class Rptバイヤー_Out
    Inherits DataDynamics.ActiveReports.ActiveReport
    ' 明細の行数
    Dim mintI As Integer
    ' 明細の行オブジェクトの格納場所
    Dim RowM As DataRow
    ' 明細行数
    Dim mintDitailMax As Integer = gdtbMain.Rows.Count

    ''' <summary>
    ''' Field initializers run as part of construction, so mintDitailMax is fixed here; rows added
    ''' to gdtbMain after the report is created are never fetched, and removing rows afterwards
    ''' makes FetchData read past the end.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' この呼び出しは、Active Reports デザイナで必要です。
        InitializeReport()
    End Sub


#Region " ActiveReports デザイナで生成されたコード "

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach to these sections once
    ''' InitializeReport has assigned them.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents GrpH1 As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents GrpF1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    ''' <summary>
    ''' These control fields are assigned by position in InitializeReport, not by name, so each must
    ''' match the order in the layout file.
    ''' </summary>
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private lblTenpo As DataDynamics.ActiveReports.Label
    Private lblｼｰｽﾞﾝ As DataDynamics.ActiveReports.Label
    Private txtTenpo As DataDynamics.ActiveReports.TextBox
    Private txtｼｰｽﾞﾝFrom As DataDynamics.ActiveReports.TextBox
    Private lblｼｰｽﾞﾝから As DataDynamics.ActiveReports.Label
    Private txtｼｰｽﾞﾝTo As DataDynamics.ActiveReports.TextBox
    Private lbl表示順 As DataDynamics.ActiveReports.Label
    Private lbl売上期間 As DataDynamics.ActiveReports.Label
    Private txt表示順 As DataDynamics.ActiveReports.TextBox
    Private txt売上期間 As DataDynamics.ActiveReports.TextBox
    Private Label As DataDynamics.ActiveReports.Label
    Private lblSdateS As DataDynamics.ActiveReports.Label
    Private lblSdateE As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private Label7 As DataDynamics.ActiveReports.Label
    Private lblMDate As DataDynamics.ActiveReports.Label
    Private Line As DataDynamics.ActiveReports.Line
    Private lhlH08 As DataDynamics.ActiveReports.Label
    Private lhlH09 As DataDynamics.ActiveReports.Label
    Private lhlH10 As DataDynamics.ActiveReports.Label
    Private lhlH11 As DataDynamics.ActiveReports.Label
    Private lhlH04 As DataDynamics.ActiveReports.Label
    Private lhlH05 As DataDynamics.ActiveReports.Label
    Private lhlH06 As DataDynamics.ActiveReports.Label
    Private lhlH07 As DataDynamics.ActiveReports.Label
    Private lhlH12 As DataDynamics.ActiveReports.Label
    Private lhlH13 As DataDynamics.ActiveReports.Label
    Private lhlH14 As DataDynamics.ActiveReports.Label
    Private lhlH15 As DataDynamics.ActiveReports.Label
    Private lhlH03 As DataDynamics.ActiveReports.Label
    Private lhlH02 As DataDynamics.ActiveReports.Label
    Private lhlH01 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private lblU_OFFR As DataDynamics.ActiveReports.Label
    Private lblU_OFF As DataDynamics.ActiveReports.Label
    Private lblZ_KOSU As DataDynamics.ActiveReports.Label
    Private lblZ_DKEI As DataDynamics.ActiveReports.Label
    Private lblU_URKEI As DataDynamics.ActiveReports.Label
    Private lblU_SORIR As DataDynamics.ActiveReports.Label
    Private lblU_SORI As DataDynamics.ActiveReports.Label
    Private lblSYOUKA As DataDynamics.ActiveReports.Label
    Private lblKAITEN As DataDynamics.ActiveReports.Label
    Private lblGEDAIR As DataDynamics.ActiveReports.Label
    Private lblS_KOSU As DataDynamics.ActiveReports.Label
    Private lblS_UKEI As DataDynamics.ActiveReports.Label
    Private lblU_KOSU As DataDynamics.ActiveReports.Label
    Private lblTNM As DataDynamics.ActiveReports.Label
    Private Label9 As DataDynamics.ActiveReports.Label
    Private Label10 As DataDynamics.ActiveReports.Label
    Private Label11 As DataDynamics.ActiveReports.Label
    Private Label12 As DataDynamics.ActiveReports.Label
    Private Label13 As DataDynamics.ActiveReports.Label
    Private Label14 As DataDynamics.ActiveReports.Label
    Private Label15 As DataDynamics.ActiveReports.Label
    Private Label16 As DataDynamics.ActiveReports.Label
    Private Label17 As DataDynamics.ActiveReports.Label
    Private Label18 As DataDynamics.ActiveReports.Label
    Private Label19 As DataDynamics.ActiveReports.Label
    Private Label20 As DataDynamics.ActiveReports.Label
    Private Label21 As DataDynamics.ActiveReports.Label
    Private Label22 As DataDynamics.ActiveReports.Label
    Private Label23 As DataDynamics.ActiveReports.Label
    'メモ: 以下のプロシージャは、Active Reports デザイナで必要です。
    'デザイナを使用して変更可能です。
    Public Sub InitializeReport()
        ' The layout is read from an embedded resource whose name is the root namespace plus the
        ' file name; renaming either the namespace or the .rpx without updating this string stops
        ' the report from loading.
        Me.LoadLayout(Me.GetType(), "SK5121.Rptバイヤー_Out.rpx")
        ' Sections are looked up by their names in the layout, so those names must stay as written
        ' here.
        PageHeader = CType(Me.Sections.Item("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        GrpH1 = CType(Me.Sections.Item("GrpH1"), DataDynamics.ActiveReports.GroupHeader)
        Detail = CType(Me.Sections.Item("Detail"), DataDynamics.ActiveReports.Detail)
        GrpF1 = CType(Me.Sections.Item("GrpF1"), DataDynamics.ActiveReports.GroupFooter)
        PageFooter = CType(Me.Sections.Item("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' Controls are taken by index within each section; inserting, deleting or reordering
        ' controls in the designer shifts every later index and gives either a cast failure or
        ' text written into the wrong box.
        Me.txtHead = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Label1 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtPage = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblDATE = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblTenpo = CType(Me.PageHeader.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblｼｰｽﾞﾝ = CType(Me.PageHeader.Controls(13), DataDynamics.ActiveReports.Label)
        Me.txtTenpo = CType(Me.PageHeader.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtｼｰｽﾞﾝFrom = CType(Me.PageHeader.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.lblｼｰｽﾞﾝから = CType(Me.PageHeader.Controls(16), DataDynamics.ActiveReports.Label)
        Me.txtｼｰｽﾞﾝTo = CType(Me.PageHeader.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.lbl表示順 = CType(Me.PageHeader.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lbl売上期間 = CType(Me.PageHeader.Controls(19), DataDynamics.ActiveReports.Label)
        Me.txt表示順 = CType(Me.PageHeader.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txt売上期間 = CType(Me.PageHeader.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.Label = CType(Me.PageHeader.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lblSdateS = CType(Me.PageHeader.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblSdateE = CType(Me.PageHeader.Controls(24), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.PageHeader.Controls(25), DataDynamics.ActiveReports.Label)
        Me.Label7 = CType(Me.PageHeader.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lblMDate = CType(Me.PageHeader.Controls(27), DataDynamics.ActiveReports.Label)
        Me.Line = CType(Me.PageHeader.Controls(28), DataDynamics.ActiveReports.Line)
        Me.lhlH08 = CType(Me.PageHeader.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lhlH09 = CType(Me.PageHeader.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lhlH10 = CType(Me.PageHeader.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lhlH11 = CType(Me.PageHeader.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lhlH04 = CType(Me.PageHeader.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lhlH05 = CType(Me.PageHeader.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lhlH06 = CType(Me.PageHeader.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lhlH07 = CType(Me.PageHeader.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lhlH12 = CType(Me.PageHeader.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lhlH13 = CType(Me.PageHeader.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lhlH14 = CType(Me.PageHeader.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lhlH15 = CType(Me.PageHeader.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lhlH03 = CType(Me.PageHeader.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lhlH02 = CType(Me.PageHeader.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lhlH01 = CType(Me.PageHeader.Controls(43), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.PageHeader.Controls(44), DataDynamics.ActiveReports.Line)
        ' These group-header labels receive the formatted totals row in GrpH1_Format rather than
        ' being bound to fields.
        Me.lblU_OFFR = CType(Me.GrpH1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblU_OFF = CType(Me.GrpH1.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblZ_KOSU = CType(Me.GrpH1.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblZ_DKEI = CType(Me.GrpH1.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblU_URKEI = CType(Me.GrpH1.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblU_SORIR = CType(Me.GrpH1.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblU_SORI = CType(Me.GrpH1.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblSYOUKA = CType(Me.GrpH1.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblKAITEN = CType(Me.GrpH1.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblGEDAIR = CType(Me.GrpH1.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblS_KOSU = CType(Me.GrpH1.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblS_UKEI = CType(Me.GrpH1.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblU_KOSU = CType(Me.GrpH1.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblTNM = CType(Me.GrpH1.Controls(13), DataDynamics.ActiveReports.Label)
        ' The detail labels are taken by position only; no code here writes to them, so their
        ' content comes from the layout.
        Me.Label9 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label10 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label11 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label12 = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label13 = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.Label14 = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.Label15 = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.Label16 = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.Label17 = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.Label18 = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.Label19 = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label20 = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        Me.Label21 = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.Label22 = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Label)
        Me.Label23 = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Label)
    End Sub
#End Region

    ''' <summary>
    ''' Called once before the first FetchData, so every field that FetchData writes must be added
    ''' here or the Fields lookup there fails.
    ''' </summary>
    Private Sub Rptバイヤー_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        ' フィールドの設定
        Me.Fields.Add("PGMID")
        Me.Fields.Add("VER")
        Me.Fields.Add("SEQ")
        Me.Fields.Add("DATE")
        Me.Fields.Add("TITLE")

        ' These fields are refilled for each detail row by FetchData; the ones above are set once
        ' and stay the same on every page.
        Me.Fields.Add("GROUP")
        Me.Fields.Add("TANTO")
        Me.Fields.Add("TNM")
        Me.Fields.Add("U_KOSU")
        Me.Fields.Add("U_URKEI")
        Me.Fields.Add("U_SORIR")
        Me.Fields.Add("U_SORI")
        Me.Fields.Add("SYOUKA")
        Me.Fields.Add("U_OFFR")
        Me.Fields.Add("U_OFF")
        Me.Fields.Add("Z_KOSU")
        Me.Fields.Add("Z_DKEI")
        Me.Fields.Add("KAITEN")
        Me.Fields.Add("GEDAIR")
        Me.Fields.Add("S_KOSU")
        Me.Fields.Add("S_UKEI")

        ' The title is read from gFrmﾊﾞｲﾔｰ別SKU分析, so that form object must exist when the report
        ' starts.
        Me.Fields("TITLE").Value = gFrmﾊﾞｲﾔｰ別SKU分析.CntHP.mcntHP_NAME(0)

        ' 画面のPG-ID、バージョン№の設定
        Me.Fields("PGMID").Value = gstrPGMID
        ' Program id and version come from globals set elsewhere and are printed unchanged.
        Me.Fields("VER").Value = gstrVER
        ' The "#0" format prints the sequence number with no leading zeros or separators, so 7
        ' prints as "7" and 123 as "123".
        Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#0")
        ' The Japanese caption text passes through as literal characters, so the field holds the
        ' caption followed by the current local date and time.
        Me.Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        ' 帳票用のパラメータ印字をサブルーチンで行う。

        Call subHeader編集()


        ' プログレスバーを明細の件数分に設定
        gcntFP.mcntFPintPbar(0) = mintDitailMax
    End Sub
    ''' <summary>
    ''' Supplies one record per call by index; mintI starts at 0 and the check stops once it has
    ''' passed the last row.
    ''' </summary>
    Private Sub Rptバイヤー_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        ' 明細の件数分、処理を繰り返す
        If mintI > mintDitailMax - 1 Then
            ' With an empty gdtbMain, mintDitailMax is 0, so on the first call 0 > -1 is true and
            ' EOF is set before any detail row is produced.
            eArgs.EOF = True        ' 処理終了
            Exit Sub                ' 処理を抜ける
        End If

        ' Every column is cast directly, so a DBNull in any column used below raises a cast error
        ' and stops the report.
        RowM = gdtbMain.Rows(mintI)         ' 明細の行オブジェクトを取得
        ' GROUP is stored as an unformatted Integer, unlike the string values below, so it keeps
        ' its numeric value.
        Me.Fields("GROUP").Value = CInt(RowM("GROUP"))
        ' TANTO is cast to Long and printed with "0", giving a plain integer with no separators,
        ' e.g. 42 prints as "42".
        Me.Fields("TANTO").Value = Format(CType(RowM("TANTO"), Long), "0")
        Me.Fields("TNM").Value = CType(RowM("TNM"), String)
        ' "#,##0" adds thousands separators and rounds away any fraction, e.g. 1234567.6 becomes
        ' "1,234,568".
        Me.Fields("U_KOSU").Value = Format(CType(RowM("U_KOSU"), Decimal), "#,##0")
        Me.Fields("U_URKEI").Value = Format(CType(RowM("U_URKEI"), Decimal), "#,##0")
        ' Rate-style columns use "#0.0": one decimal place and at least one integer digit, e.g.
        ' 12.34 becomes "12.3" and 0.04 becomes "0.0".
        Me.Fields("U_SORIR").Value = Format(CType(RowM("U_SORIR"), Decimal), "#0.0")
        Me.Fields("U_SORI").Value = Format(CType(RowM("U_SORI"), Decimal), "#,##0")
        Me.Fields("SYOUKA").Value = Format(CType(RowM("SYOUKA"), Decimal), "#0.0")
        Me.Fields("U_OFFR").Value = Format(CType(RowM("U_OFFR"), Decimal), "#0.0")
        Me.Fields("U_OFF").Value = Format(CType(RowM("U_OFF"), Decimal), "#,##0")
        Me.Fields("Z_KOSU").Value = Format(CType(RowM("Z_KOSU"), Decimal), "#,##0")
        Me.Fields("Z_DKEI").Value = Format(CType(RowM("Z_DKEI"), Decimal), "#,##0")
        Me.Fields("KAITEN").Value = Format(CType(RowM("KAITEN"), Decimal), "#0.0")
        Me.Fields("GEDAIR").Value = Format(CType(RowM("GEDAIR"), Decimal), "#0.0")
        Me.Fields("S_KOSU").Value = Format(CType(RowM("S_KOSU"), Decimal), "#,##0")
        Me.Fields("S_UKEI").Value = Format(CType(RowM("S_UKEI"), Decimal), "#,##0")

        ' プログレスバーを設定
        mintI = mintI + 1       ' 明細の行カウントを＋１
        ' mintI now equals the number of rows fetched, so the progress value goes 1, 2, … up to
        ' mintDitailMax, the maximum set in DataInitialize.
        gcntFP.mcntFPintPbar(1) = mintI
        ' Refreshes the progress display after the new value has been set; this must come after
        ' the assignment above so the current count is shown.
        gcntFP.cntsubFP_Disp(6)

        ' Tells the engine a record is ready; leaving EOF True here would end the report after the
        ' first row.
        eArgs.EOF = False       ' レコードを作成

    End Sub
    ''' <summary>
    ''' Shades alternate detail rows from the parity of mintI, which FetchData has already advanced
    ''' for the current row; with counts 1, 2, 3 the rows come out White, WhiteSmoke, White.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        If mintI Mod 2 = 0 Then
            Me.Detail.BackColor = Color.WhiteSmoke
        Else
            Me.Detail.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Writes totals into the group-header labels each time that header is formatted; every header
    ''' shows the same totals.
    ''' </summary>
    Private Sub GrpH1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpH1.Format
        Dim dr As DataRow
        ' Always reads the first row of gdtbTotal, so that table must contain at least one row or
        ' this line fails with an index error.
        dr = gdtbTotal.Rows(0)

        ' The same casts as in FetchData apply, so a DBNull in the totals row also raises an
        ' error.
        lblTNM.Text = CType(dr("TNM"), String)
        lblU_KOSU.Text = Format(CType(dr("U_KOSU"), Decimal), "#,##0")
        lblU_URKEI.Text = Format(CType(dr("U_URKEI"), Decimal), "#,##0")
        lblU_SORIR.Text = Format(CType(dr("U_SORIR"), Decimal), "#0.0")
        lblU_SORI.Text = Format(CType(dr("U_SORI"), Decimal), "#,##0")
        lblSYOUKA.Text = Format(CType(dr("SYOUKA"), Decimal), "#0.0")
        lblU_OFFR.Text = Format(CType(dr("U_OFFR"), Decimal), "#0.0")
        lblU_OFF.Text = Format(CType(dr("U_OFF"), Decimal), "#,##0")
        lblZ_KOSU.Text = Format(CType(dr("Z_KOSU"), Decimal), "#,##0")
        lblZ_DKEI.Text = Format(CType(dr("Z_DKEI"), Decimal), "#,##0")
        lblKAITEN.Text = Format(CType(dr("KAITEN"), Decimal), "#0.0")
        lblGEDAIR.Text = Format(CType(dr("GEDAIR"), Decimal), "#0.0")
        lblS_KOSU.Text = Format(CType(dr("S_KOSU"), Decimal), "#,##0")
        lblS_UKEI.Text = Format(CType(dr("S_UKEI"), Decimal), "#,##0")

    End Sub

    ''' <summary>
    ''' Copies the choices from the print-range form into the page-header boxes, so that form must
    ''' still exist when DataInitialize runs.
    ''' </summary>
    Private Sub subHeader編集()
        ' This local shadows the class-level row counter, so setting it to 1 below leaves
        ' FetchData's index untouched.
        Dim mintI As Integer

        ' プリント範囲画面でセットされた内容を帳票のイメージで編集する

        '１．１）店舗名From
        txtTenpo.Text = gFrmプリント範囲.lbl店舗NmFrom.Text.TrimEnd()

        '１．２）季節From
        txtｼｰｽﾞﾝFrom.Text = gFrmプリント範囲.txt季節From.Text.TrimEnd()

        '１．３）季節To
        txtｼｰｽﾞﾝTo.Text = gFrmプリント範囲.txt季節To.Text.TrimEnd()

        '2.1）表示順(1row目)
        If gFrmプリント範囲.rbn1_1.Checked = True Then
            ' Only the first checked option is used, tested in this order; if none is checked,
            ' txt表示順 keeps its layout text and the sort-order text below is appended to that.
            txt表示順.Text = gFrmプリント範囲.rbn1_1.Text.TrimEnd()
        ElseIf gFrmプリント範囲.rbn1_2.Checked = True Then
            txt表示順.Text = gFrmプリント範囲.rbn1_2.Text.TrimEnd()
        ElseIf gFrmプリント範囲.rbn1_3.Checked = True Then
            txt表示順.Text = gFrmプリント範囲.rbn1_3.Text.TrimEnd()
        End If

        '2.2)表示順(3row目の右：並び順)
        If gFrmプリント範囲.rbn3_1.Checked = True Then
            ' Appends a full-width "／" separator and the sort-direction label, so the box shows
            ' the display-order text, then "／", then the order text.
            txt表示順.Text = txt表示順.Text & "／" & gFrmプリント範囲.rbn3_1.Text.TrimEnd()
        Else
            ' Any state other than rbn3_1 checked falls through to rbn3_2's text, even if rbn3_2
            ' is not checked itself.
            txt表示順.Text = txt表示順.Text & "／" & gFrmプリント範囲.rbn3_2.Text.TrimEnd()
        End If

        '2.3)売上期間
        If gFrmプリント範囲.rbn2_1.Checked = True Then              ' 1：週末日
            ' When neither of the first two options is checked, the third option's text is used by
            ' default.
            txt売上期間.Text = gFrmプリント範囲.rbn2_1.Text.TrimEnd()
        ElseIf gFrmプリント範囲.rbn2_2.Checked = True Then          ' 2：締日
            txt売上期間.Text = gFrmプリント範囲.rbn2_2.Text.TrimEnd()
        Else                                                        ' 3:売上年月日
            txt売上期間.Text = gFrmプリント範囲.rbn2_3.Text.TrimEnd()
        End If

        '2.4)事業年月日

        lblMDate.Text = gFrmプリント範囲.txt日付From.Text

        '2.5)期間
        lblSdateS.Text = gFrmプリント範囲.txt年月日From.Text
        ' Unlike the values above, the date texts are copied without TrimEnd, so any trailing
        ' spaces from the form are printed as they are.
        lblSdateE.Text = gFrmプリント範囲.txt年月日To.Text

        ' 2009/12/03   Grid-Band化対応
        '２．最左列ヘッダー設定
        mintI = 1
        ' Column headings always come from entry 1 of gudt帳票ヘッダー項目Data, and each label N takes
        ' heading N, so the array must contain at least two entries.
        lhlH01.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm1
        lhlH02.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm2
        lhlH03.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm3
        lhlH04.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm4
        lhlH05.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm5
        lhlH06.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm6
        lhlH07.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm7
        lhlH08.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm8
        lhlH09.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm9
        lhlH10.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm10
        lhlH11.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm11
        lhlH12.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm12
        lhlH13.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm13
        lhlH14.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm14
        lhlH15.Text = gudt帳票ヘッダー項目Data(mintI).mstrHeaderNm15

    End Sub
End Class
