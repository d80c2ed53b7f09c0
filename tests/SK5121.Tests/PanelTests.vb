Option Strict Off

''' <summary>The key panel and header panel on the real forms.</summary>
Public Class PanelTests

    ''' <summary>Clicks key intKey of a key panel, as the mouse does.</summary>
    Friend Shared Sub ClickKey(ByVal pnl As cntFkeyPanel.cntFkeyPanel, ByVal intKey As Integer)
        pnl.Controls.OfType(Of Button)().Single(Function(b) CInt(b.Tag) = intKey).PerformClick()
    End Sub

    ''' <summary>Answers a picker when it shows: 全選択, ＯＫ.</summary>
    Friend Shared Sub PickAll(Of T As Form)(ByVal host As TestHost)
        host.Step_(Function() TestHost.Shown(Of T)() IsNot Nothing,
                   Sub()
                       Dim frm As Form = TestHost.Shown(Of T)()
                       frm.Controls.OfType(Of Button)().Single(Function(b) b.Text = "全選択").PerformClick()
                       CType(frm.AcceptButton, Button).PerformClick()
                   End Sub)
        host.Step_(Function() TestHost.Shown(Of T)() Is Nothing, Sub() Return)
    End Sub

    ''' <summary>Answers the store picker that opens with the range dialog.</summary>
    Friend Shared Sub PickAllStores(ByVal host As TestHost)
        PickAll(Of Frm店舗選択)(host)
    End Sub

    Private Const Rows As String = "INSERT INTO SYSTM VALUES (1, 4, 31); INSERT INTO TENPO VALUES (1, 1, '本店', 1);"

    <Fact>
    Public Sub Click_EnabledKeyRaisesItsEvent_DisabledKeyNone()
        TestHost.WriteSettings(TestHost.MakeDatabase(Rows))
        Dim lstKeys As New List(Of Integer)
        Dim host As New TestHost
        PickAllStores(host)
        host.Step_(Function() True,
                   Sub()
                       AddHandler gFrmプリント範囲.CntFP.cntFkey_Down, Sub(e) lstKeys.Add(e)
                       ClickKey(gFrmプリント範囲.CntFP, 5)
                       ClickKey(gFrmプリント範囲.CntFP, 1)
                   End Sub)
        host.Run()
        Assert.Equal({1}, lstKeys)
    End Sub

End Class
