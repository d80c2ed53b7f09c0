Option Strict Off
Option Explicit On

''' <summary>
''' 名称マスター（SNAME：MAIN が種類、SUB がコード）
''' </summary>
Public Class clsSname
    Inherits clsMaster

    Public Sub New()
        MyBase.New("SNAME")
    End Sub

    Public Overrides Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
        ' Uses the fixed table SNAME rather than mstrTable. Sorting by MAIN then SUB keeps each
        ' kind's codes together.
        Return fncDataTable_Fill(dtb, "SELECT MAIN, SUB, NM FROM SNAME WHERE KAISYA = :kaisya ORDER BY MAIN, SUB")
    End Function

End Class
