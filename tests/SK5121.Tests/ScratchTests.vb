Option Strict Off
Imports System.Data.OracleClient
Public Class ScratchTests
    <Fact>
    Public Sub Scratch()
        Dim strDb = TestHost.MakeDatabase(File.ReadAllText("/work/wt/agg/stubs/demo.sql"))
        Dim cnn As New OracleConnection("Data Source=" & strDb) : cnn.Open()
        Dim f As New Frm集計明細
        f.gcnnMate = cnn
        For intCase = 1 To 4
            f.subPara_new()
            f.gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_4) */ "
            f.gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_4) */ "
            f.gParaヒント(0).strHinto = " /*+ INDEX(syohn syohn_idx_4) */ "
            ReDim f.mudtTENPO_SET(1) : f.mudtTENPO_SET(0) = 1 : f.mudtTENPO_SET(1) = 2 : f.mintTENPO_Free_MAX = 2 : f.mblnTenpoFree = True
            f.gPara基本(3).blnWhereFlag = True
            f.gPara基本(34).intGroup = 0
            Select Case intCase
                Case 1
                    f.gPara基本(1).blnWhereFlag = True : f.gPara基本(1).lngFrom = 20261101 : f.gPara基本(1).lngTo = 20261101
                    f.gPara取得(51).blnGetFlag = True
                    For Each m In {1, 2, 3, 4, 11} : f.gPara明細(m).blnGetFlag = True : Next
                Case 2
                    f.gPara基本(1).blnWhereFlag = True : f.gPara基本(1).lngFrom = 0 : f.gPara基本(1).lngTo = 20261101
                    f.gPara取得(53).blnGetFlag = True
                    For Each m In {1, 2, 3} : f.gPara明細(m).blnGetFlag = True : Next
                Case 3
                    f.gPara基本(1).lngFrom = 20261101 : f.gPara基本(1).lngTo = 20261101
                    For Each n In {1, 3, 7, 8, 9, 10, 11, 12} : f.gPara取得(n).blnGetFlag = True : f.gPara取得(n).intTotal41 = If(n = 11, -1, 1) : Next
                    f.gPara取得(41).blnGetFlag = True
                    For Each m In {1, 2, 3} : f.gPara明細(m).blnGetFlag = True : Next
                Case 4
                    f.gPara基本(34).intGroup = -1
                    f.gPara基本(3).intGroup = 0 : f.gPara基本(10).intGroup = 1
                    f.gPara取得(68).blnGetFlag = True : f.gPara明細(13).blnGetFlag = True
            End Select
            f.ShowDialog()
            Console.WriteLine(GetType(Frm集計明細).GetField("mcmd", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f).CommandText)
            Console.WriteLine("case " & intCase & " cancel=" & f.gblnCancel & " where=" & f.mstrSQL_Where)
            Dim dt = f.gudtOutTable_1
            Console.WriteLine(String.Join(",", dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName & ":" & c.DataType.Name)))
            For Each r As DataRow In dt.Rows
                Console.WriteLine(String.Join(",", r.ItemArray.Select(Function(o) o.ToString() & "/" & o.GetType().Name)))
            Next
        Next
    End Sub
End Class
