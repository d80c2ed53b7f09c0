<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSK5121A_設定
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblプリンター = New System.Windows.Forms.Label
        Me.cboプリンター = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnキャンセル = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblプリンター.Location = New System.Drawing.Point(12, 18)
        Me.lblプリンター.Size = New System.Drawing.Size(80, 20)
        Me.lblプリンター.Text = "プリンター"
        Me.cboプリンター.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboプリンター.Location = New System.Drawing.Point(96, 15)
        Me.cboプリンター.Size = New System.Drawing.Size(300, 20)
        Me.cboプリンター.TabIndex = 0
        Me.btnOK.Location = New System.Drawing.Point(210, 55)
        Me.btnOK.Size = New System.Drawing.Size(90, 28)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnキャンセル.Location = New System.Drawing.Point(306, 55)
        Me.btnキャンセル.Size = New System.Drawing.Size(90, 28)
        Me.btnキャンセル.TabIndex = 2
        Me.btnキャンセル.Text = "キャンセル"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnキャンセル
        Me.ClientSize = New System.Drawing.Size(410, 95)
        Me.Controls.Add(Me.lblプリンター)
        Me.Controls.Add(Me.cboプリンター)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnキャンセル)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSK5121A_設定"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "設定"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblプリンター As System.Windows.Forms.Label
    Friend WithEvents cboプリンター As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnキャンセル As System.Windows.Forms.Button
End Class
