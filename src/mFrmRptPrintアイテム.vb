Option Strict Off
Option Explicit On

''' <summary>
''' 帳票印刷 -- SKELETON: declarations only
''' </summary>
Public Class mFrmRptPrintアイテム
    Inherits System.Windows.Forms.Form
End Class
