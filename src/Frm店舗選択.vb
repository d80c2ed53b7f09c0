Option Strict Off
Option Explicit On

''' <summary>
''' 店舗選択：店舗（gdtbTenpo）から選ぶ。ブロック（BUKACD）ごとに、その店舗が選ばれているかを mudtGROUP_SET に持つ。
''' </summary>
Public Class Frm店舗選択
    Inherits Frm一覧選択

    Public Structure udtTENPO_SET
        Public blnTSEL As Boolean
        Public intCd As Integer
    End Structure
    ''' <summary>
    ''' The number of store rows at the last OK or clear.
    ''' </summary>
    Public mintTenpo_Max As Integer
    Public mudtTENPO_SET(0) As udtTENPO_SET
    ''' <summary>
    ''' There is one entry per distinct BUKACD, in order of first appearance in gdtbTenpo.
    ''' </summary>
    Public mudtGROUP_SET(0) As udtGROUP_SET
    Public Structure udtGROUP_SET
        Public blnGSEL As Boolean
    End Structure

    Public Sub New()
        MyBase.New("店舗選択")
    End Sub

    Protected Overrides Function FncList() As DataTable
        ' The list is gdtbTenpo itself, so its rows need CD, NM and BUKACD.
        Return gdtbTenpo
    End Function

    Protected Overrides Sub subSet(ByVal blnSel() As Boolean)
        Dim intI As Integer
        Dim intG As Integer
        ' The index of a BUKACD in this list is its group index.
        Dim lstBuka As New List(Of String)
        mintTenpo_Max = blnSel.Length
        ReDim mudtTENPO_SET(Math.Max(mintTenpo_Max - 1, 0))
        ' Groups are rebuilt from nothing on each store, and the first group reuses element 0.
        ReDim mudtGROUP_SET(0)
        For intI = 0 To mintTenpo_Max - 1
            mudtTENPO_SET(intI).blnTSEL = blnSel(intI)
            mudtTENPO_SET(intI).intCd = mdtb.Rows(intI)("CD")
            intG = lstBuka.IndexOf(mdtb.Rows(intI)("BUKACD").ToString())
            If intG < 0 Then
                lstBuka.Add(mdtb.Rows(intI)("BUKACD").ToString())
                intG = lstBuka.Count - 1
                ' The group array grows by one each time a new BUKACD appears.
                ReDim Preserve mudtGROUP_SET(intG)
            End If
            ' A group is selected if any of its stores is. For example, with BUKACD values 5, 5
            ' and 9 and only the third row checked, group 0 is False and group 1 is True.
            mudtGROUP_SET(intG).blnGSEL = mudtGROUP_SET(intG).blnGSEL Or blnSel(intI)
        Next
    End Sub

End Class
