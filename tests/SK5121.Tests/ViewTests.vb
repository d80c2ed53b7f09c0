Option Strict Off
Imports System.Reflection

''' <summary>The result view: the grid of each run, F8 ＣＳＶ through the real file dialog.</summary>
Public Class ViewTests

    ' Store 1, department 1: buyer 11 sells 3, buyer 12 sells 5 on 2026-11-18; purchases 11-05; stock 10-31.
    Friend Const Rows As String =
        "INSERT INTO SYSTM VALUES (1, 4, 31); INSERT INTO TENPO VALUES (1, 1, '本店', 1); INSERT INTO BUMON VALUES (1, 1, 'トップス');" &
        "INSERT INTO TANTO VALUES (1, 11, '佐藤'); INSERT INTO TANTO VALUES (1, 12, '鈴木');" &
        "INSERT INTO SYOHN VALUES (1, 1, '品1', 1, 1, 1, 1, 11, 20261001); INSERT INTO SYOHN VALUES (1, 2, '品2', 1, 1, 1, 1, 12, 20261001);" &
        "INSERT INTO URTZM VALUES (1, 20261118, 1, 3, 1800, 3000, 2800, 200); INSERT INTO URTZM VALUES (1, 20261118, 2, 5, 2500, 5000, 5000, 0);" &
        "INSERT INTO SITZM VALUES (1, 20261105, 1, 10, 6000, 10000); INSERT INTO SITZM VALUES (1, 20261105, 2, 8, 4000, 8000);" &
        "INSERT INTO ZAITZ VALUES (1, 20261031, 2, 1, 500, 1000);"

    Friend Shared Function View() As Frmﾊﾞｲﾔｰ別SKU分析
        Return TestHost.Shown(Of Frmﾊﾞｲﾔｰ別SKU分析)()
    End Function

    ''' <summary>The SaveFileDialog's form.</summary>
    Private Shared Function Dialog() As Form
        ' The file dialog shows as a form of type DialogForm, and the latest visible one is taken.
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "DialogForm")
    End Function

    ''' <summary>Types a name into the dialog's file-name box and clicks Save.</summary>
    Private Shared Sub SaveAs(ByVal strName As String)
        ' The file-name box is the dialog's only ComboBox in DropDown style, and clicking its
        ' AcceptButton saves.
        Dialog().Controls.OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = strName
        CType(Dialog().AcceptButton, Button).PerformClick()
    End Sub

    ''' <summary>Presses a key after the step, so that a dialog it opens lets the steps run.</summary>
    Friend Shared Sub Press(ByVal frm As Form, ByVal key As Keys)
        ' BeginInvoke lets the current step return first, so the key is handled in a later message
        ' and a modal dialog it opens does not sit inside the step.
        frm.BeginInvoke(Sub() TestHost.PressKey(frm, key))
    End Sub

    ''' <summary>All stores (picker at start) and departments.</summary>
    Friend Shared Sub Start(ByVal host As TestHost)
        PanelTests.PickAll(Of Frm店舗選択)(host)
        ' The range dialog's button tagged 102 is clicked through BeginInvoke, and the department
        ' picker it leads to is then answered with all.
        host.Step_(Function() True, Sub() gFrmプリント範囲.BeginInvoke(Sub() gFrmプリント範囲.Controls.OfType(Of Button)().Single(Function(b) CInt(b.Tag) = 102).PerformClick()))
        PanelTests.PickAll(Of Frm部門選択)(host)
    End Sub

    ''' <summary>Base date 2026/11/18, buyers strFrom–strTo, F12 (once the result view's modal loop has ended).</summary>
    Friend Shared Sub F12(ByVal host As TestHost, ByVal strFrom As String, ByVal strTo As String)
        ' Waiting until the range dialog is the topmost visible form and the view is no longer
        ' modal keeps a second F12 from landing while the previous view is still closing.
        host.Step_(Function() Application.OpenForms.Cast(Of Form)().Last(Function(f) f.Visible) Is gFrmプリント範囲 AndAlso Not gFrmﾊﾞｲﾔｰ別SKU分析.Modal,
                   Sub()
                       gFrmプリント範囲.txt日付From.Text = "2026/11/18"
                       gFrmプリント範囲.txt担当者From.Text = strFrom
                       gFrmプリント範囲.txt担当者To.Text = strTo
                       Press(gFrmプリント範囲, Keys.F12)
                   End Sub)
    End Sub

    ''' <summary>F1 in the view, F1 in the range dialog, and run.</summary>
    Friend Shared Sub Finish(ByVal host As TestHost)
        host.Step_(Function() View() IsNot Nothing AndAlso Dialog() Is Nothing, Sub() Press(View(), Keys.F1))
        ' The range dialog's F1 is pressed only after the view has gone and its modal loop has
        ' ended, for the same reason as in F12.
        host.Step_(Function() View() Is Nothing AndAlso Not gFrmﾊﾞｲﾔｰ別SKU分析.Modal, Sub() Press(gFrmプリント範囲, Keys.F1))
        host.Run()
    End Sub

    Private Shared Function Grid(ByVal dgv As DataGridView) As String
        ' Each row becomes its first three formatted cells joined by spaces, with rows joined by
        ' "|". Formatted values keep thousands separators, such as 7,800.
        Return String.Join("|", dgv.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).FormattedValue & " " & r.Cells(1).FormattedValue & " " & r.Cells(2).FormattedValue))
    End Function

    <Fact>
    Public Sub SecondF12WithOtherConditionsShowsItsOwnRows()
        TestHost.WriteSettings(TestHost.MakeDatabase(Rows))
        Dim host As New TestHost
        Start(host)
        F12(host, "0", "99999")
        host.Step_(Function() View() IsNot Nothing,
                   Sub()
                       ' Both buyers appear, 鈴木 (12) before 佐藤 (11), with units sold taken from
                       ' their URTZM rows.
                       Assert.Equal("12 鈴木 5|11 佐藤 3", Grid(View().dgvMAIN))
                       ' The total row sums both buyers: 3 + 5 = 8 sold and 2,800 + 5,000 = 7,800
                       ' net sales.
                       Assert.Equal("合計 8 7,800", Grid(View().dgvTotal))
                       Dim st As DataGridViewCellStyle = View().dgvTotal.Rows(0).Cells(0).InheritedStyle
                       Assert.NotEqual(st.SelectionBackColor.ToArgb(), st.SelectionForeColor.ToArgb()) ' 合計 readable when selected
                       Press(View(), Keys.F1)
                   End Sub)
        F12(host, "11", "11")
        host.Step_(Function() View() IsNot Nothing,
                   Sub()
                       Assert.Equal("11 佐藤 3", Grid(View().dgvMAIN))
                       ' With the buyer range narrowed to 11, the rows and total come from this
                       ' run alone: 3 and 2,800, not the previous 8 and 7,800.
                       Assert.Equal("合計 3 2,800", Grid(View().dgvTotal))
                   End Sub)
        Finish(host)
    End Sub

    <Fact>
    Public Sub F8_WritesCsvKeepsFolder_CancelWrongNameUnwritableShowTheirMessages()
        TestHost.WriteSettings(TestHost.MakeDatabase(Rows))
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "sk5121_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strDir)
        Dim strFile As String = Path.Combine(strDir, "buyer.csv")
        Dim host As New TestHost
        ' F8, then ans gets the dialog; the view's message line afterwards
        Dim Answer = Sub(ans As Action(Of FileDialog), strMsg As String)
                         host.Step_(Function() View() IsNot Nothing AndAlso Dialog() Is Nothing, Sub() Press(View(), Keys.F8))
                         ' The FileDialog behind the dialog form is read from its private owner
                         ' field so its FileName and InitialDirectory can be checked.
                         host.Step_(Function() Dialog() IsNot Nothing, Sub() ans(Dialog().GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog())))
                         ' The message line is read only once the dialog and any message box are
                         ' gone.
                         host.Step_(Function() Dialog() Is Nothing AndAlso TestHost.MessageBoxShown() Is Nothing,
                                    Sub() Assert.Equal(strMsg, View().CntFP.Controls.OfType(Of Label)().First().Text))
                     End Sub
        Dim Cancel As Action(Of FileDialog) = Sub(dlg)
                                                  Assert.Equal(strDir, dlg.InitialDirectory)
                                                  CType(Dialog().CancelButton, Button).PerformClick()
                                              End Sub
        Start(host)
        F12(host, "0", "99999")
        Answer(Sub(dlg)
                   Assert.Equal("バイヤー別ＳＫＵ分析_SK5121.csv", dlg.FileName)
                   SaveAs(strFile)
               End Sub, "ＣＳＶ書き出しが終了しました。")
        Answer(Cancel, "キャンセルしました。")
        ' A name without .csv is refused, and no wrong.txt is written.
        Answer(Sub(dlg) SaveAs(Path.Combine(strDir, "wrong.txt")), "ＣＳＶファイル名が正しくありません。（拡張子 .csv）")
        host.Step_(Function() Dialog() Is Nothing, Sub() Press(View(), Keys.F8))
        ' /proc cannot take a new file, so writing fails and a message box appears instead of a
        ' message-line text.
        host.Step_(Function() Dialog() IsNot Nothing, Sub() SaveAs("/proc/sk5121.csv"))
        host.Step_(Function() TestHost.MessageBoxShown() IsNot Nothing,
                   Sub()
                       Assert.Equal("ファイルの書き込みでエラーが発生しました。", TestHost.MessageText(TestHost.MessageBoxShown()))
                       TestHost.MessageBoxShown().Close()
                   End Sub)
        Finish(host)
        ' The figures match Rows. 佐藤's 粗利高 1000 is 2,800 less 1,800, which is 35.7 % of 2,800. His
        ' stock of 7 and 4200 is 10 bought − 3 sold and 6000 − 1800. 鈴木's stock of 4 and 2000 is
        ' his opening 1 and 500, plus 8 and 4000 bought, less 5 and 2500 sold. 下代率 is cost over
        ' 上代, for example 6000/10000 = 60.0.
        Assert.Equal({"バイヤー別ＳＫＵ分析(SK5121)",
                      "ﾊﾞｲﾔｰ,名称,売数,実売高,粗利率,粗利高,消化率,オフ率,ロス高,在庫数,在庫高,在庫回転,下代率,仕入数,仕入高(上代),",
                      ",合計,8,7800,44.9,3500,38.9,2.5,200,11,6200,1.4,55.6,18,18000,",
                      "12,鈴木,5,5000,50.0,2500,50.0,0.0,0,4,2000,0.8,50.0,8,8000,",
                      "11,佐藤,3,2800,35.7,1000,30.0,6.7,200,7,4200,2.3,60.0,10,10000,"},
                     File.ReadAllLines(strFile, Text.Encoding.GetEncoding("Shift_JIS")))
        Assert.False(File.Exists(Path.Combine(strDir, "wrong.txt")))

        ' The next start's dialog opens in the folder kept in the settings.
        host = New TestHost
        Start(host)
        F12(host, "0", "99999")
        ' A fresh host starts the program again, and Cancel checks that InitialDirectory is still
        ' strDir, read back from the settings.
        Answer(Cancel, "キャンセルしました。")
        Finish(host)
    End Sub

End Class
