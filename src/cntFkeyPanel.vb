Option Strict Off
Option Explicit On

Namespace cntFkeyPanel

    ''' <summary>
    ''' 画面下部のファンクションキー：２段×１２キー（13～24 が２段目）、メッセージ行、プログレスバー
    ''' </summary>
    Public Class cntFkeyPanel
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Index 0 is a master switch and 1 to 24 are the keys. A key works only when both index 0
        ''' and its own flag are True.
        ''' </summary>
        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""
        ' (0) 最大値 / (1) 値
        Public mcntFPintPbar(1) As Integer

        ''' <summary>
        ''' Carries the key number, 1 to 24.
        ''' </summary>
        Public Event cntFkey_Down(ByVal e As Integer)

        Private mlblKey(24) As System.Windows.Forms.Label
        Private mbtnKey(24) As System.Windows.Forms.Button
        Private mlblMsg As New System.Windows.Forms.Label
        Private mpbrBar As New System.Windows.Forms.ProgressBar

        Public Sub New()
            Dim intI As Integer
            Dim intX As Integer, intY As Integer
            Me.Size = New Size(1014, 99)
            Me.BackColor = Color.FromArgb(224, 224, 224)
            mlblMsg.Location = New Point(4, 2)
            mlblMsg.Size = New Size(800, 18)
            mlblMsg.ForeColor = Color.Red
            mpbrBar.Location = New Point(810, 2)
            mpbrBar.Size = New Size(200, 16)
            Me.Controls.Add(mlblMsg)
            Me.Controls.Add(mpbrBar)
            For intI = 1 To 24
                ' Twelve keys per row, 84 pixels apart. Key 13 gives (12 Mod 12) = 0, so it sits
                ' at x 4 on the second row. Key 12 sits at 4 + 11*84 = 928.
                intX = 4 + ((intI - 1) Mod 12) * 84
                intY = If(intI <= 12, 20, 58)
                mlblKey(intI) = New System.Windows.Forms.Label
                mlblKey(intI).Location = New Point(intX, intY)
                mlblKey(intI).Size = New Size(80, 12)
                mlblKey(intI).Font = New Font("IPAGothic", 7)
                mbtnKey(intI) = New System.Windows.Forms.Button
                ' Each key's label sits 12 pixels above its button.
                mbtnKey(intI).Location = New Point(intX, intY + 12)
                mbtnKey(intI).Size = New Size(80, 24)
                ' btnKey_Click reads the key number back from the Tag.
                mbtnKey(intI).Tag = intI
                ' Keeps the key buttons out of the tab order.
                mbtnKey(intI).TabStop = False
                AddHandler mbtnKey(intI).Click, AddressOf btnKey_Click
                Me.Controls.Add(mlblKey(intI))
                Me.Controls.Add(mbtnKey(intI))
            Next
            ' This only resets the arrays. The controls show nothing until cntsubFP_Disp(1) is
            ' called.
            mcntFP_Init()
        End Sub

        ''' <summary>
        ''' Resets the key settings and the message, but leaves mcntFPintPbar and the visible
        ''' controls as they are.
        ''' </summary>
        Public Sub mcntFP_Init()
            Dim intI As Integer
            For intI = 0 To 24
                mcntFPintF_FUNC(intI) = False
                mcntFPstrL_NAME(intI) = ""
                mcntFPstrB_NAME(intI) = ""
                mcntFPcolBColor(intI) = SystemColors.Control
                mcntFPcolFColor(intI) = Color.Black
            Next
            mcntFPstrMsg = ""
        End Sub

        ''' <summary>
        ''' 1 キー、5 メッセージ、6 プログレスバーを表示する。
        ''' </summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Dim intI As Integer
            ' Any other mode does nothing.
            Select Case intMode
                Case 1
                    For intI = 1 To 24
                        mlblKey(intI).Text = mcntFPstrL_NAME(intI)
                        mbtnKey(intI).Text = mcntFPstrB_NAME(intI)
                        mbtnKey(intI).BackColor = mcntFPcolBColor(intI)
                        mbtnKey(intI).ForeColor = mcntFPcolFColor(intI)
                        ' With Boolean operands, And is a logical AND, so a key is disabled when
                        ' either the master switch or its own flag is False.
                        mbtnKey(intI).Enabled = mcntFPintF_FUNC(0) And mcntFPintF_FUNC(intI)
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    ' Maximum is set before Value so that Value can be clamped into range. With a
                    ' maximum of 100, a value of 150 shows as 100, and a negative value shows as
                    ' 0.
                    mpbrBar.Maximum = Math.Max(mcntFPintPbar(0), 0)
                    mpbrBar.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpbrBar.Maximum)
            End Select
        End Sub

        Private Sub btnKey_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim intKey As Integer = CInt(CType(sender, System.Windows.Forms.Button).Tag)
            ' The flags are checked again at click time, because they may have changed since the
            ' last cntsubFP_Disp(1).
            If mcntFPintF_FUNC(0) And mcntFPintF_FUNC(intKey) Then
                RaiseEvent cntFkey_Down(intKey)
            End If
        End Sub

    End Class

End Namespace
