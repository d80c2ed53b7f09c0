Option Strict Off
Option Explicit On

Namespace cntHaedPanel

    ''' <summary>
    ''' 画面上部のヘッダー：0 タイトル、1 名称、2 バージョン、3～8 店舗・端末・担当者の見出しと値、11 プリンター
    ''' </summary>
    Public Class cntHeadPanel
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Twelve texts, indexed 0 to 11 as in the summary. Writing one changes nothing on screen
        ''' until mcntHP_Disp copies all of them to the labels.
        ''' </summary>
        Public mcntHP_NAME(11) As String
        Private mlblHP(11) As System.Windows.Forms.Label

        Public Sub New()
            Dim intI As Integer
            ' 各セルの位置と大きさ（X, Y, 幅, 高さ, 文字サイズ）
            Dim intPos(,) As Integer = {{10, 30, 600, 40, 20}, {10, 5, 400, 22, 11}, {870, 5, 140, 22, 9},
                                        {620, 30, 80, 20, 10}, {700, 30, 80, 20, 10},
                                        {620, 52, 80, 20, 10}, {700, 52, 80, 20, 10},
                                        {620, 74, 80, 20, 10}, {700, 74, 80, 20, 10},
                                        {0, 0, 0, 0, 9}, {0, 0, 0, 0, 9}, {790, 74, 220, 20, 9}}
            ' The width covers the rightmost cells: 870 + 140 and 790 + 220 both end at 1010.
            Me.Size = New Size(1014, 101)
            Me.BackColor = Color.FromArgb(0, 64, 128)
            For intI = 0 To 11
                mlblHP(intI) = New System.Windows.Forms.Label
                With mlblHP(intI)
                    .ForeColor = Color.White
                    .Location = New Point(intPos(intI, 0), intPos(intI, 1))
                    .Size = New Size(intPos(intI, 2), intPos(intI, 3))
                    .Font = New Font("IPAGothic", intPos(intI, 4))
                    ' Cells 9 and 10 have width 0, so their labels stay hidden even though
                    ' mcntHP_Disp still writes their texts.
                    .Visible = intPos(intI, 2) > 0
                End With
                Me.Controls.Add(mlblHP(intI))
            Next
            mcntHP_Init()
        End Sub

        ''' <summary>
        ''' Empties only the texts. The labels keep whatever mcntHP_Disp last put on them until it
        ''' is called again.
        ''' </summary>
        Public Sub mcntHP_Init()
            Dim intI As Integer
            For intI = 0 To 11
                mcntHP_NAME(intI) = ""
            Next
        End Sub

        Public Sub mcntHP_Disp()
            Dim intI As Integer
            For intI = 0 To 11
                mlblHP(intI).Text = mcntHP_NAME(intI)
            Next
        End Sub

    End Class

End Namespace
