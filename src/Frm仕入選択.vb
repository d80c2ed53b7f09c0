Option Strict Off
Option Explicit On

''' <summary>
''' 仕入選択 -- SKELETON: declarations only
''' </summary>
Public Class Frm仕入選択
    Inherits System.Windows.Forms.Form

    Public Structure udtSiire_SET
        Public blnSEL As Boolean
        Public intCd As Integer
    End Structure
    Public mintSiire_Max As Integer
    Public mudtSiire_SET(0) As udtSiire_SET

End Class
