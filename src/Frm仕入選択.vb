Option Strict Off
Option Explicit On

''' <summary>
''' 仕入先選択：仕入先マスター（gobjSiire）から選ぶ。
''' </summary>
Public Class Frm仕入選択
    Inherits Frm一覧選択

    Public Structure udtSiire_SET
        Public blnSEL As Boolean
        Public intCd As Integer
    End Structure
    ''' <summary>
    ''' The number of list rows at the last OK or clear, 0 before either.
    ''' </summary>
    Public mintSiire_Max As Integer
    ''' <summary>
    ''' There is one entry per list row, in list order, and at least one element even when the list
    ''' is empty.
    ''' </summary>
    Public mudtSiire_SET(0) As udtSiire_SET

    Public Sub New()
        MyBase.New("仕入先選択")
    End Sub

    Protected Overrides Function FncList() As DataTable
        Return FncMaster(gobjSiire)
    End Function

    Protected Overrides Sub subSet(ByVal blnSel() As Boolean)
        Dim intI As Integer
        mintSiire_Max = blnSel.Length
        ReDim mudtSiire_SET(Math.Max(mintSiire_Max - 1, 0))
        For intI = 0 To mintSiire_Max - 1
            mudtSiire_SET(intI).blnSEL = blnSel(intI)
            ' The code is read from the row with the same index, so the list and mdtb's rows must
            ' keep the same order.
            mudtSiire_SET(intI).intCd = mdtb.Rows(intI)(mstrCd)
        Next
    End Sub

End Class
