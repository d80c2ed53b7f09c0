Option Strict Off
Option Explicit On

''' <summary>
''' 季節選択：名称マスター（gdtbsname）の季節（MAIN = 1）から選ぶ。
''' </summary>
Public Class Frm季節選択
    Inherits Frm一覧選択

    Public Structure udtKISETU_SET
        Public blnSEL As Boolean
        Public intCd As Integer
    End Structure
    ''' <summary>
    ''' The number of season rows at the last OK or clear.
    ''' </summary>
    Public mintKisetu_Max As Integer
    Public mudtKISETU_SET(0) As udtKISETU_SET

    Public Sub New()
        MyBase.New("季節選択")
    End Sub

    Protected Overrides Function FncList() As DataTable
        ' mstrCd is set before the base class builds the items, so both the item text and the
        ' stored codes come from SUB.
        mstrCd = "SUB"
        ' The rows with MAIN = 1 are sorted by SUB and copied into a new table, which fixes the
        ' list order.
        Return New DataView(gdtbsname, "MAIN = 1", "SUB", DataViewRowState.CurrentRows).ToTable()
    End Function

    Protected Overrides Sub subSet(ByVal blnSel() As Boolean)
        Dim intI As Integer
        mintKisetu_Max = blnSel.Length
        ReDim mudtKISETU_SET(Math.Max(mintKisetu_Max - 1, 0))
        For intI = 0 To mintKisetu_Max - 1
            mudtKISETU_SET(intI).blnSEL = blnSel(intI)
            ' The code is SUB from the row with the same index.
            mudtKISETU_SET(intI).intCd = mdtb.Rows(intI)(mstrCd)
        Next
    End Sub

End Class
