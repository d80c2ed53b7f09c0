Option Strict Off
Option Explicit On

''' <summary>
''' 部門選択 -- SKELETON: declarations only
''' </summary>
Public Class Frm部門選択
    Inherits System.Windows.Forms.Form

    Public Structure udtBUMON_SET
        Public blnBSEL As Boolean
        Public intCd As Integer
    End Structure
    Public mintBumon_Max As Integer
    Public mudtBUMON_SET(0) As udtBUMON_SET

End Class
