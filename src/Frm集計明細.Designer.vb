<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm集計明細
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
        Me.components = New System.ComponentModel.Container
        Me.lblMsg = New System.Windows.Forms.Label
        Me.btn中止 = New System.Windows.Forms.Button
        Me.tmr集計 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        Me.tmr集計.Interval = 50
        Me.lblMsg.Location = New System.Drawing.Point(12, 12)
        Me.lblMsg.Size = New System.Drawing.Size(376, 40)
        Me.lblMsg.Name = "lblMsg"
        Me.btn中止.Location = New System.Drawing.Point(150, 60)
        Me.btn中止.Size = New System.Drawing.Size(100, 30)
        Me.btn中止.Name = "btn中止"
        Me.btn中止.Text = "中止"
        Me.ClientSize = New System.Drawing.Size(400, 100)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.btn中止)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Frm集計明細"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "集計明細"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents btn中止 As System.Windows.Forms.Button
    Friend WithEvents tmr集計 As System.Windows.Forms.Timer
End Class
