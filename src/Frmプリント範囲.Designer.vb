<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frmプリント範囲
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
        Me.CntHP = New cntHaedPanel.cntHeadPanel
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel
        Me.txt店舗From = New NnsTextBox.NnsTextBox
        Me.txt店舗To = New NnsTextBox.NnsTextBox
        Me.txt日付From = New NnsTextBox.NnsTextBox
        Me.txt部門From = New NnsTextBox.NnsTextBox
        Me.txt部門To = New NnsTextBox.NnsTextBox
        Me.txt担当者From = New NnsTextBox.NnsTextBox
        Me.txt担当者To = New NnsTextBox.NnsTextBox
        Me.txt季節From = New NnsTextBox.NnsTextBox
        Me.txt季節To = New NnsTextBox.NnsTextBox
        Me.txt年月日From = New NnsTextBox.NnsTextBox
        Me.txt年月日To = New NnsTextBox.NnsTextBox
        Me.txtレポートFrom = New NnsTextBox.NnsTextBox
        Me.lbl店舗NmFrom = New System.Windows.Forms.Label
        Me.rbn1_1 = New System.Windows.Forms.RadioButton
        Me.rbn1_2 = New System.Windows.Forms.RadioButton
        Me.rbn1_3 = New System.Windows.Forms.RadioButton
        Me.rbn2_1 = New System.Windows.Forms.RadioButton
        Me.rbn2_2 = New System.Windows.Forms.RadioButton
        Me.rbn2_3 = New System.Windows.Forms.RadioButton
        Me.rbn3_1 = New System.Windows.Forms.RadioButton
        Me.rbn3_2 = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        Me.CntHP.Location = New System.Drawing.Point(0, 0)
        Me.CntFP.Location = New System.Drawing.Point(0, 614)
        Me.ClientSize = New System.Drawing.Size(1013, 713)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.CntFP)
        Me.KeyPreview = True
        Me.Name = "Frmプリント範囲"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents txt店舗From As NnsTextBox.NnsTextBox
    Friend WithEvents txt店舗To As NnsTextBox.NnsTextBox
    Friend WithEvents txt日付From As NnsTextBox.NnsTextBox
    Friend WithEvents txt部門From As NnsTextBox.NnsTextBox
    Friend WithEvents txt部門To As NnsTextBox.NnsTextBox
    Friend WithEvents txt担当者From As NnsTextBox.NnsTextBox
    Friend WithEvents txt担当者To As NnsTextBox.NnsTextBox
    Friend WithEvents txt季節From As NnsTextBox.NnsTextBox
    Friend WithEvents txt季節To As NnsTextBox.NnsTextBox
    Friend WithEvents txt年月日From As NnsTextBox.NnsTextBox
    Friend WithEvents txt年月日To As NnsTextBox.NnsTextBox
    Friend WithEvents txtレポートFrom As NnsTextBox.NnsTextBox
    Friend WithEvents lbl店舗NmFrom As System.Windows.Forms.Label
    Friend WithEvents rbn1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn3_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn3_2 As System.Windows.Forms.RadioButton
End Class
