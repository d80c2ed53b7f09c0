Option Strict Off
Option Explicit On

''' <summary>
''' プリント範囲（条件入力）画面。項目は画面定義（gudt項目Data）の位置に置き、入力・選択・キーを呼び出し元（mFrmSK5121）へイベントで知らせる。
''' </summary>
Public Class Frmプリント範囲

#Region " イベント・変数 "
    Public Event Frmプリント範囲_ShownGo()
    Public Event Frmプリント範囲_Disp_New_Go()
    Public Event Frmプリント範囲_Out(ByVal e As Integer)
    Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
    Public Event Frmプリント範囲_Lost(ByVal e As Integer)
    Public Event Frmプリント範囲_Got(ByVal e As Integer)
    Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
    Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
    Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)

    ''' <summary>
    ''' Fkey(1) to Fkey(24) say whether each function key may act; CntFP_cntFkey_Down ignores a key
    ''' whose flag is False, whether it comes from the keyboard or from CntFP.
    ''' </summary>
    Public Fkey(24) As Boolean
    ''' <summary>
    ''' F1 sets this to True. txt_Leave reads it before raising Lost, so the leave that follows F1
    ''' skips checking.
    ''' </summary>
    Public mblnChk_Cancel As Boolean
    ''' <summary>
    ''' This is True while Fncチェック reports an error, and both Enter handlers then keep showing
    ''' mstrErr instead of the item's memo.
    ''' </summary>
    Public mblnERR_On As Boolean
    Public glngIni担当者 As Long
    Public mstr画面定義_File As String
    ''' <summary>
    ''' The array is indexed by item number. Items 1 to 23 are read directly as gudt項目Data(intI).
    ''' </summary>
    Public gudt項目Data() As udt項目Data
    Public gudtチェックボックス項目Data() As udtボックス項目Data
    Public gudtラジオボックス項目Data() As udtボックス項目Data
    Public gudtCommandData() As udtCommandData
    Public mcnnMate As System.Data.OracleClient.OracleConnection
    Public gobjCommDB As clsCommDB.mclsCommDB

    Public gFrm店舗選択 As New Frm店舗選択
    Public gFrm部門選択 As New Frm部門選択
    Public gFrm仕入選択 As New Frm仕入選択
    Public gFrmメーカー選択 As New Frmメーカー選択
    Public gFrm季節選択 As New Frm季節選択

    ' 入力欄（項目番号ごと）。イベントの番号は From が項目番号、To が項目番号＋50
    Private mtxtFrom(23) As NnsTextBox.NnsTextBox
    ''' <summary>
    ''' Slots for items without a box stay Nothing, and every loop over 1 to 23 skips them.
    ''' </summary>
    Private mtxtTo(23) As NnsTextBox.NnsTextBox
    ' 選択ボタン 101～105 の項目番号と、選んだ名称を出すラベル
    Private ReadOnly mint選択項目() As Integer = {1, 6, 7, 8, 19}
    Private mlbl選択(4) As Label
    ''' <summary>
    ''' Group g (1 to 3) is at mrbn(g-1). Groups 1 and 2 have three buttons and group 3 has two.
    ''' </summary>
    Private mrbn()() As RadioButton
    Private mstrErr As String = ""
    ' 選択画面を開いた回数（ボタンのクリックで二重に開かないため）
    Private mintPicks As Integer
#End Region

#Region " 画面作成・初期値 "
    Private Sub Frmプリント範囲_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim intI As Integer
        ' Only these item numbers get text boxes. Any other item from 1 to 23 gets controls only
        ' if it has a selection button.
        mtxtFrom(1) = txt店舗From : mtxtTo(1) = txt店舗To
        mtxtFrom(3) = txt日付From
        mtxtFrom(6) = txt部門From : mtxtTo(6) = txt部門To
        mtxtFrom(11) = txt担当者From : mtxtTo(11) = txt担当者To
        mtxtFrom(14) = txtレポートFrom
        mtxtFrom(19) = txt季節From : mtxtTo(19) = txt季節To
        mtxtFrom(20) = txt年月日From : mtxtTo(20) = txt年月日To
        mrbn = New RadioButton()() {New RadioButton() {rbn1_1, rbn1_2, rbn1_3}, New RadioButton() {rbn2_1, rbn2_2, rbn2_3}, New RadioButton() {rbn3_1, rbn3_2}}
        mlbl選択(0) = lbl店舗NmFrom
        For intI = 1 To 4
            ' The new labels copy lbl店舗NmFrom's size so the names line up. They join Controls only
            ' in sub項目作成, and only when their item shows a button.
            mlbl選択(intI) = New Label With {.AutoSize = False, .Size = lbl店舗NmFrom.Size, .TextAlign = ContentAlignment.MiddleLeft}
        Next
        ' 担当者は設定の値から（F13 で替え、終了時に呼び出し元が書き戻す）
        glngIni担当者 = ModSK5121A_Main.glngIni担当者
        ' This loop needs mtxtFrom and mlbl選択 filled first. sub初期値 runs last because it reads the
        ' radio buttons and the labels.
        For intI = 1 To 23
            sub項目作成(intI)
        Next
        For intI = 1 To 3
            subラジオ作成(intI)
        Next
        sub初期値()
    End Sub

    ''' <summary>見出しを (PosX, PosY) に、その右に入力欄（フラグ 1）または選択ボタン（10・11）を置く。</summary>
    Private Sub sub項目作成(ByVal intI As Integer)
        Dim intX As Integer
        ' intK is 0 or more only for items 1, 6, 7, 8 and 19.
        Dim intK As Integer = Array.IndexOf(mint選択項目, intI)
        Dim txtBox As NnsTextBox.NnsTextBox
        With gudt項目Data(intI)
            ' A button is made only for a selection item whose flag is 10 or 11.
            Dim blnBtn As Boolean = intK >= 0 And (.mintFlag = 10 Or .mintFlag = 11)
            ' An item with neither a box nor a button gets nothing, not even its heading.
            If mtxtFrom(intI) Is Nothing And Not blnBtn Then Exit Sub
            If .mintFlag = 1 Or blnBtn Then subラベル(.mstrName.Trim, .mintPosX, .mintPosY, 130)
            intX = .mintPosX + 130
            For Each txtBox In New NnsTextBox.NnsTextBox() {mtxtFrom(intI), mtxtTo(intI)}
                If txtBox Is Nothing Then Continue For
                Dim blnFrom As Boolean = txtBox Is mtxtFrom(intI)
                ' The To box shows only when the flag is 1 and ToTxtFlag is 1. Hidden boxes still
                ' get Tag, MaxByte and handlers, but stay disabled.
                Dim blnShow As Boolean = .mintFlag = 1 And (blnFrom Or .mintToTxtFlag = 1)
                ' The Tag carries the item number, plus 50 for a To box, and the handlers take Tag
                ' Mod 50 to get the item back. For example, item 6's To box has Tag 56, and 56 Mod
                ' 50 = 6.
                txtBox.Tag = If(blnFrom, intI, intI + 50)
                txtBox.MaxByte = .mintNnsMaxByte
                txtBox.Visible = blnShow
                txtBox.Enabled = blnShow
                ' Tab order follows the row's Y: PosY*2 for From and PosY*2+1 for To. Rows are
                ' therefore tabbed top to bottom, with From before To.
                txtBox.TabIndex = .mintPosY * 2 + If(blnFrom, 0, 1)
                AddHandler txtBox.Enter, AddressOf txt_Enter
                AddHandler txtBox.Leave, AddressOf txt_Leave
                AddHandler txtBox.TextChanged, AddressOf txt_TextChanged
                AddHandler txtBox.KeyPress, AddressOf txt_KeyPress
                If Not blnShow Then Continue For
                If Not blnFrom Then
                    subラベル("～", intX, .mintPosY, 24)
                    intX += 24
                End If
                ' Width grows with MaxByte, counting at least 3. MaxByte 8 gives 8*10+16 = 96
                ' pixels, and MaxByte 2 gives 3*10+16 = 46.
                txtBox.SetBounds(intX, .mintPosY, Math.Max(.mintNnsMaxByte, 3) * 10 + 16, 22)
                intX += txtBox.Width + 4
            Next
            If blnBtn Then
                ' For example, item 19 is at intK 4, so its button gets Tag 105, which selects
                ' gFrm季節選択.
                Dim btnSel As New Button With {.Text = "選択", .Tag = 101 + intK}
                btnSel.TabIndex = .mintPosY * 2
                btnSel.SetBounds(intX, .mintPosY - 1, 80, 26)
                AddHandler btnSel.Enter, AddressOf btn_Enter
                AddHandler btnSel.Leave, AddressOf btn_Leave
                AddHandler btnSel.Click, AddressOf btn_Click
                Me.Controls.Add(btnSel)
                intX += 90
            End If
            ' 店舗名（lbl店舗NmFrom）は店舗の入力欄の横にも出す
            If intK >= 0 Then
                ' The label goes after the last control placed in the row. Labels 1 to 4 only join
                ' the form here, when the item has a button.
                mlbl選択(intK).Location = New Point(intX, .mintPosY)
                mlbl選択(intK).Visible = blnBtn Or .mintFlag = 1
                If blnBtn Then Me.Controls.Add(mlbl選択(intK))
            End If
        End With
    End Sub

    Private Sub subラベル(ByVal strText As String, ByVal intX As Integer, ByVal intY As Integer, ByVal intW As Integer)
        Dim lblNew As New Label With {.Text = strText, .AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
        lblNew.SetBounds(intX, intY, intW, 22)
        Me.Controls.Add(lblNew)
    End Sub

    ''' <summary>ラジオボックスの枠（見出し・位置・大きさ・表示）と各選択肢（位置・文字・表示）。</summary>
    Private Sub subラジオ作成(ByVal intG As Integer)
        Dim intK As Integer
        ' intG 1 to 3 picks grp1 to grp3.
        Dim grpBox As GroupBox = New GroupBox() {grp1, grp2, grp3}(intG - 1)
        With gudtラジオボックス項目Data(intG)
            grpBox.Text = .mstrGbxNm.Trim
            grpBox.SetBounds(.mintLocationX, .mintLocationY, .mintSizeWidth, .mintSizeHeight)
            grpBox.Visible = .mintFlag = 1
            grpBox.TabIndex = .mintLocationY * 2
        End With
        For intK = 0 To mrbn(intG - 1).Length - 1
            ' The array holds {visible, X, Y, text, initial check}, and indexes 0 to 4 are used
            ' here and in sub初期値.
            Dim objOpt() As Object = Fnc選択肢(intG, intK + 1)
            With mrbn(intG - 1)(intK)
                .Visible = objOpt(0)
                .Location = New Point(objOpt(1), objOpt(2))
                .Text = objOpt(3)
                ' The Tag is the 1-based choice number that the Rbn events carry.
                .Tag = intK + 1
                ' The handler is attached before sub初期値 sets Checked, so the initial choices also
                ' raise Rbn events.
                AddHandler .CheckedChanged, AddressOf rbn_CheckedChanged
            End With
        Next
    End Sub

    ''' <summary>ラジオボックス intG の選択肢 intK：表示, X, Y, 文字, 初期チェック。</summary>
    Private Function Fnc選択肢(ByVal intG As Integer, ByVal intK As Integer) As Object()
        With gudtラジオボックス項目Data(intG)
            Select Case intK
                Case 1 : Return New Object() {.mblnchkNm1Flag, .mintchkNm1_X, .mintchkNm1_Y, .mstrchkNm1, .mblnchkNm1_Chk}
                Case 2 : Return New Object() {.mblnchkNm2Flag, .mintchkNm2_X, .mintchkNm2_Y, .mstrchkNm2, .mblnchkNm2_Chk}
                ' Case Else serves choice 3 and any higher number.
                Case Else : Return New Object() {.mblnchkNm3Flag, .mintchkNm3_X, .mintchkNm3_Y, .mstrchkNm3, .mblnchkNm3_Chk}
            End Select
        End With
    End Function

    ''' <summary>項目の初期値：基準年月日はシステム日付、ほかは InitFrom / InitTo。</summary>
    Private Function FncInit(ByVal intI As Integer, ByVal blnTo As Boolean) As Long
        ' Item 3 (txt日付From) always starts at the system date, ignoring InitFrom.
        If intI = 3 Then Return gobjCommDB.mintSYSDATE
        ' For other items, InitFrom and InitTo are both the starting text and the allowed range
        ' that Fnc値 checks.
        Return If(blnTo, gudt項目Data(intI).mlngInitTo, gudt項目Data(intI).mlngInitFrom)
    End Function

    ''' <summary>日付（NoteFlag 2）は yyyy/MM/dd の形で出す。</summary>
    Private Function FncText(ByVal intI As Integer, ByVal lngValue As Long) As String
        ' For example, 12345678 becomes "1234/56/78".
        If gudt項目Data(intI).mintNoteFlag = 2 Then Return Format(lngValue, "0000/00/00")
        Return CStr(lngValue)
    End Function

    ''' <summary>すべての入力・選択を最初の値へ戻す。</summary>
    Private Sub sub初期値()
        Dim intI As Integer
        Dim intK As Integer
        For intI = 1 To 23
            ' Setting Text raises TextChanged, so each box reports Txtchg as it is reset.
            If mtxtFrom(intI) IsNot Nothing Then mtxtFrom(intI).Text = FncText(intI, FncInit(intI, False))
            If mtxtTo(intI) IsNot Nothing Then mtxtTo(intI).Text = FncText(intI, FncInit(intI, True))
        Next
        For intI = 1 To 3
            For intK = 0 To mrbn(intI - 1).Length - 1
                mrbn(intI - 1)(intK).Checked = Fnc選択肢(intI, intK + 1)(4)
            Next
        Next
        For intI = 0 To 4
            ' Every selection screen is cleared, and the cleared state is stored in its arrays, so
            ' F3 also drops list choices.
            Fnc選択Frm(101 + intI).subClear()
            mlbl選択(intI).Text = ""
        Next
        ' The check runs after the reset so that mblnERR_On and the store name match the initial
        ' values.
        subチェック()
    End Sub

    Private Sub Frmプリント範囲_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' Both events are raised on first show, while F3 raises only Disp_New_Go.
        RaiseEvent Frmプリント範囲_ShownGo()
        RaiseEvent Frmプリント範囲_Disp_New_Go()
    End Sub
#End Region

#Region " 入力欄・ボタン・ラジオのイベント "
    Private Sub txt_Enter(ByVal sender As Object, ByVal e As EventArgs)
        ' Got is raised before the memo is shown, so the caller reacts first.
        RaiseEvent Frmプリント範囲_Got(sender.Tag)
        subMsg(If(mblnERR_On, mstrErr, gudt項目Data(sender.Tag Mod 50).mstrMemo1.Trim))
        sender.SelectAll()
    End Sub

    Private Sub txt_Leave(ByVal sender As Object, ByVal e As EventArgs)
        ' F1（終了）のときは確認しない。呼び出し元の Lost が mblnChk_Cancel を戻すので先に覚える
        Dim blnCancel As Boolean = mblnChk_Cancel
        RaiseEvent Frmプリント範囲_Lost(sender.Tag)
        ' Every visible item is checked on each leave, not only the one just left.
        If Not blnCancel Then subチェック()
    End Sub

    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Frmプリント範囲_Txtchg(sender.Tag)
    End Sub

    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Enter is swallowed. After TxtIn it moves focus to the next tab stop, forward and
        ' wrapping, as Tab would.
        If e.KeyChar = vbCr Then
            e.Handled = True
            RaiseEvent Frmプリント範囲_TxtIn(sender.Tag)
            Me.SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub btn_Enter(ByVal sender As Object, ByVal e As EventArgs)
        ' マウスで来たときはクリックで知らせる（Got が選択画面を開けば、クリックでは開かない）
        If Control.MouseButtons = MouseButtons.None Then RaiseEvent Frmプリント範囲_Got(sender.Tag)
        ' The Tag is mapped back to the item. For example, Tag 102 gives mint選択項目(1) = item 6.
        subMsg(If(mblnERR_On, mstrErr, gudt項目Data(mint選択項目(sender.Tag - 101)).mstrMemo1.Trim))
    End Sub

    Private Sub btn_Leave(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Frmプリント範囲_Lost(sender.Tag)
    End Sub

    Private Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim intPicks As Integer = mintPicks
        RaiseEvent Frmプリント範囲_Got(sender.Tag)
        ' The screen opens only if no Got handler opened one during this click; a handler that
        ' calls, for example, Sub部門自由選択 raises mintPicks and so stops a second dialog.
        If mintPicks = intPicks Then sub自由選択(sender.Tag)
    End Sub

    Private Sub rbn_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' CheckedChanged also fires on the button that loses its check, but only the newly checked
        ' one is reported.
        If Not sender.Checked Then Exit Sub
        ' The group is known from the parent GroupBox's name, and any name other than grp1 or grp2
        ' goes to Rbn3.
        Select Case sender.Parent.Name
            Case "grp1" : RaiseEvent Frmプリント範囲_Rbn1Chg(sender.Tag)
            Case "grp2" : RaiseEvent Frmプリント範囲_Rbn2Chg(sender.Tag)
            Case Else : RaiseEvent Frmプリント範囲_Rbn3Chg(sender.Tag)
        End Select
    End Sub
#End Region

#Region " 入力チェック "
    ''' <summary>表示中の入力欄をすべて確かめ、誤りがあれば mblnERR_On とメッセージを出す。店舗名も出す。</summary>
    Private Sub subチェック()
        mstrErr = Fncチェック()
        ' An empty string means no error.
        mblnERR_On = mstrErr <> ""
        subMsg(mstrErr)
        If gudt項目Data(1).mintFlag = 1 Then
            Dim dRow As DataRow = Nothing
            ' The store name is looked up by gdtbTenpo's key only when the From text is all
            ' digits. Unknown or non-numeric codes clear the name.
            If FncNum(txt店舗From.Text) Then dRow = gdtbTenpo.Rows.Find(CInt(txt店舗From.Text))
            lbl店舗NmFrom.Text = If(dRow Is Nothing, "", dRow("NM").ToString())
        End If
    End Sub

    Private Function Fncチェック() As String
        Dim intI As Integer
        Dim lngFrom As Long
        Dim lngTo As Long
        Dim strMsg As String
        For intI = 1 To 23
            ' Items are checked in number order, and the first error found is the one returned.
            If mtxtFrom(intI) Is Nothing OrElse gudt項目Data(intI).mintFlag <> 1 Then Continue For
            strMsg = Fnc値(intI, mtxtFrom(intI), False, lngFrom)
            If strMsg = "" And gudt項目Data(intI).mintToTxtFlag = 1 And mtxtTo(intI) IsNot Nothing Then
                strMsg = Fnc値(intI, mtxtTo(intI), True, lngTo)
                ' From and To are compared only after both have parsed.
                If strMsg = "" And lngFrom > lngTo Then strMsg = "開始が終了より大きくなっています。"
            End If
            ' The item name is the prefix, without "*" and ":". For example, "*店舗:" gives "店舗："
            ' followed by the message.
            If strMsg <> "" Then Return Replace(Replace(gudt項目Data(intI).mstrName.Trim, "*", ""), ":", "") & "：" & strMsg
        Next
        Return ""
    End Function

    ''' <summary>数字だけ（日付は / を除いて）で、InitFrom～InitTo にあり、日付なら暦にある（または初期値）こと。</summary>
    Private Function Fnc値(ByVal intI As Integer, ByVal txtBox As TextBox, ByVal blnTo As Boolean, ByRef lngValue As Long) As String
        With gudt項目Data(intI)
            Dim blnDate As Boolean = .mintNoteFlag = 2
            ' Slashes are removed for dates, so "12345678" and "1234/56/78" both parse.
            Dim strText As String = If(blnDate, Replace(txtBox.Text, "/", ""), txtBox.Text)
            If Not FncNum(strText) Then Return If(blnDate, "日付が正しくありません。", "数字を入力してください。")
            lngValue = CLng(strText)
            If blnDate Then
                ' A date equal to its initial value is accepted even if it is not a calendar date.
                ' Any other value must parse as yyyy/MM/dd.
                If lngValue <> FncInit(intI, blnTo) And Not Date.TryParseExact(Format(lngValue, "0000/00/00"), "yyyy/MM/dd",
                    Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Nothing) Then Return "日付が正しくありません。"
                ' Valid dates are rewritten with slashes. Assigning only when the text differs
                ' avoids an extra TextChanged.
                If txtBox.Text <> FncText(intI, lngValue) Then txtBox.Text = FncText(intI, lngValue)
            End If
            ' The range also applies to dates, compared as the number yyyyMMdd.
            If lngValue < .mlngInitFrom Or lngValue > .mlngInitTo Then Return .mlngInitFrom & "～" & .mlngInitTo & " で入力してください。"
        End With
        Return ""
    End Function

    Private Function FncNum(ByVal strText As String) As Boolean
        ' The text must be 1 to 18 characters, all digits, so signs and spaces fail. Eighteen
        ' digits always fit in a Long, so CLng cannot overflow.
        Return strText <> "" AndAlso strText.Length <= 18 AndAlso strText.Trim("0123456789".ToCharArray()) = ""
    End Function

    Private Sub subMsg(ByVal strMsg As String)
        CntFP.mcntFPstrMsg = strMsg
        CntFP.cntsubFP_Disp(5)
    End Sub
#End Region

#Region " ファンクションキー "
    ''' <summary>Fkey(1～24) をキーパネルへ。(0) はパネル全体で、呼び出し元が決める。</summary>
    Public Sub subFkey_Function()
        Dim intI As Integer
        For intI = 1 To 24
            ' Each key flag is copied to CntFP, and the keys are then redrawn.
            CntFP.mcntFPintF_FUNC(intI) = Fkey(intI)
        Next
        CntFP.cntsubFP_Disp(1)
    End Sub

    Private Sub Frmプリント範囲_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' F1 to F24 map to 1 to 24. For example, F5 gives F5 - F1 + 1 = 5.
        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F24 Then
            e.Handled = True
            CntFP_cntFkey_Down(e.KeyCode - Keys.F1 + 1)
        End If
    End Sub

    ''' <summary>3 中止と 13 担当者はここで、ほかの使えるキーは呼び出し元（Out）で処理する。</summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        If Not Fkey(e) Then Exit Sub
        Select Case e
            Case 1
                ' F1 skips checking, and the flag it sets makes the next Leave skip checking too.
                mblnChk_Cancel = True
            Case 3
                ' F3 resets everything and raises Disp_New_Go instead of Out.
                sub初期値()
                RaiseEvent Frmプリント範囲_Disp_New_Go()
                Exit Sub
            Case 13
                sub担当者()
                Exit Sub
            Case Else
                ' Other keys check first, so mblnERR_On is current when the caller handles Out.
                subチェック()
        End Select
        RaiseEvent Frmプリント範囲_Out(e)
    End Sub

    ''' <summary>担当者コードを聞き、担当者マスターにあれば担当者を替える。</summary>
    Private Sub sub担当者()
        Dim frmIn As New Form With {.Name = "frm担当者", .Text = "担当者", .ClientSize = New Size(300, 90),
            .FormBorderStyle = FormBorderStyle.FixedDialog, .MaximizeBox = False, .MinimizeBox = False,
            .ShowInTaskbar = False, .StartPosition = FormStartPosition.CenterParent}
        Dim txtCd As New NnsTextBox.NnsTextBox With {.MaxByte = 5, .Location = New Point(130, 12), .Width = 80}
        Dim btnOK As New Button With {.Text = "ＯＫ", .DialogResult = DialogResult.OK, .Location = New Point(60, 50)}
        Dim btnCancel As New Button With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel, .Location = New Point(160, 50)}
        frmIn.Controls.AddRange(New Control() {New Label With {.Text = "担当者コード", .Location = New Point(20, 15)}, txtCd, btnOK, btnCancel})
        frmIn.AcceptButton = btnOK
        frmIn.CancelButton = btnCancel
        If frmIn.ShowDialog(Me) = DialogResult.OK Then
            ' The code must be all digits and found in gdtbTanto. Otherwise the message shows and
            ' glngIni担当者 keeps its value. Cancel changes nothing and shows nothing.
            If FncNum(txtCd.Text) AndAlso gdtbTanto.Rows.Find(CLng(txtCd.Text)) IsNot Nothing Then
                glngIni担当者 = CLng(txtCd.Text)
                ' For example, code 12 is shown as "00012".
                CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
                CntHP.mcntHP_Disp()
                subMsg("")
            Else
                subMsg("担当者が登録されていません。")
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmIn.Dispose()
    End Sub
#End Region

#Region " 選択画面 "
    Private Function Fnc選択Frm(ByVal intId As Integer) As Frm一覧選択
        ' 101 is 店舗, 102 部門, 103 仕入, 104 メーカー and 105 季節.
        Return New Frm一覧選択() {gFrm店舗選択, gFrm部門選択, gFrm仕入選択, gFrmメーカー選択, gFrm季節選択}(intId - 101)
    End Function

    ''' <summary>選択画面（101 店舗～105 季節）を開き、選んだ名称をボタンの横に出す。</summary>
    Private Sub sub自由選択(ByVal intId As Integer)
        ' The count rises before the dialog opens, so btn_Click can see that a screen opened
        ' during Got.
        mintPicks += 1
        With Fnc選択Frm(intId)
            .Fnc選択(Me)
            ' The label is set even after a cancel. It then shows the names from the last OK or
            ' clear, because mstr選択名称 keeps them.
            mlbl選択(intId - 101).Text = .mstr選択名称
        End With
    End Sub

    ''' <summary>
    ''' These let the caller open a screen itself, for example from its Got handler when a button
    ''' gets focus by keyboard.
    ''' </summary>
    Public Sub Sub店舗自由選択()
        sub自由選択(101)
    End Sub
    Public Sub Sub部門自由選択()
        sub自由選択(102)
    End Sub
    Public Sub Subメーカー自由選択()
        sub自由選択(104)
    End Sub
    Public Sub Sub季節自由選択()
        sub自由選択(105)
    End Sub
#End Region

End Class
