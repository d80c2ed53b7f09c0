Option Strict Off
Option Explicit On
Imports System.Data.OracleClient

''' <summary>
''' システムマスター（SYSTM：会社別の期首月と締日）
''' </summary>
Public Class clsSystm
    Inherits clsMaster

    Public Structure udtSYSTM
        Public mintKAISYA As Integer
        Public mintHAJIME As Integer
        Public mintSIME As Integer
    End Structure

    ''' <summary>
    ''' Only element 0 is used. It carries the company code in and the results out.
    ''' </summary>
    Public mudtSYSTM(0) As udtSYSTM

    Public Sub New()
        MyBase.New("SYSTM")
    End Sub

    Public Sub subシステム_Clear_All()
        ' ReDim also clears mintKAISYA, so the company code must be set again before fncシステム_get
        ' is called.
        ReDim mudtSYSTM(0)
    End Sub

    ''' <summary>
    ''' mudtSYSTM(0).mintKAISYA の会社のレコードを読み込む。無いときは False。
    ''' </summary>
    Public Function fncシステム_get() As Boolean
        ' Unlike fncDataTable_Fill there is no Try here, so database errors reach the caller.
        Dim cmd As New OracleCommand("SELECT HAJIME, SIME FROM SYSTM WHERE KAISYA = :kaisya", mcnnMate)
        cmd.Parameters.AddWithValue(":kaisya", mudtSYSTM(0).mintKAISYA)
        Dim drd As OracleDataReader = cmd.ExecuteReader()
        ' Only the first row is read. A NULL in HAJIME or SIME makes CInt throw.
        fncシステム_get = drd.Read()
        If fncシステム_get Then
            mudtSYSTM(0).mintHAJIME = CInt(drd("HAJIME"))
            mudtSYSTM(0).mintSIME = CInt(drd("SIME"))
        End If
        drd.Close()
    End Function

End Class
