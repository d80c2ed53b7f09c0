Option Strict Off
Option Explicit On

''' <summary>
''' 設定 -- SKELETON: declarations only
''' </summary>
Public Class FrmSK5121A_設定
    Inherits System.Windows.Forms.Form
End Class
