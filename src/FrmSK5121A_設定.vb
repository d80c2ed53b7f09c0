Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports SK5121.ModSK5121A_Main

''' <summary>
''' 設定（F17）：この帳票のプリンターを選び、画面定義ファイルの Xmlプリンター に保存する。
''' </summary>
Public Class FrmSK5121A_設定

    Private mstrFile As String
    Private mXml画面定義 As mFrmSK5121.XmlData
    Private Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' One serializer for mFrmSK5121.XmlData is shared by Load and the OK button, and the file is
    ''' read and written as Shift_JIS text both ways.
    ''' </summary>
    Private serializer As New XmlSerializer(GetType(mFrmSK5121.XmlData))

    Private Sub FrmSK5121A_設定_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'インストール済みプリンター
        For Each strPrinter As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cboプリンター.Items.Add(strPrinter)
        Next
        '画面定義ファイルの現在のプリンター
        mstrFile = gstrAPL_PATH & gFrmプリント範囲.mstr画面定義_File
        ' The whole definition is read into mXml画面定義, and btnOK_Click serializes this same object
        ' back to the same path in mstrFile.
        Using sr As New StreamReader(mstrFile, Shift_JIS)
            mXml画面定義 = serializer.Deserialize(sr)
        End Using
        ' Setting Text instead of selecting an item lets a stored printer name show even when it
        ' is not among the installed printers.
        cboプリンター.Text = mXml画面定義.Xmlプリンター
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' 画面定義全体を書き戻すので、他の項目はそのまま残る
        mXml画面定義.Xmlプリンター = cboプリンター.Text
        ' False overwrites the file rather than appending to it.
        Using sw As New StreamWriter(mstrFile, False, Shift_JIS)
            serializer.Serialize(sw, mXml画面定義)
        End Using
        ' After the save, the chosen name also goes to gstrPrinterNm and into entry 11 of the
        ' calling form's CntHP, which is then redrawn.
        gstrPrinterNm = mXml画面定義.Xmlプリンター
        gFrmプリント範囲.CntHP.mcntHP_NAME(11) = gstrPrinterNm
        gFrmプリント範囲.CntHP.mcntHP_Disp()
        Me.Close()
    End Sub

    Private Sub btnキャンセル_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnキャンセル.Click
        Me.Close()
    End Sub

End Class
