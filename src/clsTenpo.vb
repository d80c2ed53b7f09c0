Option Strict Off
Option Explicit On
Imports System.Data.OracleClient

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
        Try
            Dim cmd As New OracleCommand("SELECT CD, BUKACD, NM FROM TENPO WHERE KAISYA = :kaisya AND CD BETWEEN :cdfrom AND :cdto ORDER BY CD", mcnnMate)
            cmd.Parameters.AddWithValue(":kaisya", mintKAISYA)
            cmd.Parameters.AddWithValue(":cdfrom", lngFrom)
            cmd.Parameters.AddWithValue(":cdto", lngTo)
            Dim dap As New OracleDataAdapter(cmd)
            dap.Fill(dtb)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
