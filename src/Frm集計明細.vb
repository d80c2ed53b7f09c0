Option Strict Off
Option Explicit On

''' <summary>
''' 集計明細 -- SKELETON: declarations only
''' </summary>
Public Class Frm集計明細
    Inherits System.Windows.Forms.Form

    Public Structure udtParaヒント
        Public strHinto As String
    End Structure
    Public Structure udtPara基本
        Public blnWhereFlag As Boolean
        Public lngFrom As Long
        Public lngTo As Long
        Public intGroup As Integer
    End Structure
    Public Structure udtPara取得
        Public blnGetFlag As Boolean
        Public intTotal41 As Integer
    End Structure
    Public Structure udtPara明細
        Public blnGetFlag As Boolean
    End Structure

    Public gParaヒント(20) As udtParaヒント
    Public gPara基本(40) As udtPara基本
    Public gPara取得(70) As udtPara取得
    Public gPara明細(20) As udtPara明細

    Public gintDataTableNo As Integer
    Public gintBaraType As Integer
    Public gblnFrmDisp As Boolean
    Public gintTanaDate As Integer
    Public gblnTanaJanFlag As Boolean

    Public mudtTENPO_SET() As Long
    Public mintTENPO_Free_MAX As Integer
    Public mblnTenpoFree As Boolean
    Public mudtBUMON_SET() As Long
    Public mintBUMON_Free_MAX As Integer
    Public mblnBumonFree As Boolean
    Public mudtSIIRE_SET() As Long
    Public mintSIIRE_Free_MAX As Integer
    Public mblnSiireFree As Boolean
    Public mudtMAKER_SET() As Long
    Public mintMAKER_Free_MAX As Integer
    Public mblnMakerFree As Boolean
    Public mudtKISETU_SET() As Long
    Public mintKISETU_Free_MAX As Integer
    Public mblnKisetuFree As Boolean

    Public gcnnMate As System.Data.OracleClient.OracleConnection
    Public gudtOutTable_1 As New DataTable
    Public gblnCancel As Boolean
    Public mstrSQL_Where As String = ""

    Public Sub subPara_new()
    End Sub

End Class
