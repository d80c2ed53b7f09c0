Option Strict Off
Option Explicit On

''' <summary>
''' 部門選択：部門マスター（gobjBumon）から選ぶ。
''' </summary>
Public Class Frm部門選択
    Inherits Frm一覧選択

    Public Structure udtBUMON_SET
        Public blnBSEL As Boolean
        Public intCd As Integer
    End Structure
    ''' <summary>
    ''' The number of department rows at the last OK or clear.
    ''' </summary>
    Public mintBumon_Max As Integer
    ''' <summary>
    ''' There is one entry per list row, in list order, and at least one element even when the list
    ''' is empty.
    ''' </summary>
    Public mudtBUMON_SET(0) As udtBUMON_SET

    Public Sub New()
        MyBase.New("部門選択")
    End Sub

    Protected Overrides Function FncList() As DataTable
        Return FncMaster(gobjBumon)
    End Function

    Protected Overrides Sub subSet(ByVal blnSel() As Boolean)
        Dim intI As Integer
        mintBumon_Max = blnSel.Length
        ReDim mudtBUMON_SET(Math.Max(mintBumon_Max - 1, 0))
        For intI = 0 To mintBumon_Max - 1
            mudtBUMON_SET(intI).blnBSEL = blnSel(intI)
            ' The code is read from the row with the same index as its check.
            mudtBUMON_SET(intI).intCd = mdtb.Rows(intI)(mstrCd)
        Next
    End Sub

End Class
