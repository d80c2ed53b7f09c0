Option Strict Off
Option Explicit On
Imports SK5121.ModSK5121A_Main

''' <summary>
''' 帳票印刷：Rptバイヤー_Out を作成し、gintPrintType 1 プレビュー（F1 戻る、F5 印刷）、
''' 2 即印刷、3 ＰＤＦ書出し（gobjCommDB.mstrCSV_Write_File_Name）。2 と 3 は終われば閉じる。
''' </summary>
Public Class mFrmRptPrintアイテム

    Private Const F戻る As Integer = 1
    Private Const F印刷 As Integer = 5

    Private mrptOut As Rptバイヤー_Out
    ' 印字ＮＯ（印刷も書出しもせずに閉じたときは元に戻す）
    Private mintPrintSEQ_Old As Integer
    ''' <summary>
    ''' Set once anything has gone to the printer or to a PDF, so that FormClosed keeps the new
    ''' print number.
    ''' </summary>
    Private mblnPrinted As Boolean

    Private Sub mFrmRptPrintアイテム_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1 To Keys.F24    'F1～F24
                ' F1 becomes 1 and F5 becomes 5, the same numbers as F戻る and F印刷.
                CntFP_cntFkey_Down(e.KeyCode - Keys.F1 + 1)
        End Select
    End Sub

    Private Sub mFrmRptPrintアイテム_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.WaitCursor
        'プログレスバーは帳票がこのフォームのキーパネルに表示する
        gcntFP = CntFP
        CntFP.mcntFP_Init()
        Application.DoEvents()
        '印字ＮＯ（１→９９９→１）
        mintPrintSEQ_Old = gobjCommDB.mintPrintSEQ_999
        ' Set before the report runs. For example, 998 gives 999, and 999 Mod 999 + 1 gives 1.
        gobjCommDB.mintPrintSEQ_999 = mintPrintSEQ_Old Mod 999 + 1

        mrptOut = New Rptバイヤー_Out
        mrptOut.Run()
        Me.Cursor = Cursors.Default

        Select Case gintPrintType
            Case 1      'プレビュー
                Viewer1.Document = mrptOut.Document
                ' Index 0 acts as a master switch. CntFP_cntFkey_Down answers a key only when both
                ' it and the key's own entry are True, and it is set only here, so keys do nothing
                ' in modes 2 and 3.
                CntFP.mcntFPintF_FUNC(0) = True
                CntFP.mcntFPintF_FUNC(F戻る) = True
                CntFP.mcntFPstrL_NAME(F戻る) = "F" & CStr(F戻る)
                CntFP.mcntFPstrB_NAME(F戻る) = "戻る"
                CntFP.mcntFPcolBColor(F戻る) = System.Drawing.Color.LightCoral
                CntFP.mcntFPintF_FUNC(F印刷) = True
                CntFP.mcntFPstrL_NAME(F印刷) = "F" & CStr(F印刷)
                CntFP.mcntFPstrB_NAME(F印刷) = "印刷"
                CntFP.mcntFPcolBColor(F印刷) = gcolB即印字
                CntFP.mcntFPcolFColor(F印刷) = gcolF即印字
                CntFP.cntsubFP_Disp(1)
            Case 2      '即印刷
                ' If printing fails, Fnc印刷 has already shown its message and the form still
                ' closes; mblnPrinted stays False, so the print number is put back.
                Fnc印刷()
                Me.Close()
            Case 3      'ＰＤＦ
                Dim objPdf As New DataDynamics.ActiveReports.Export.Pdf.PdfExport
                objPdf.Export(mrptOut.Document, gobjCommDB.mstrCSV_Write_File_Name)
                mblnPrinted = True
                Me.Close()
        End Select
    End Sub

    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        If Not (CntFP.mcntFPintF_FUNC(0) And CntFP.mcntFPintF_FUNC(e)) Then Exit Sub
        Select Case e
            Case F戻る
                Me.Close()
            Case F印刷
                '印刷中メッセージ
                If gobjCommDB.FncGET_MSG(24, 24) = True Then CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                CntFP.cntsubFP_Disp(5)
                CntFP.Refresh()
                ' On failure the in-progress message stays, and only the message box from Fnc印刷 is
                ' shown.
                If Fnc印刷() Then
                    '印刷完了メッセージ
                    If gobjCommDB.FncGET_MSG(25, 25) = True Then CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                    CntFP.cntsubFP_Disp(5)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' 設定のプリンター（gstrPrinterNm、空なら既定のプリンター）へ印刷する。できなければメッセージを出して False。
    ''' </summary>
    Private Function Fnc印刷() As Boolean
        Try
            ' An empty name leaves PrinterSettings as it was created, which is the default
            ' printer.
            If gstrPrinterNm <> "" Then mrptOut.Document.Printer.PrinterName = gstrPrinterNm
            mrptOut.Document.Print()
            mblnPrinted = True
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    Private Sub mFrmRptPrintアイテム_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' One successful print in preview is enough to keep the number, even if the viewer is
        ' closed later without printing again.
        If Not mblnPrinted Then gobjCommDB.mintPrintSEQ_999 = mintPrintSEQ_Old
    End Sub

End Class
