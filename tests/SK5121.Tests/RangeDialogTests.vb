Option Strict Off

''' <summary>The print-range dialog as the host drives it: start and store choice, the entry check, F3, F13.</summary>
Public Class RangeDialogTests

    ''' <summary>
    ''' Three stores, the third with a different value in its last column, two operators with codes
    ''' 1 and 11, one season and two departments; the F13 test relies on 11 being a known code and
    ''' 77 not.
    ''' </summary>
    Private Const Rows As String =
        "INSERT INTO SYSTM VALUES (1, 3, 31);" &
        "INSERT INTO TENPO VALUES (1, 1, '本店', 1); INSERT INTO TENPO VALUES (1, 2, '駅前店', 1);" &
        "INSERT INTO TENPO VALUES (1, 3, '郊外店', 2);" &
        "INSERT INTO TANTO VALUES (1, 1, '管理者'); INSERT INTO TANTO VALUES (1, 11, '佐藤');" &
        "INSERT INTO SNAME VALUES (1, 1, 1, '春夏');" &
        "INSERT INTO BUMON VALUES (1, 1, 'トップス'); INSERT INTO BUMON VALUES (1, 2, 'ボトムス');"

    Private Shared Function Dlg() As Frmプリント範囲
        Return gFrmプリント範囲
    End Function

    ''' <summary>Runs act after the step (a modal form opened inside a step stops the timer under Mono).</summary>
    Private Shared Sub Later(ByVal act As Action)
        ' BeginInvoke queues act on the dialog's message loop, so it runs only after the current
        ' step has returned; the dialog's handle must already exist or BeginInvoke throws.
        Dlg.BeginInvoke(act)
    End Sub

    ''' <summary>Checks the given rows of the picker's list and presses OK.</summary>
    Private Shared Sub Choose(ByVal frm As Form, ParamArray intRows() As Integer)
        ' Row numbers are zero-based list indices; with none given, OK is pressed with nothing
        ' checked, which is how a test chooses no store.
        For Each intRow As Integer In intRows
            frm.Controls.OfType(Of CheckedListBox)().First().SetItemChecked(intRow, True)
        Next
        CType(frm.AcceptButton, Button).PerformClick()
    End Sub

    Private Shared Function Stores() As Frm店舗選択
        Return TestHost.Shown(Of Frm店舗選択)()
    End Function

    Private Shared Function HasStores() As Boolean
        Return Stores() IsNot Nothing
    End Function

    Private Shared Function NoPicker() As Boolean
        ' True once the dialog is shown again with no Frm一覧選択 list in front of it; steps use it to
        ' wait until a picker has closed.
        Return TestHost.Shown(Of Frm一覧選択)() Is Nothing AndAlso TestHost.Shown(Of Frmプリント範囲)() IsNot Nothing
    End Function

    ''' <summary>Types into a box and leaves it for the next one, as a user does.</summary>
    Private Shared Sub Enter_(ByVal txt As TextBox, ByVal strText As String)
        ' Focusing the box first means its leave handling runs when focus moves on.
        txt.Focus()
        txt.Text = strText
        ' Two moves make focus leave the box whatever it is: when txt is txt担当者To the second move
        ' leaves it, when it is txt季節From the first one does.
        Dlg.txt担当者To.Focus()
        Dlg.txt季節From.Focus()
    End Sub

    <Fact>
    Public Sub Start_OpensStorePicker_ShowsChosenStoresAndEntries_ItemButtonOpensDepartments()
        TestHost.WriteSettings(TestHost.MakeDatabase(Rows))
        Dim host As New TestHost
        ' Rows 0 and 1 give 本店 and 駅前店, which the label then joins with 、.
        host.Step_(AddressOf HasStores,
                   Sub() Choose(Stores(), 0, 1))
        host.Step_(AddressOf NoPicker,
                   Sub()
                       Assert.Equal("本店、駅前店", Dlg.lbl店舗NmFrom.Text)
                       With Dlg.gFrm店舗選択
                           ' In the store set, index 1 is selected and index 2, holding code 3, is
                           ' not; of the two groups only the first is selected.
                           Assert.Equal(3, .mintTenpo_Max)
                           Assert.True(.mudtTENPO_SET(1).blnTSEL)
                           Assert.False(.mudtTENPO_SET(2).blnTSEL)
                           Assert.Equal(3, .mudtTENPO_SET(2).intCd)
                           Assert.Equal(2, .mudtGROUP_SET.Length)
                           Assert.True(.mudtGROUP_SET(0).blnGSEL)
                           Assert.False(.mudtGROUP_SET(1).blnGSEL)
                       End With
                       ' Shown boxes, then hidden ones: every box holds its first value.
                       Dim txtAll() As TextBox = {Dlg.txt日付From, Dlg.txt担当者From, Dlg.txt担当者To, Dlg.txt季節From, Dlg.txt季節To,
                                                  Dlg.txt年月日From, Dlg.txt年月日To, Dlg.txt店舗From, Dlg.txt店舗To, Dlg.txtレポートFrom}
                       ' The date box shows mintSYSDATE through the mask 0000/00/00, so 12345678
                       ' would read 1234/56/78; the rest are each box's first value in the order
                       ' of txtAll.
                       Assert.Equal(Format(gobjCommDB.mintSYSDATE, "0000/00/00") & ",0,99999,0,9999,0000/00/00,9999/99/99,0,99999,999",
                                    String.Join(",", txtAll.Select(Function(t) t.Text)))
                       Assert.Equal("TTTTTTTFFF", String.Concat(txtAll.Select(Function(t) If(t.Visible, "T", "F"))))
                       Assert.True(Dlg.rbn1_1.Checked And Dlg.rbn2_1.Checked And Dlg.rbn3_2.Checked)
                       Assert.Equal("ﾜｰｽﾄ(0含)", Dlg.rbn1_3.Text)
                       ' With Option Strict Off, b.Tag = 102 compares the boxed Tag late-bound.
                       ' The click goes through Later because it opens the department picker
                       ' modally.
                       Later(AddressOf Dlg.Controls.OfType(Of Button)().First(Function(b) b.Tag = 102).PerformClick)
                   End Sub)
        host.Step_(Function() TestHost.Shown(Of Frm部門選択)() IsNot Nothing,
                   Sub() Choose(TestHost.Shown(Of Frm部門選択)(), 1))
        host.Step_(AddressOf NoPicker,
                   Sub()
                       With Dlg.gFrm部門選択
                           Assert.Equal(2, .mintBumon_Max)
                           Assert.False(.mudtBUMON_SET(0).blnBSEL)
                           Assert.True(.mudtBUMON_SET(1).blnBSEL And .mudtBUMON_SET(1).intCd = 2)
                       End With
                       Assert.Contains(Dlg.Controls.OfType(Of Label)(), Function(l) l.Text = "ボトムス")
                       ' F1 leaves the dialog, letting host.Run return.
                       TestHost.PressKey(Dlg, Keys.F1)
                   End Sub)
        host.Run()
    End Sub

    <Fact>
    Public Sub F12_RefusedWithMessage17WhileAnEntryIsWrong_AndReopensStorePickerWithoutStores()
        TestHost.WriteSettings(TestHost.MakeDatabase(Rows))
        Dim strMsg17 As String = "入力エラーがあります。訂正してから実行してください。"
        Dim host As New TestHost
        host.Step_(AddressOf HasStores,
                   Sub() Choose(Stores()))
        host.Step_(AddressOf NoPicker,
                   Sub()
                       ' Each case gives a box, a wrong text and a fragment the panel message must
                       ' contain after leaving the box.
                       For Each wrong As Object() In {New Object() {Dlg.txt担当者From, "ab", "数字"},
                                                      New Object() {Dlg.txt日付From, "2026/02/30", "日付"},
                                                      New Object() {Dlg.txt年月日To, "20261301", "日付"},
                                                      New Object() {Dlg.txt季節To, "10000", "9999"}}
                           ' wrong is an Object array, so Text is read late-bound; the old value
                           ' is kept to undo the case.
                           Dim strOld As String = wrong(0).Text
                           Enter_(wrong(0), wrong(1))
                           Assert.True(Dlg.mblnERR_On, wrong(1))
                           Assert.Contains(wrong(2), Dlg.CntFP.mcntFPstrMsg)
                           ' While the error flag is on, F12 is refused and the panel message
                           ' becomes strMsg17.
                           TestHost.PressKey(Dlg, Keys.F12)
                           Assert.Equal(strMsg17, Dlg.CntFP.mcntFPstrMsg)
                           ' Putting the old text back must clear the flag, so each case starts
                           ' from an error-free dialog.
                           Enter_(wrong(0), strOld)
                           Assert.False(Dlg.mblnERR_On, strOld)
                       Next
                       ' From greater than To; a date typed without slashes is shown yyyy/MM/dd.
                       Enter_(Dlg.txt担当者From, "12")
                       ' 12 to 11 is a From greater than To; making To 12, equal to From, clears
                       ' the error.
                       Enter_(Dlg.txt担当者To, "11")
                       Assert.True(Dlg.mblnERR_On)
                       Enter_(Dlg.txt担当者To, "12")
                       Enter_(Dlg.txt年月日From, "20261105")
                       Assert.False(Dlg.mblnERR_On)
                       Assert.Equal("2026/11/05", Dlg.txt年月日From.Text)
                       ' Typed but not yet left: F12 checks it too.
                       Dlg.txt季節From.Text = "x"
                       TestHost.PressKey(Dlg, Keys.F12)
                       Assert.Equal(strMsg17, Dlg.CntFP.mcntFPstrMsg)
                       Dlg.txt季節From.Text = "0"
                       ' Entries are valid now, but no store is chosen: F12 shows a modal message
                       ' box, so it is pressed through Later.
                       Later(Sub() TestHost.PressKey(Dlg, Keys.F12))
                   End Sub)
        host.Step_(Function() TestHost.MessageBoxShown() IsNot Nothing,
                   Sub()
                       Assert.Equal("店舗が選択されていません。", TestHost.MessageText(TestHost.MessageBoxShown()))
                       TestHost.MessageBoxShown().Close()
                   End Sub)
        ' After the message box closes, the store picker opens again; row 2 is 郊外店.
        host.Step_(AddressOf HasStores,
                   Sub() Choose(Stores(), 2))
        host.Step_(AddressOf NoPicker,
                   Sub()
                       Assert.Equal("郊外店", Dlg.lbl店舗NmFrom.Text)
                       TestHost.PressKey(Dlg, Keys.F1)
                   End Sub)
        host.Run()
    End Sub

    <Fact>
    Public Sub F3_PutsEveryEntryBackAndReopensStorePicker()
        TestHost.WriteSettings(TestHost.MakeDatabase(Rows))
        ' The settings file gets operator 00012 before the program starts, so the check after Run
        ' can see whether F3 or F1 changed it.
        IniOperator("00012")
        Dim host As New TestHost
        host.Step_(AddressOf HasStores,
                   Sub() Choose(Stores(), 0))
        host.Step_(AddressOf NoPicker,
                   Sub()
                       ' Boxes, both radio groups and a left error in txt季節To are all changed
                       ' before F3.
                       Enter_(Dlg.txt日付From, "2026/01/01")
                       Enter_(Dlg.txt担当者From, "11")
                       Dlg.rbn1_2.Checked = True
                       Dlg.rbn3_1.Checked = True
                       Enter_(Dlg.txt季節To, "x")
                       Assert.True(Dlg.mblnERR_On)
                       ' F3 reopens the store picker modally, hence Later.
                       Later(Sub() TestHost.PressKey(Dlg, Keys.F3))
                   End Sub)
        host.Step_(AddressOf HasStores,
                   Sub()
                       ' Each touched box is back at its first value, and the flag, the store
                       ' label and the store selection are cleared.
                       Assert.Equal(Format(gobjCommDB.mintSYSDATE, "0000/00/00") & ",0,9999", Dlg.txt日付From.Text & "," & Dlg.txt担当者From.Text & "," & Dlg.txt季節To.Text)
                       Assert.True(Dlg.rbn1_1.Checked And Dlg.rbn3_2.Checked)
                       Assert.False(Dlg.mblnERR_On)
                       Assert.Equal("", Dlg.lbl店舗NmFrom.Text)
                       Assert.False(Dlg.gFrm店舗選択.mudtTENPO_SET(0).blnTSEL)
                       Assert.Empty(Stores().Controls.OfType(Of CheckedListBox)().First().CheckedItems)
                       ' Closing without OK returns to the dialog, which NoPicker then waits for.
                       Stores().Close()
                   End Sub)
        host.Step_(AddressOf NoPicker, Sub() TestHost.PressKey(Dlg, Keys.F1))
        host.Run()
        ' F1 without F13 keeps the operator.
        Assert.Equal("00012", IniOperator())
    End Sub

    ''' <summary>The operator in the settings; strSet replaces it first.</summary>
    Private Shared Function IniOperator(Optional ByVal strSet As String = Nothing) As String
        ' The settings live in INI/初期設定.xml under TestHost.Dir and are read and written as
        ' Shift_JIS.
        Dim strFile As String = Path.Combine(TestHost.Dir, "INI", "初期設定.xml")
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        ' Replace changes every <Xml担当者> element holding only digits; when none exists the file is
        ' written back unchanged.
        If strSet IsNot Nothing Then File.WriteAllText(strFile, Text.RegularExpressions.Regex.Replace(File.ReadAllText(strFile, sjis), "<Xml担当者>\d*<", "<Xml担当者>" & strSet & "<"), sjis)
        Return Text.RegularExpressions.Regex.Match(File.ReadAllText(strFile, sjis), "<Xml担当者>(\d*)<").Groups(1).Value
    End Function

    Private Shared Function CodeBox() As Form
        ' The operator-code box is found by its Name, the last visible one if several are open.
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.Name = "frm担当者")
    End Function

    Private Shared Sub AnswerCode(ByVal strCode As String)
        ' The code goes into the box's first TextBox and is confirmed with its AcceptButton.
        CodeBox().Controls.OfType(Of TextBox)().First().Text = strCode
        CType(CodeBox().AcceptButton, Button).PerformClick()
    End Sub

    <Fact>
    Public Sub F13_TakesOnlyAKnownOperatorCode_AndF1SavesIt()
        TestHost.WriteSettings(TestHost.MakeDatabase(Rows))
        IniOperator("00001")
        Dim host As New TestHost
        host.Step_(AddressOf HasStores,
                   Sub() Stores().Close())
        host.Step_(AddressOf NoPicker,
                   Sub()
                       ' Slot 8 of the header panel's names shows the operator as five digits.
                       Assert.Equal("00001", Dlg.CntHP.mcntHP_NAME(8))
                       ' F13 opens the code box modally, so it goes through Later.
                       Later(Sub() TestHost.PressKey(Dlg, Keys.F13))
                   End Sub)
        ' 11 is a TANTO code in Rows; the dialog shows it padded to 00011.
        host.Step_(Function() CodeBox() IsNot Nothing, Sub() AnswerCode("11"))
        host.Step_(Function() CodeBox() Is Nothing,
                   Sub()
                       Assert.Equal("00011", Dlg.CntHP.mcntHP_NAME(8))
                       Later(Sub() TestHost.PressKey(Dlg, Keys.F13))
                   End Sub)
        ' 77 is no TANTO code, so it is refused and both the shown code and glngIni担当者 keep 11.
        host.Step_(Function() CodeBox() IsNot Nothing, Sub() AnswerCode("77"))
        host.Step_(Function() CodeBox() Is Nothing,
                   Sub()
                       Assert.Equal("00011", Dlg.CntHP.mcntHP_NAME(8))
                       Assert.Equal(11L, Dlg.glngIni担当者)
                       TestHost.PressKey(Dlg, Keys.F1)
                   End Sub)
        host.Run()
        ' F1 wrote the operator chosen by F13 back to the settings file.
        Assert.Equal("00011", IniOperator())
    End Sub

End Class
