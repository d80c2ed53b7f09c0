Option Strict Off
Imports System.Reflection
Imports DataDynamics.ActiveReports
Imports PdfSharp.Pdf.IO

''' <summary>The report of the result view through the print form: F5 印刷 (preview), F6 即印刷, F7 ＰＤＦ.</summary>
Public Class ReportTests

    ''' <summary>One store; buyers 1..intBuyers, each with one product: buyer i sold i today for i,000.</summary>
    Private Shared Sub MakeDb(ByVal intBuyers As Integer)
        Dim sb As New Text.StringBuilder("INSERT INTO SYSTM VALUES (1, 4, 20); INSERT INTO TENPO VALUES (1, 1, '本店', 1);")
        For i As Integer = 1 To intBuyers
            ' Each buyer i gets an operator, a product and sales dated today; {0}00 and {0}000
            ' append digits, so i = 3 gives 300 and 3000 and i = 12 gives 1200 and 12000.
            sb.AppendFormat("INSERT INTO TANTO VALUES (1, {0}, '担当{0}'); INSERT INTO SYOHN VALUES (1, {0}, '品', 1, 1, 1, 1, {0}, 20260101);" &
                            "INSERT INTO URTZM VALUES (1, {1}, {0}, {0}, {0}00, {0}000, {0}000, 0); INSERT INTO ZAITZ VALUES (1, {1}, {0}, 10, 6000, 10000);",
                            i, Now.ToString("yyyyMMdd"))
        Next
        TestHost.WriteSettings(TestHost.MakeDatabase(sb.ToString()))
    End Sub

    ' 結果画面を開いたときの印字ＮＯ
    Private Shared mintSeq As Integer

    ''' <summary>Steps to the result view (every store picked, ベスト, 週, 売上額, F12), then the key there.</summary>
    Private Shared Function InResultView(ByVal key As Keys) As TestHost
        ' Only queues the steps; the caller adds its own and runs the host, which is how each test
        ' continues from the result view.
        Dim host As New TestHost
        host.Step_(Function() TestHost.Shown(Of Frm店舗選択)() IsNot Nothing,
                   Sub()
                       Dim frm As Form = TestHost.Shown(Of Frm店舗選択)()
                       frm.Controls.OfType(Of Button)().First(Function(b) b.Text = "全選択").PerformClick()
                       CType(frm.AcceptButton, Button).PerformClick()
                   End Sub)
        ' Waits until the range dialog is the topmost visible form, that is, until the store
        ' picker has closed.
        host.Step_(Function() Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible) Is gFrmプリント範囲,
                   Sub()
                       For Each rbn As RadioButton In {gFrmプリント範囲.rbn1_1, gFrmプリント範囲.rbn2_2, gFrmプリント範囲.rbn3_1}
                           rbn.Checked = True
                       Next
                       Press(gFrmプリント範囲, Keys.F12)
                   End Sub)
        host.Step_(Function() TestHost.Shown(Of Frmﾊﾞｲﾔｰ別SKU分析)() IsNot Nothing,
                   Sub()
                       ' Taken just before the key, so later checks expect mintSeq Mod 999 + 1
                       ' after a print that uses a number: 998 gives 999 and 999 wraps to 1.
                       mintSeq = gobjCommDB.mintPrintSEQ_999
                       Press(gFrmﾊﾞｲﾔｰ別SKU分析, key)
                   End Sub)
        Return host
    End Function

    ''' <summary>Back from the result view, out of the program.</summary>
    Private Shared Sub EndRun(ByVal host As TestHost)
        ' Waits until neither the print form nor a message box is left, then leaves the result
        ' view with F1 and afterwards the dialog with F1.
        host.Step_(Function() TestHost.Shown(Of mFrmRptPrintアイテム)() Is Nothing AndAlso TestHost.MessageBoxShown() Is Nothing,
                   Sub() Press(gFrmﾊﾞｲﾔｰ別SKU分析, Keys.F1))
        host.Step_(Function() TestHost.Shown(Of Frmﾊﾞｲﾔｰ別SKU分析)() Is Nothing, Sub() Press(gFrmプリント範囲, Keys.F1))
        host.Run(120)
    End Sub

    ''' <summary>A key pressed from the message loop: Mono's timer does not tick while a step acts, so a modal form opened in the step would stop the steps.</summary>
    Private Shared Sub Press(ByVal frm As Form, ByVal key As Keys)
        ' BeginInvoke takes a Delegate, so the lambda is wrapped in an Action; frm's handle must
        ' exist.
        frm.BeginInvoke(New Action(Sub() TestHost.PressKey(frm, key)))
    End Sub

    Private Shared Function Msg(ByVal intNo As Integer) As String
        ' FncGET_MSG leaves the text in mstrMsg_1, shared on gobjCommDB, so it is read straight
        ' after; tests compare panel texts with messages by number this way.
        gobjCommDB.FncGET_MSG(intNo, intNo)
        Return gobjCommDB.mstrMsg_1
    End Function

    Private Shared Function PanelMsg() As String
        Return gFrmﾊﾞｲﾔｰ別SKU分析.CntFP.mcntFPstrMsg
    End Function

    Private Shared Function Preview() As mFrmRptPrintアイテム
        Dim frm As mFrmRptPrintアイテム = TestHost.Shown(Of mFrmRptPrintアイテム)()
        ' Nothing until Viewer1 has a Document, so a step waits for the report and not just the
        ' form.
        Return If(frm IsNot Nothing AndAlso frm.Viewer1.Document IsNot Nothing, frm, Nothing)
    End Function

    ''' <summary>The texts the control strName printed on a page, top to bottom.</summary>
    Private Shared Function Texts(ByVal pg As Page, ByVal strName As String) As String()
        ' Fill items are dropped so a shaded area with the same name adds no entry; the order is
        ' that of pg.Items.
        Return pg.Items.Where(Function(i) i.Name = strName AndAlso i.Kind <> "Fill").Select(Function(i) i.Text).ToArray()
    End Function

    Private Shared Function FileDialogShown() As Form
        ' The file dialog is matched by the type name DialogForm, the last visible one.
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "DialogForm")
    End Function

    ''' <summary>Answers the save dialog with a file name (Mono: the FileDialog's fileNameComboBox and openSaveButton).</summary>
    Private Shared Sub SaveAs(ByVal dlg As Form, ByVal strFile As String)
        Dim flg As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' Reflection reads the dialog form's private owner, the FileDialog, then its private name
        ' box and open/save button; a missing field makes GetField return Nothing and the
        ' following call throw.
        Dim fd As Object = dlg.GetType().GetField("owner", flg).GetValue(dlg)
        CType(GetType(FileDialog).GetField("fileNameComboBox", flg).GetValue(fd), ComboBox).Text = strFile
        CType(GetType(FileDialog).GetField("openSaveButton", flg).GetValue(fd), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub F7_WritesTheReportAsPdf_CancelOrOtherNameWritesNothing()
        MakeDb(3)
        ' A fresh directory, so the listing at the end sees only the files this test made.
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "sk5121_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strDir)
        Dim strPdf As String = Path.Combine(strDir, "report.pdf")
        Dim host As TestHost = InResultView(Keys.F7)
        host.Step_(Function() FileDialogShown() IsNot Nothing, Sub() SaveAs(FileDialogShown(), strPdf))
        ' Waits for the file, the print form's close and the dialog's close, so the asserts see
        ' the finished save.
        host.Step_(Function() File.Exists(strPdf) AndAlso TestHost.Shown(Of mFrmRptPrintアイテム)() Is Nothing AndAlso FileDialogShown() Is Nothing,
                   Sub()
                       Assert.Equal(Msg(29), PanelMsg())
                       ' Saving used one print number.
                       Assert.Equal(mintSeq Mod 999 + 1, gobjCommDB.mintPrintSEQ_999)
                       Press(gFrmﾊﾞｲﾔｰ別SKU分析, Keys.F7)
                   End Sub)
        ' After Cancel the panel shows Msg(21) and nothing is written.
        host.Step_(Function() FileDialogShown() IsNot Nothing, Sub() CType(FileDialogShown().CancelButton, Button).PerformClick())
        host.Step_(Function() FileDialogShown() Is Nothing AndAlso PanelMsg() = Msg(21), Sub() Press(gFrmﾊﾞｲﾔｰ別SKU分析, Keys.F7))
        ' report.txt leads to Msg(23); the number stays at its value after the first save and the
        ' directory still holds only report.pdf.
        host.Step_(Function() FileDialogShown() IsNot Nothing, Sub() SaveAs(FileDialogShown(), Path.Combine(strDir, "report.txt")))
        host.Step_(Function() FileDialogShown() Is Nothing AndAlso PanelMsg() = Msg(23),
                   Sub() Assert.Equal(mintSeq Mod 999 + 1, gobjCommDB.mintPrintSEQ_999))
        EndRun(host)

        Assert.Equal({"report.pdf"}, Directory.GetFiles(strDir).Select(Function(f) Path.GetFileName(f)))
        Using pdf As PdfSharp.Pdf.PdfDocument = PdfReader.Open(strPdf, PdfDocumentOpenMode.Import)
            Assert.Equal(1, pdf.PageCount)
            ' A4 landscape: 297 × 210 mm
            Assert.Equal(842, pdf.Pages(0).Width.Point, 0)
            Assert.Equal(595, pdf.Pages(0).Height.Point, 0)
        End Using
    End Sub

    <Fact>
    Public Sub F5_PreviewShowsTheReport_F1Returns()
        MakeDb(3)
        Dim host As TestHost = InResultView(Keys.F5)
        host.Step_(Function() Preview() IsNot Nothing,
                   Sub()
                       Dim frm As mFrmRptPrintアイテム = Preview()
                       ' The preview uses the same panel instance as gcntFP.
                       Assert.Same(frm.CntFP, gcntFP)
                       Assert.Equal(1, frm.Viewer1.Document.Pages.Count)
                       ' The viewer holds one control per page; the two-page test expects 2.
                       Assert.Equal(1, frm.Viewer1.Controls.Count)
                       Dim pg As Page = frm.Viewer1.Document.Pages(0)
                       Assert.Equal({"バイヤー別ＳＫＵ分析"}, Texts(pg, "txtHead"))
                       Assert.Equal({"SK5121"}, Texts(pg, "txtPGMID"))
                       ' The page shows the next number, mintSeq Mod 999 + 1, although a preview
                       ' does not use it up.
                       Assert.Equal({CStr(mintSeq Mod 999 + 1)}, Texts(pg, "txtSEQ"))
                       Assert.Equal({"1", "1"}, Texts(pg, "txtPage").Concat(Texts(pg, "txtTotalPage")))
                       Assert.Equal({"本店"}, Texts(pg, "txtTenpo"))
                       Assert.Equal({"ベスト／売上額"}, Texts(pg, "txt表示順"))
                       Assert.Equal({"週"}, Texts(pg, "txt売上期間"))
                       Assert.Equal({gFrmプリント範囲.txt日付From.Text}, Texts(pg, "lblMDate"))
                       Assert.Equal({"ﾊﾞｲﾔｰ", "仕入高(上代)"}, Texts(pg, "lhlH01").Concat(Texts(pg, "lhlH15")))
                       ' Totals of buyers 1 to 3: 1+2+3 = 6 pieces and 1,000+2,000+3,000 = 6,000.
                       Assert.Equal({"合計", "6", "6,000"}, Texts(pg, "lblTNM").Concat(Texts(pg, "lblU_KOSU")).Concat(Texts(pg, "lblU_URKEI")))
                       ' One line per buyer, best first; alternate lines shaded
                       Assert.Equal({"3", "2", "1"}, Texts(pg, "Label9"))
                       Assert.Equal({"担当3", "担当2", "担当1"}, Texts(pg, "Label10"))
                       ' Detail fill items alternate White and WhiteSmoke, starting with White.
                       Assert.Equal({Color.White, Color.WhiteSmoke, Color.White}, pg.Items.Where(Function(i) i.Kind = "Fill" AndAlso i.Name = "Detail").Select(Function(i) i.Color))
                       ' The total line is printed above the first buyer line.
                       Assert.True(pg.Items.First(Function(i) i.Name = "lblTNM").Bounds.Top < pg.Items.First(Function(i) i.Name = "Label9").Bounds.Top)
                       Press(frm, Keys.F1)
                   End Sub)
        ' Only shown: the print number is not used up
        host.Step_(Function() TestHost.Shown(Of mFrmRptPrintアイテム)() Is Nothing, Sub() Assert.Equal(mintSeq, gobjCommDB.mintPrintSEQ_999))
        EndRun(host)
    End Sub

    <Fact>
    Public Sub F5_MoreBuyersThanAPage_TwoPages()
        ' 45 buyers are more than one page holds, giving two pages.
        MakeDb(45)
        Dim host As TestHost = InResultView(Keys.F5)
        host.Step_(Function() Preview() IsNot Nothing,
                   Sub()
                       Dim frm As mFrmRptPrintアイテム = Preview()
                       Dim pgs As List(Of Page) = frm.Viewer1.Document.Pages
                       Assert.Equal(2, pgs.Count)
                       Assert.Equal(2, frm.Viewer1.Controls.Count)
                       For i As Integer = 0 To 1
                           Assert.Equal({CStr(i + 1), "2"}, Texts(pgs(i), "txtPage").Concat(Texts(pgs(i), "txtTotalPage")))
                           Assert.Equal({"バイヤー別ＳＫＵ分析"}, Texts(pgs(i), "txtHead"))
                           ' No item other than a line runs past the page's bottom edge.
                           Assert.True(pgs(i).Items.Where(Function(t) t.Kind <> "Line").All(Function(t) t.Bounds.Bottom <= pgs(i).Height))
                       Next
                       ' The total appears once, on the first page only.
                       Assert.Equal({"合計"}, Texts(pgs(0), "lblTNM").Concat(Texts(pgs(1), "lblTNM")))
                       ' Buyer i sold i pieces, so best first means 45 down to 1 across both
                       ' pages.
                       Assert.Equal(Enumerable.Range(1, 45).Reverse().Select(Function(n) CStr(n)), Texts(pgs(0), "Label9").Concat(Texts(pgs(1), "Label9")))
                       Press(frm, Keys.F1)
                   End Sub)
        EndRun(host)
    End Sub

    ''' <summary>
    ''' F6 prints on the default printer (none in settings). Here, without CUPS printers, Mono refuses with
    ''' "No printers are installed." in a message box: the print form closes, the print number stays.
    ''' </summary>
    <Fact>
    Public Sub F6_PrintsAtOnceOrSaysWhyNot_AndDoesNotHang()
        MakeDb(3)
        Dim strBox As String = Nothing
        Dim host As TestHost = InResultView(Keys.F6)
        ' Either outcome ends the wait: a message box from a refused print, or Msg(25) on the
        ' panel.
        host.Step_(Function() TestHost.MessageBoxShown() IsNot Nothing OrElse PanelMsg() = Msg(25),
                   Sub()
                       ' No box means the print went through; the step has nothing to answer.
                       If TestHost.MessageBoxShown() Is Nothing Then Exit Sub
                       strBox = TestHost.MessageText(TestHost.MessageBoxShown())
                       TestHost.MessageBoxShown().Close()
                   End Sub)
        host.Step_(Function() TestHost.Shown(Of mFrmRptPrintアイテム)() Is Nothing AndAlso PanelMsg() = Msg(25),
                   Sub() Assert.Equal(If(strBox Is Nothing, mintSeq Mod 999 + 1, mintSeq), gobjCommDB.mintPrintSEQ_999))
        EndRun(host)
        ' Writes the refusal text, or printed, to the test output.
        Console.WriteLine("F6: " & If(strBox, "printed"))
    End Sub

End Class
