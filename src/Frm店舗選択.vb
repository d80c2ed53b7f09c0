Option Strict Off
Option Explicit On

''' <summary>
''' 店舗選択 -- SKELETON: declarations only
''' </summary>
Public Class Frm店舗選択
    Inherits System.Windows.Forms.Form

    Public Structure udtTENPO_SET
        Public blnTSEL As Boolean
        Public intCd As Integer
    End Structure
    Public mintTenpo_Max As Integer
    Public mudtTENPO_SET(0) As udtTENPO_SET
    Public mudtGROUP_SET(0) As udtGROUP_SET
    Public Structure udtGROUP_SET
        Public blnGSEL As Boolean
    End Structure

End Class
