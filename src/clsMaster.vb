Option Strict Off
Option Explicit On
Imports System.Data.OracleClient

''' <summary>
''' マスター（会社別の コード＋名称）。gobjTanto・gobjBumon・gobjSiire・gobjMaker などが使う。
''' </summary>
Public Class clsMaster

    ''' <summary>
    ''' These are not set by the constructor. They must be assigned before any query runs.
    ''' </summary>
    Public mcnnMate As OracleConnection
    Public mobjcommDB As clsCommDB.mclsCommDB
    Public mintKAISYA As Integer
    ''' <summary>
    ''' Concatenated directly into the SQL text, so it must be a table name.
    ''' </summary>
    Protected mstrTable As String

    Public Sub New(ByVal strTable As String)
        mstrTable = strTable
    End Sub

    ''' <summary>
    ''' 会社のコード（CD）と名称（NM）をコード順に dtb へ読み込む。
    ''' </summary>
    Public Overridable Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
        Return fncDataTable_Fill(dtb, "SELECT CD, NM FROM " & mstrTable & " WHERE KAISYA = :kaisya ORDER BY CD")
    End Function

    ''' <summary>
    ''' strSQL の結果を dtb へ読み込む。:kaisya のほかのパラメータは 名前, 値 の順に渡す。
    ''' </summary>
    Protected Function fncDataTable_Fill(ByVal dtb As DataTable, ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As Boolean
        Try
            Dim cmd As New OracleCommand(strSQL, mcnnMate)
            cmd.Parameters.AddWithValue(":kaisya", mintKAISYA)
            ' Extra parameters are read in name and value pairs. With no extras, UBound is -1 and
            ' the loop does not run. With four items the loop reads indexes 0 and 2. With three
            ' items the loop ends at 1, so only the first pair is used and the unpaired name is
            ' ignored.
            For intI As Integer = 0 To UBound(objPrm) - 1 Step 2
                cmd.Parameters.AddWithValue(objPrm(intI), objPrm(intI + 1))
            Next
            Dim dap As New OracleDataAdapter(cmd)
            ' Rows are added to whatever dtb already holds.
            dap.Fill(dtb)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
