Option Strict Off

''' <summary>The key panel and header panel on the real forms.</summary>
Public Class PanelTests

    ''' <summary>Clicks key intKey of a key panel, as the mouse does.</summary>
    Friend Shared Sub ClickKey(ByVal pnl As cntFkeyPanel.cntFkeyPanel, ByVal intKey As Integer)
        pnl.Controls.OfType(Of Button)().Single(Function(b) CInt(b.Tag) = intKey).PerformClick()
    End Sub

    ''' <summary>Answers the store picker that opens with the range dialog: 全選択, ＯＫ.</summary>
    Friend Shared Sub PickAllStores(ByVal host As TestHost)
        host.Step_(Function() TestHost.Shown(Of Frm店舗選択)() IsNot Nothing,
                   Sub()
                       Dim frm As Form = TestHost.Shown(Of Frm店舗選択)()
                       frm.Controls.OfType(Of Button)().Single(Function(b) b.Text = "全選択").PerformClick()
                       CType(frm.AcceptButton, Button).PerformClick()
                   End Sub)
        host.Step_(Function() TestHost.Shown(Of Frm店舗選択)() Is Nothing, Sub() Return)
    End Sub

End Class
