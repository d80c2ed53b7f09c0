Option Strict Off
Option Explicit On

''' <summary>
''' 選択画面の共通部分：コード＋名称のチェック付き一覧（店舗・部門・仕入先・メーカー・季節の選択が継承する）
''' </summary>
Public Class Frm一覧選択
    Inherits System.Windows.Forms.Form

    Private lstSel As New CheckedListBox
    Private WithEvents btnAll As New Button
    Private btnOK As New Button
    Private btnCancel As New Button
    ' 一覧の元（行の順が一覧の順）、コードの列名
    Protected mdtb As DataTable
    ''' <summary>
    ''' A derived class may change this in FncList, before the items are built; 季節 uses "SUB".
    ''' </summary>
    Protected mstrCd As String = "CD"
    ' 選ばれた名称（「、」区切り）
    Public mstr選択名称 As String = ""

    Public Sub New(ByVal strTitle As String)
        Me.Text = strTitle
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(380, 440)
        lstSel.SetBounds(10, 10, 360, 380)
        lstSel.CheckOnClick = True
        btnAll.Text = "全選択"
        btnAll.SetBounds(10, 400, 110, 30)
        btnOK.Text = "ＯＫ"
        btnOK.SetBounds(140, 400, 110, 30)
        btnOK.DialogResult = DialogResult.OK
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(260, 400, 110, 30)
        btnCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Me.Controls.AddRange(New Control() {lstSel, btnAll, btnOK, btnCancel})
    End Sub

    ''' <summary>一覧の元（CD 列 mstrCd と NM 列）。継承先が返す。</summary>
    Protected Overridable Function FncList() As DataTable
        Return New DataTable
    End Function

    ''' <summary>選択（一覧の順）を継承先の配列へ移す。</summary>
    Protected Overridable Sub subSet(ByVal blnSel() As Boolean)
    End Sub

    ''' <summary>マスターから読む一覧。</summary>
    Protected Function FncMaster(ByVal objMaster As clsMaster) As DataTable
        Dim dtb As New DataTable
        ' The company is set before the master's query runs.
        objMaster.mintKAISYA = gintIni会社
        objMaster.fncSQL_DataTable_Index_Get(dtb)
        Return dtb
    End Function

    ''' <summary>一覧を出して選ばせる。ＯＫで選択を配列へ移し True、キャンセルなら元の選択のまま False。</summary>
    Public Function Fnc選択(ByVal frmOwner As IWin32Window) As Boolean
        Dim intI As Integer
        ' The list is built only on the first call. A subClear before that sees zero items and
        ' stores empty arrays.
        If mdtb Is Nothing Then
            mdtb = FncList()
            For Each dRow As DataRow In mdtb.Rows
                ' The item text is "code  name", and item order equals mdtb's row order, which
                ' subStore and subSet depend on.
                lstSel.Items.Add(dRow(mstrCd) & "  " & dRow("NM"))
            Next
        End If
        ' The checks are saved so a cancel can restore them; with zero items the array is empty.
        Dim blnOld(lstSel.Items.Count - 1) As Boolean
        For intI = 0 To lstSel.Items.Count - 1
            blnOld(intI) = lstSel.GetItemChecked(intI)
        Next
        ' The same form is shown on every call and keeps its checks between showings.
        If Me.ShowDialog(frmOwner) = DialogResult.OK Then
            subStore()
            Return True
        End If
        For intI = 0 To lstSel.Items.Count - 1
            lstSel.SetItemChecked(intI, blnOld(intI))
        Next
        ' A cancel leaves the arrays and mstr選択名称 as they were after the last OK.
        Return False
    End Function

    ''' <summary>選択をすべて外す（中止）。</summary>
    Public Sub subClear()
        Dim intI As Integer
        For intI = 0 To lstSel.Items.Count - 1
            lstSel.SetItemChecked(intI, False)
        Next
        ' Storing after unchecking empties the name and sets every flag in the arrays to False.
        subStore()
    End Sub

    Private Sub subStore()
        Dim intI As Integer
        Dim blnSel(lstSel.Items.Count - 1) As Boolean
        mstr選択名称 = ""
        For intI = 0 To lstSel.Items.Count - 1
            blnSel(intI) = lstSel.GetItemChecked(intI)
            If blnSel(intI) Then mstr選択名称 &= If(mstr選択名称 = "", "", "、") & mdtb.Rows(intI)("NM")
        Next
        ' subSet runs after the names are built, both for OK and for subClear.
        subSet(blnSel)
    End Sub

    Private Sub btnAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAll.Click
        Dim intI As Integer
        For intI = 0 To lstSel.Items.Count - 1
            ' These checks take effect only if OK follows, because a cancel restores the earlier
            ' ones.
            lstSel.SetItemChecked(intI, True)
        Next
    End Sub

End Class
