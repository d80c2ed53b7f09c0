Option Strict Off
Option Explicit On

''' <summary>
''' メーカー選択：メーカーマスター（gobjMaker）から選ぶ。
''' </summary>
Public Class Frmメーカー選択
    Inherits Frm一覧選択

    Public Structure udtmaker_SET
        Public blnSEL As Boolean
        Public intCd As Integer
    End Structure
    ''' <summary>
    ''' The number of list rows stored at the last OK or clear, 0 before either has happened.
    ''' </summary>
    Public mintmaker_Max As Integer
    ''' <summary>
    ''' There is one entry per list row, in list order. ReDim keeps at least one element, so with no
    ''' rows the array still has one default entry, and mintmaker_Max is 0.
    ''' </summary>
    Public mudtmaker_SET(0) As udtmaker_SET

    Public Sub New()
        MyBase.New("メーカー選択")
    End Sub

    Protected Overrides Function FncList() As DataTable
        Return FncMaster(gobjMaker)
    End Function

    Protected Overrides Sub subSet(ByVal blnSel() As Boolean)
        Dim intI As Integer
        mintmaker_Max = blnSel.Length
        ReDim mudtmaker_SET(Math.Max(mintmaker_Max - 1, 0))
        For intI = 0 To mintmaker_Max - 1
            mudtmaker_SET(intI).blnSEL = blnSel(intI)
            ' The code comes from the row with the same index, which relies on the list order
            ' matching mdtb's rows.
            mudtmaker_SET(intI).intCd = mdtb.Rows(intI)(mstrCd)
        Next
    End Sub

End Class
