Option Strict Off

''' <summary>The key panel on the real forms.</summary>
Public Class PanelTests

    ''' <summary>Clicks key intKey of a key panel, as the mouse does.</summary>
    Friend Shared Sub ClickKey(ByVal pnl As cntFkeyPanel.cntFkeyPanel, ByVal intKey As Integer)
        ' Single throws unless exactly one button carries this number as its Tag. PerformClick
        ' raises Click only for an enabled, visible button, which is why a disabled key stays
        ' silent.
        pnl.Controls.OfType(Of Button)().Single(Function(b) CInt(b.Tag) = intKey).PerformClick()
    End Sub

    ''' <summary>Answers a picker when it shows: 全選択, ＯＫ.</summary>
    Friend Shared Sub PickAll(Of T As Form)(ByVal host As TestHost)
        ' Waits for a form of type T, then checks every entry with 全選択 and confirms through its
        ' AcceptButton.
        host.Step_(Function() TestHost.Shown(Of T)() IsNot Nothing,
                   Sub()
                       Dim frm As Form = TestHost.Shown(Of T)()
                       frm.Controls.OfType(Of Button)().Single(Function(b) b.Text = "全選択").PerformClick()
                       CType(frm.AcceptButton, Button).PerformClick()
                   End Sub)
        ' The empty action only holds later steps back until the picker has closed.
        host.Step_(Function() TestHost.Shown(Of T)() Is Nothing, Sub() Return)
    End Sub

    <Fact>
    Public Sub Click_EnabledKeyRaisesItsEvent_DisabledKeyNone()
        TestHost.WriteSettings(TestHost.MakeDatabase(ViewTests.Rows))
        Dim lstKeys As New List(Of Integer)
        Dim host As New TestHost
        PickAll(Of Frm店舗選択)(host)
        host.Step_(Function() True,
                   Sub()
                       ' The handler is attached inside a step because gFrmプリント範囲 is set only once
                       ' the program runs; e is the number of the clicked key.
                       AddHandler gFrmプリント範囲.CntFP.cntFkey_Down, Sub(e) lstKeys.Add(e)
                       ClickKey(gFrmプリント範囲.CntFP, 5)
                       ClickKey(gFrmプリント範囲.CntFP, 1)
                   End Sub)
        host.Run()
        Assert.Equal({1}, lstKeys)
    End Sub

    <Fact>
    Public Sub Modes5And6_ShowTheMessageAndProgressTheFormSets()
        TestHost.WriteSettings(TestHost.MakeDatabase(ViewTests.Rows))
        Dim Shows = Sub(strMsg As String, intMax As Integer, intValue As Integer)
                        Dim bar As ProgressBar = gFrmプリント範囲.CntFP.Controls.OfType(Of ProgressBar)().Single()
                        ' One array holds the first label's text and the bar's Maximum and Value,
                        ' so a mismatch shows all three.
                        Assert.Equal({strMsg, intMax, intValue}, {gFrmプリント範囲.CntFP.Controls.OfType(Of Label)().First().Text, bar.Maximum, bar.Value})
                    End Sub
        Dim host As New TestHost
        ViewTests.Start(host)
        host.Step_(Function() True,
                   Sub()
                       ' Text that is no valid date marks the entry wrong, so F12 is refused and
                       ' the bar stands at 0 of 20.
                       gFrmプリント範囲.txt日付From.Text = "2026/13/45"
                       TestHost.PressKey(gFrmプリント範囲, Keys.F12)
                       Shows("入力エラーがあります。訂正してから実行してください。", 20, 0)
                   End Sub)
        ViewTests.F12(host, "0", "99999")
        ' When the result view exists, the message is cleared and the bar stands full at 7 of 7.
        host.Step_(Function() ViewTests.View() IsNot Nothing, Sub() Shows("", 7, 7))
        ViewTests.Finish(host)
    End Sub

End Class
