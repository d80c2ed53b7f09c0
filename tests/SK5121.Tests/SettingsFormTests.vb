Option Strict Off

''' <summary>F17 設定: the printer chosen is saved in the screen-definition file and read back on the next start.</summary>
Public Class SettingsFormTests

    ''' <summary>Opens 設定 with the range dialog's F17 key; act answers it.</summary>
    Private Shared Sub Settings(ByVal host As TestHost, ByVal act As Action(Of FrmSK5121A_設定))
        PanelTests.PickAll(Of Frm店舗選択)(host)
        host.Step_(Function() True, Sub() gFrmプリント範囲.BeginInvoke(Sub() PanelTests.ClickKey(gFrmプリント範囲.CntFP, 17)))
        host.Step_(Function() TestHost.Shown(Of FrmSK5121A_設定)() IsNot Nothing, Sub() act(TestHost.Shown(Of FrmSK5121A_設定)()))
    End Sub

    ''' <summary>After 設定: header cell 11 and gstrPrinterNm hold strName; the program ends.</summary>
    Private Shared Sub Shows(ByVal host As TestHost, ByVal strName As String)
        host.Step_(Function() TestHost.Shown(Of FrmSK5121A_設定)() Is Nothing,
                   Sub()
                       Assert.Equal({strName, strName}, {gFrmプリント範囲.CntHP.Controls(11).Text, gstrPrinterNm})
                       gFrmプリント範囲.Close()
                   End Sub)
        host.Run()
    End Sub

    <Fact>
    Public Sub F17_SavesPrinterReadBackOnNextStart_CancelChangesNothing()
        TestHost.WriteSettings(TestHost.MakeDatabase(ViewTests.Rows))
        Dim strDef As String = Path.Combine(TestHost.Dir, "INI", "SK5121_ﾊﾞｲﾔｰ別SKU分析.xml")
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Dim host As New TestHost
        Settings(host, Sub(frm)
                           frm.Controls.OfType(Of ComboBox)().Single().Text = "事務所プリンター"
                           CType(frm.AcceptButton, Button).PerformClick()
                       End Sub)
        Shows(host, "事務所プリンター")
        Dim strSaved As String = File.ReadAllText(strDef, sjis)
        Assert.Contains("<Xmlプリンター>事務所プリンター</Xmlプリンター>", strSaved)
        Assert.Contains("<Xmlタイトル>Dummy,", strSaved)

        ' Next start: read back from the file; キャンセル leaves header, printer and file as they were.
        host = New TestHost
        Settings(host, Sub(frm)
                           Dim cbo As ComboBox = frm.Controls.OfType(Of ComboBox)().Single()
                           Assert.Equal({"事務所プリンター", "事務所プリンター"}, {gFrmプリント範囲.CntHP.Controls(11).Text, cbo.Text})
                           cbo.Text = "別のプリンター"
                           CType(frm.CancelButton, Button).PerformClick()
                       End Sub)
        Shows(host, "事務所プリンター")
        Assert.Equal(strSaved, File.ReadAllText(strDef, sjis))
    End Sub

End Class
