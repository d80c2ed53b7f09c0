Option Strict Off
Option Explicit On

''' <summary>
''' 店舗マスター（TENPO）
''' </summary>
Public Class clsTenpo
    Inherits clsMaster

    Public Sub New()
        MyBase.New("TENPO")
    End Sub

    ''' <summary>
    ''' 店舗コード From～To の店舗を、コード（CD）とブロック（BUKACD）・名称（NM）で dtb へ読み込む。
    ''' </summary>
    Public Function FncBUKA_DataTable_Get(ByVal dtb As DataTable, ByVal lngFrom As Long, ByVal lngTo As Long) As Boolean
        ' BETWEEN includes both ends. If From is greater than To, no rows come back but the
        ' function still returns True.
        Return fncDataTable_Fill(dtb, "SELECT CD, BUKACD, NM FROM TENPO WHERE KAISYA = :kaisya AND CD BETWEEN :cdfrom AND :cdto ORDER BY CD",
                                 ":cdfrom", lngFrom, ":cdto", lngTo)
    End Function

End Class
