Option Strict Off
Option Explicit On
Imports System.Text

Namespace Global.NnsTextBox

    ''' <summary>
    ''' 入力できるのは MaxByte バイト（Shift_JIS）までのテキストボックス
    ''' </summary>
    Public Class NnsTextBox
        Inherits System.Windows.Forms.TextBox

        ''' <summary>
        ''' Shared by every instance, so the encoding is looked up only once.
        ''' </summary>
        Private Shared mShift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
        ''' <summary>
        ''' Zero or less turns the limit off, because OnKeyPress only checks when MaxByte &gt; 0.
        ''' </summary>
        Public MaxByte As Integer = 0

        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            If MaxByte > 0 AndAlso Not Char.IsControl(e.KeyChar) Then
                ' Builds the text as it would be after the typed character replaces the selection.
                ' For example, with MaxByte 4 and text "ab" holding 2 bytes, a two-byte full-width
                ' character brings it to 4 and is kept. Typing 'c' after that would make 5 bytes,
                ' so that key is dropped. Control characters such as Backspace always pass.
                Dim strNew As String = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength).Insert(Me.SelectionStart, e.KeyChar)
                If mShift_JIS.GetByteCount(strNew) > MaxByte Then e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

    End Class

    Public Module ValueIsNull
    End Module

    Public Module IsNumeric_NNS
    End Module

    Public Module HenkanNumeric
    End Module

End Namespace
