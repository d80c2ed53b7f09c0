Option Strict Off
Option Explicit On

''' <summary>
''' 季節選択 -- SKELETON: declarations only
''' </summary>
Public Class Frm季節選択
    Inherits System.Windows.Forms.Form

    Public Structure udtKISETU_SET
        Public blnSEL As Boolean
        Public intCd As Integer
    End Structure
    Public mintKisetu_Max As Integer
    Public mudtKISETU_SET(0) As udtKISETU_SET

End Class
