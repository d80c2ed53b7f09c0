Option Strict Off
Option Explicit On

''' <summary>
''' メーカー選択 -- SKELETON: declarations only
''' </summary>
Public Class Frmメーカー選択
    Inherits System.Windows.Forms.Form

    Public Structure udtmaker_SET
        Public blnSEL As Boolean
        Public intCd As Integer
    End Structure
    Public mintmaker_Max As Integer
    Public mudtmaker_SET(0) As udtmaker_SET

End Class
