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
        Me.grp1 = New System.Windows.Forms.GroupBox
        Me.grp2 = New System.Windows.Forms.GroupBox
        Me.grp3 = New System.Windows.Forms.GroupBox
        Me.rbn1_1 = New System.Windows.Forms.RadioButton
        Me.rbn1_2 = New System.Windows.Forms.RadioButton
        Me.rbn1_3 = New System.Windows.Forms.RadioButton
        Me.rbn2_1 = New System.Windows.Forms.RadioButton
        Me.rbn2_2 = New System.Windows.Forms.RadioButton
        Me.rbn2_3 = New System.Windows.Forms.RadioButton
        Me.rbn3_1 = New System.Windows.Forms.RadioButton
        Me.rbn3_2 = New System.Windows.Forms.RadioButton
        Me.grp1.SuspendLayout()
        Me.grp2.SuspendLayout()
        Me.grp3.SuspendLayout()
        Me.SuspendLayout()
        Me.CntHP.Location = New System.Drawing.Point(0, 0)
        Me.CntFP.Location = New System.Drawing.Point(0, 614)
        Me.txt店舗From.Name = "txt店舗From"
        Me.txt店舗To.Name = "txt店舗To"
        Me.txt日付From.Name = "txt日付From"
        Me.txt部門From.Name = "txt部門From"
        Me.txt部門To.Name = "txt部門To"
        Me.txt担当者From.Name = "txt担当者From"
        Me.txt担当者To.Name = "txt担当者To"
        Me.txt季節From.Name = "txt季節From"
        Me.txt季節To.Name = "txt季節To"
        Me.txt年月日From.Name = "txt年月日From"
        Me.txt年月日To.Name = "txt年月日To"
        Me.txtレポートFrom.Name = "txtレポートFrom"
        Me.lbl店舗NmFrom.Name = "lbl店舗NmFrom"
        Me.lbl店舗NmFrom.Size = New System.Drawing.Size(500, 22)
        Me.lbl店舗NmFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbn1_1.Name = "rbn1_1"
        Me.rbn1_1.Size = New System.Drawing.Size(140, 24)
        Me.grp1.Controls.Add(Me.rbn1_1)
        Me.rbn1_2.Name = "rbn1_2"
        Me.rbn1_2.Size = New System.Drawing.Size(140, 24)
        Me.grp1.Controls.Add(Me.rbn1_2)
        Me.rbn1_3.Name = "rbn1_3"
        Me.rbn1_3.Size = New System.Drawing.Size(140, 24)
        Me.grp1.Controls.Add(Me.rbn1_3)
        Me.rbn2_1.Name = "rbn2_1"
        Me.rbn2_1.Size = New System.Drawing.Size(140, 24)
        Me.grp2.Controls.Add(Me.rbn2_1)
        Me.rbn2_2.Name = "rbn2_2"
        Me.rbn2_2.Size = New System.Drawing.Size(140, 24)
        Me.grp2.Controls.Add(Me.rbn2_2)
        Me.rbn2_3.Name = "rbn2_3"
        Me.rbn2_3.Size = New System.Drawing.Size(140, 24)
        Me.grp2.Controls.Add(Me.rbn2_3)
        Me.rbn3_1.Name = "rbn3_1"
        Me.rbn3_1.Size = New System.Drawing.Size(140, 24)
        Me.grp3.Controls.Add(Me.rbn3_1)
        Me.rbn3_2.Name = "rbn3_2"
        Me.rbn3_2.Size = New System.Drawing.Size(140, 24)
        Me.grp3.Controls.Add(Me.rbn3_2)
        Me.grp1.Name = "grp1"
        Me.grp2.Name = "grp2"
        Me.grp3.Name = "grp3"
        Me.ClientSize = New System.Drawing.Size(1013, 713)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.txt店舗From)
        Me.Controls.Add(Me.txt店舗To)
        Me.Controls.Add(Me.txt日付From)
        Me.Controls.Add(Me.txt部門From)
        Me.Controls.Add(Me.txt部門To)
        Me.Controls.Add(Me.txt担当者From)
        Me.Controls.Add(Me.txt担当者To)
        Me.Controls.Add(Me.txt季節From)
        Me.Controls.Add(Me.txt季節To)
        Me.Controls.Add(Me.txt年月日From)
        Me.Controls.Add(Me.txt年月日To)
        Me.Controls.Add(Me.txtレポートFrom)
        Me.Controls.Add(Me.lbl店舗NmFrom)
        Me.Controls.Add(Me.grp1)
        Me.Controls.Add(Me.grp2)
        Me.Controls.Add(Me.grp3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.KeyPreview = True
        Me.Name = "Frmプリント範囲"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.grp1.ResumeLayout(False)
        Me.grp2.ResumeLayout(False)
        Me.grp3.ResumeLayout(False)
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
    Friend WithEvents grp1 As System.Windows.Forms.GroupBox
    Friend WithEvents grp2 As System.Windows.Forms.GroupBox
    Friend WithEvents grp3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbn1_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn1_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn1_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn3_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn3_2 As System.Windows.Forms.RadioButton
End Class
