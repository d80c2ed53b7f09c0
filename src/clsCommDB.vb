Option Strict Off
Option Explicit On
Imports System.Data.OracleClient
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

Namespace clsCommDB

    ''' <summary>
    ''' 共通処理：端末の初期設定、ＤＢ接続、メッセージ、システム日付、ＣＳＶ／ＰＤＦのファイル選択と書き込み
    ''' </summary>
    Public Class mclsCommDB

#Region " 初期設定の構造 "
        ''' <summary>
        ''' INI\初期設定.xml の要素。XmlSerializer が名前で読み書きする。
        ''' </summary>
        Public Structure Xml初期設定Data
            ''' <summary>
            ''' Every value is a String, and XmlSerializer matches XML elements to these field
            ''' names. Renaming a field stops the existing settings files from loading that value.
            ''' </summary>
            Public Xml会社 As String
            Public Xml店舗 As String
            Public Xml名称 As String
            Public Xml端末 As String
            Public Xml端末名称 As String
            Public Xml担当者 As String
            Public Xml担当Level As String
            Public Xml端末Level As String
            Public Xml複数起動 As String
            Public Xmlオラクル As String
            Public XmlCSV_READ_PATH As String
            Public XmlCSV_READ_PATHLast As String
            Public XmlCSV_READ_Last As String
            Public XmlCSV_WRITE_PATH As String
            Public XmlCSV_WRITE_PATHLast As String
            Public XmlCSV_WRITE_Last As String
            Public XmlEXCEL_PATH As String
            Public XmlPDF_PATH As String
            Public XmlLOG_PATH As String
            Public XmlLOG As String
            Public XmlメンテMode As String
            Public Xml実行チェック As String
            Public XmlSuperPassWord As String
            Public XmlPrintNo As String
            Public Xml検索 As String
            Public Xml処理店舗 As String
            Public Xmlプリンター As String
            Public Xml週開始曜日 As String
            Public Xml下代表示 As String
            Public XmlTotalPage As String
        End Structure
#End Region

#Region " 変数 "
        ''' <summary>
        ''' Base folder that is prefixed to "\INI\初期設定.xml". It must be set before pfc共通開始 or
        ''' psb共通終了 is called.
        ''' </summary>
        Public mstrPATH As String = ""
        Public Xml初期設定 As Xml初期設定Data
        ''' <summary>
        ''' pfcDBOpen replaces this object with a new connection built from Xmlオラクル. The instance
        ''' created here is never opened.
        ''' </summary>
        Public mcnnMate As New OracleConnection

        ''' <summary>
        ''' Set by pfcGetSysdate as yyyyMMdd and HHmmss numbers. Leading zeros are lost in the time,
        ''' so 09:05:00 becomes 90500.
        ''' </summary>
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mstrMsg_1 As String = ""
        '印字ＮＯ（１～９９９）
        Public mintPrintSEQ_999 As Integer

        'ＣＳＶ／ＰＤＦ ファイル選択
        Public mstrCSV_Write_Title As String = ""
        ''' <summary>
        ''' After a successful pick this becomes the chosen file's folder, so the next dialog opens
        ''' there.
        ''' </summary>
        Public mstrCSV_Write_Path As String = ""
        Public mstrCSV_Write_Name As String = ""
        Public mstrCSV_Write_Filter As String = ""
        ''' <summary>
        ''' Compared case-insensitively against the end of the chosen file name, so ".csv" also
        ''' accepts "DATA.CSV".
        ''' </summary>
        Public mstrCSV_Write_Filter_Chk As String = ""
        Public mstrCSV_Write_File_Name As String = ""
        ' 0 選択 / 1 キャンセル / 2 ファイル名エラー / 9 エラー
        Public mintCSV_Write_Status As Integer

        Private mShift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
        ''' <summary>
        ''' The same serializer reads and writes the file, so both directions use the same element
        ''' names.
        ''' </summary>
        Private mserializer As New XmlSerializer(GetType(Xml初期設定Data))
#End Region

#Region " 共通開始・終了 "
        ''' <summary>
        ''' 初期設定.xml を読み込む。読めないときは False。
        ''' </summary>
        Public Function pfc共通開始(ByVal strPara As String) As Boolean
            ' Any failure, such as a missing file, a bad path or invalid XML, returns False. In
            ' that case the deserialized value is never assigned, so Xml初期設定 keeps its previous
            ' contents.
            Try
                Using sr As New StreamReader(mstrPATH & "\INI\初期設定.xml", mShift_JIS)
                    Xml初期設定 = mserializer.Deserialize(sr)
                End Using
                ' Val reads the leading number and gives 0 for non-numeric text or Nothing. So
                ' "12x" sets the counter to 12, and an empty element sets it to 0.
                mintPrintSEQ_999 = Val(Xml初期設定.XmlPrintNo)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' 初期設定.xml へ書き戻す（印字ＮＯを含む）。
        ''' </summary>
        Public Sub psb共通終了()
            ' The counter is written back with no padding. The whole structure is rewritten, so
            ' any field changed in Xml初期設定 at run time is saved too. There is no Try here, so I/O
            ' errors reach the caller.
            Xml初期設定.XmlPrintNo = Format(mintPrintSEQ_999, "0")
            Using sw As New StreamWriter(mstrPATH & "\INI\初期設定.xml", False, mShift_JIS)
                mserializer.Serialize(sw, Xml初期設定)
            End Using
        End Sub
#End Region

#Region " ＤＢ "
        Public Function pfcDBOpen() As Boolean
            Try
                ' The connection string comes from the settings file, so pfc共通開始 must have
                ' succeeded first.
                mcnnMate = New OracleConnection(Xml初期設定.Xmlオラクル)
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub pfcGetSysdate()
            Dim dtmNow As DateTime = Now
            ' Uses the local machine clock, not the database time.
            mintSYSDATE = CInt(dtmNow.ToString("yyyyMMdd"))
            mintSYSDATE_Time = CInt(dtmNow.ToString("HHmmss"))
        End Sub

        ''' <summary>
        ''' メッセージ（MSG）の From～To を mstrMsg_1 に読み込む。無いときは False。
        ''' </summary>
        Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            ' Cleared first, so the text is empty after an error or when there are no rows.
            mstrMsg_1 = ""
            Try
                Dim cmd As New OracleCommand("SELECT MSG1 FROM MSG WHERE NO BETWEEN :msgfrom AND :msgto ORDER BY NO", mcnnMate)
                cmd.Parameters.AddWithValue(":msgfrom", intFrom)
                cmd.Parameters.AddWithValue(":msgto", intTo)
                Dim drd As OracleDataReader = cmd.ExecuteReader()
                Dim blnFound As Boolean = False
                Do While drd.Read()
                    ' Rows are joined in NO order with no separator between them. With From 10 and
                    ' To 12, the MSG1 texts of messages 10, 11 and 12 become one string.
                    mstrMsg_1 &= drd("MSG1").ToString()
                    blnFound = True
                Loop
                drd.Close()
                ' False covers both "no rows" and any database error, so callers cannot tell these
                ' cases apart.
                Return blnFound
            Catch ex As Exception
                Return False
            End Try
        End Function
#End Region

#Region " ＣＳＶ／ＰＤＦ "
        ''' <summary>
        ''' 保存するファイルを選ぶ。mintCSV_Write_Status に結果。
        ''' </summary>
        Public Sub pfcCSV_Write_Main()
            Try
                Using dlg As New SaveFileDialog
                    dlg.Title = mstrCSV_Write_Title
                    dlg.InitialDirectory = mstrCSV_Write_Path
                    dlg.FileName = mstrCSV_Write_Name
                    dlg.Filter = mstrCSV_Write_Filter
                    ' Any result other than OK, including closing the dialog, counts as a cancel
                    ' (status 1).
                    If dlg.ShowDialog() <> DialogResult.OK Then
                        mintCSV_Write_Status = 1
                    ElseIf Not dlg.FileName.ToUpper().EndsWith(mstrCSV_Write_Filter_Chk.ToUpper()) Then
                        mintCSV_Write_Status = 2
                    Else
                        mstrCSV_Write_File_Name = dlg.FileName
                        mstrCSV_Write_Path = Path.GetDirectoryName(dlg.FileName)
                        mintCSV_Write_Status = 0
                    End If
                End Using
            Catch ex As Exception
                mintCSV_Write_Status = 9
            End Try
        End Sub

        ''' <summary>
        ''' 選んだファイルへ１行書き込む（Shift_JIS）。blnAppend が False のときは新しいファイル。
        ''' </summary>
        Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strText As String) As Boolean
            Try
                ' With blnAppend False the file is created or truncated, and with True the line is
                ' added to the end. Each call opens and closes the file, so the first line of an
                ' output should pass False and later lines True.
                Using sw As New StreamWriter(mstrCSV_Write_File_Name, blnAppend, mShift_JIS)
                    ' Trailing CR and LF characters are removed before one CrLf is added. So "a,b"
                    ' ending in vbLf is written as "a,b" plus CrLf, never as two line breaks. A
                    ' Nothing text fails inside the Try and returns False.
                    sw.Write(strText.TrimEnd(ControlChars.Cr, ControlChars.Lf) & ControlChars.CrLf)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
#End Region

    End Class

End Namespace
