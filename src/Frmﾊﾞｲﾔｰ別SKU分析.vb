' Shows the buyer-by-SKU analysis held in the global tables gdtbMain and gdtbTotal in two grids,
' and lets the user print, print at once, export a PDF or write a CSV from them with function
' keys. Load binds the grids, and Shown fills the header and function-key panels from globals and
' from gFrmプリント範囲. Every key press, from the keyboard or the key panel, ends up in
' CntFP_cntFkey_Down. The print paths set gintPrintType and open a mFrmRptPrintアイテム dialog; the
' PDF path first gets a file through gobjCommDB and opens the dialog only on status 0. The CSV
' path uses the same gobjCommDB file dialog, then writes a title line, a column-name line, a
' totals line and one line per gdtbMain row, with status text fetched by message number onto the
' key panel.
Imports SK5121.ModSK5121A_Main
Public Class Frmﾊﾞｲﾔｰ別SKU分析

    ''' <summary>
    ''' Key numbers compared against the value passed to CntFP_cntFkey_Down, 1 for F1 up to 8 for
    ''' F8; F中止 has no branch in that handler.
    ''' </summary>
    Private Const F終了 As Integer = 1
    Private Const F中止 As Integer = 3
    Private Const F印刷 As Integer = 5
    Private Const F即印刷 As Integer = 6
    Private Const FＰＤＦ As Integer = 7
    Private Const FＣＳＶ As Integer = 8

    Private Sub Frmﾊﾞｲﾔｰ別SKU分析_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1 To Keys.F24    'F1～F24
                ' Keys.F1 to Keys.F24 are consecutive key codes, so subtracting Keys.F1 and adding
                ' 1 gives the key's number, for example F7 gives 7, which matches the constants
                ' above.
                CntFP_cntFkey_Down(e.KeyCode - Keys.F1 + 1)
                Application.DoEvents()
        End Select
    End Sub

    ''' <summary>
    ''' Binds the grids straight to the global tables, so both must be filled before the form loads;
    ''' the wait cursor set here is only put back at the end of Shown.
    ''' </summary>
    Private Sub Frmﾊﾞｲﾔｰ別SKU分析_Load(sender As Object, e As EventArgs) Handles Me.Load

        '-----------------------
        '   メイン処理   
        '-----------------------
        Me.Cursor = Cursors.WaitCursor
        '画面表示
        dgvMAIN.DataSource = gdtbMain
        dgvTotal.DataSource = gdtbTotal
        dgvMAIN.Refresh()
        dgvTotal.Refresh()

    End Sub

    ''' <summary>
    ''' Builds both panels once the form is on screen: header cell 0 takes the title and cells 1 to
    ''' 9 are copied from the header panel of gFrmプリント範囲, which must already be set up. Each key
    ''' gets a flag, label, caption and colours; F3 is labelled but its flag stays False.
    ''' </summary>
    Private Sub Frmﾊﾞｲﾔｰ別SKU分析_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '初期処理
        Me.Text = gstrPGMID & " " & gHeaderTitle
        '**********************************************************
        '***　ヘッダー初期化設定　　　**************************
        CntHP.mcntHP_Init()
        '***************************************
        '*****************タイトル
        CntHP.mcntHP_NAME(0) = gHeaderTitle   'col.0
        '********値
        For W_Col As Integer = 1 To 9
            CntHP.mcntHP_NAME(W_Col) = gFrmプリント範囲.CntHP.mcntHP_NAME(W_Col)
        Next
        CntHP.mcntHP_Disp()
        '**********************************************************
        '***　ファンクションキー設定　　　**************************
        CntFP.mcntFP_Init()
        '***************************************
        CntFP.mcntFPintF_FUNC(0) = True
        '*****************F1
        CntFP.mcntFPintF_FUNC(1) = True
        'ラベル名
        CntFP.mcntFPstrL_NAME(1) = "F" & CStr(1)
        'ボタン名
        CntFP.mcntFPstrB_NAME(1) = "戻る"
        'ボタンＢ色
        CntFP.mcntFPcolBColor(1) = System.Drawing.Color.LightCoral
        'ボタンＦ色
        CntFP.mcntFPcolFColor(1) = System.Drawing.Color.Black

        '*****************F3
        CntFP.mcntFPintF_FUNC(3) = False
        'ラベル名
        CntFP.mcntFPstrL_NAME(3) = "F" & CStr(3)
        'ボタン名
        CntFP.mcntFPstrB_NAME(3) = "中止"
        'ボタンＢ色
        CntFP.mcntFPcolBColor(3) = System.Drawing.Color.LightPink
        'ボタンＦ色
        CntFP.mcntFPcolFColor(3) = System.Drawing.Color.Red

        '*****************F5
        CntFP.mcntFPintF_FUNC(5) = True
        'ラベル名
        CntFP.mcntFPstrL_NAME(5) = "F" & CStr(5)
        'ボタン名
        CntFP.mcntFPstrB_NAME(5) = "印刷"
        'ボタンＢ色
        CntFP.mcntFPcolBColor(5) = gcolB表示
        'ボタンＦ色
        CntFP.mcntFPcolFColor(5) = gcolF表示

        '*****************F6
        CntFP.mcntFPintF_FUNC(6) = True
        'ラベル名
        CntFP.mcntFPstrL_NAME(6) = "F" & CStr(6)
        'ボタン名
        CntFP.mcntFPstrB_NAME(6) = "即印刷"
        'ボタンＢ色
        CntFP.mcntFPcolBColor(6) = gcolB即印字
        'ボタンＦ色
        CntFP.mcntFPcolFColor(6) = gcolF即印字

        '*****************F7
        CntFP.mcntFPintF_FUNC(7) = True
        'ラベル名
        CntFP.mcntFPstrL_NAME(7) = "F" & CStr(7)
        'ボタン名
        CntFP.mcntFPstrB_NAME(7) = "ＰＤＦ"
        'ボタンＢ色
        CntFP.mcntFPcolBColor(7) = gcolBＰＤＦ
        'ボタンＦ色
        CntFP.mcntFPcolFColor(7) = gcolFＰＤＦ

        '*****************F8
        CntFP.mcntFPintF_FUNC(8) = True
        'ラベル名
        CntFP.mcntFPstrL_NAME(8) = "F" & CStr(8)
        'ボタン名
        CntFP.mcntFPstrB_NAME(8) = "ＣＳＶ"
        'ボタンＢ色
        CntFP.mcntFPcolBColor(8) = gcolBＣＳＶ
        'ボタンＦ色
        CntFP.mcntFPcolFColor(8) = gcolFＣＳＶ

        'ファンクション表示
        CntFP.cntsubFP_Disp(1)
        ' The season check runs last, just before the cursor set in Load is reset.
        sub画面初期化()
        Me.Cursor = Cursors.Default

    End Sub

    '********************************************************************************
    '　処理名：ファンクションキーイベント 
    '　関数名：Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
    '　機能　：押されたキーに対応する処理を呼び出す
    '　引数　：e ファンクションキー番号
    '　戻値　：なし
    '********************************************************************************

    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        'CntFP.Functionで認識しているキーコード

        Dim frmPrintOut As New mFrmRptPrintアイテム

        ' A new print form is created for every key, even ones that do not print, and disposed
        ' when done. The cursor is put back at the end of the handler.
        Me.Cursor = Cursors.WaitCursor
        ' F1 closes the form, F5 and F6 open the print dialog with gintPrintType 1 and 2, F7 opens
        ' it with 3 only after a file is chosen, and F8 writes the CSV; any other number only
        ' resets focus and cursor.
        Select Case e
            Case F終了
                'フォームを閉じる
                Me.Close()
            Case F印刷
                gintPrintType = 1
                ' The dialog is disposed and the variable cleared as soon as it closes, so the
                ' check after End Select does not dispose it a second time.
                frmPrintOut.ShowDialog()
                frmPrintOut.Dispose()
                frmPrintOut = Nothing
            Case F即印刷
                '印刷中メッセージ
                With gobjCommDB
                    ' When FncGET_MSG returns False the panel keeps the message it already held.
                    ' Showing it with cntsubFP_Disp(5) and Refresh makes the printing text visible
                    ' before the modal dialog opens.
                    If .FncGET_MSG(24, 24) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
                End With
                CntFP.cntsubFP_Disp(5)
                CntFP.Refresh()
                gintPrintType = 2
                frmPrintOut.ShowDialog()
                frmPrintOut.Dispose()
                frmPrintOut = Nothing
                '印刷完了メッセージ CntFP.mcntFPstrMsg
                With gobjCommDB
                    ' The completion message is set only after ShowDialog returns.
                    If .FncGET_MSG(25, 25) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
                End With
                CntFP.cntsubFP_Disp(5)
                CntFP.Refresh()

            Case FＰＤＦ
                'PDF書き込み中メッセージ
                With gobjCommDB
                    If .FncGET_MSG(28, 28) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
                End With
                CntFP.cntsubFP_Disp(5)


                ' subPDFアイテム_Out shows its own outcome message; the type 3 dialog runs only for
                ' status 0, so cancel (1), a file check error (2) or any other status skips it.
                If subPDFアイテム_Out() = 0 Then
                    gintPrintType = 3
                    frmPrintOut.ShowDialog()
                    frmPrintOut.Dispose()
                    frmPrintOut = Nothing
                End If

            Case FＣＳＶ
                subCSVアイテム書出処理()

        End Select
        ' The form created at the top was never shown for F1, F8, unhandled keys, or F7 with a
        ' non-zero status, and is disposed here.
        If frmPrintOut IsNot Nothing Then frmPrintOut.Dispose()
        dgvMAIN.Focus()
        Me.Cursor = Cursors.Default
        e = 0
    End Sub

#Region "CSV書き出し処理"

    Private Sub sub画面初期化()

        ' Both season text boxes of gFrmプリント範囲 must hold text CInt can turn into an Integer, or
        ' this throws while the form is being shown.
        Dim w_wintSeasonFr As Integer = CInt(gFrmプリント範囲.txt季節From.Text)
        Dim w_wintSeasonTo As Integer = CInt(gFrmプリント範囲.txt季節To.Text)

    End Sub

    ''' <summary>
    ''' Writes the on-screen data to a CSV file chosen through gobjCommDB. Title, start path,
    ''' suggested name and filter are placed on gobjCommDB before pfcCSV_Write_Main, whose
    ''' mintCSV_Write_Status picks the branch: 0 goes on to write, 1 is cancel, 2 a file check
    ''' error, anything else a write error. For a header title T the suggested name is T, an
    ''' underscore, gstrPGMID and .csv.
    ''' </summary>
    Private Sub subCSVアイテム書出処理()
        ' The title is read from header cell 0 of gFrmﾊﾞｲﾔｰ別SKU分析, the instance that sub表示実行 shows.
        Dim w_strTitle As String = gFrmﾊﾞｲﾔｰ別SKU分析.CntHP.mcntHP_NAME(0)
        '*********************
        'CSV書き込み中　ｽﾃｰﾀｽ表示 
        '*********************
        With gobjCommDB
            If .FncGET_MSG(26, 26) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
        End With
        CntFP.cntsubFP_Disp(5)
        '*********************
        'CSV出力　共通処理
        '*********************
        gobjCommDB.mstrCSV_Write_Title = w_strTitle & "ＣＳＶ書出し"
        ' The last used path is taken only when gintIniCSV_WRITE_Last is exactly 1; any other
        ' value, such as 0 or 2, uses the configured path.
        If gintIniCSV_WRITE_Last = 1 Then
            '前回のパス
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            'マスター設定のパス
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If
        gobjCommDB.mstrCSV_Write_Name = w_strTitle & "_" & gstrPGMID & ".csv"
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"
        '        ファイル名取得
        gobjCommDB.pfcCSV_Write_Main()
        Dim w_intCSV_WriteStatus As Integer
        w_intCSV_WriteStatus = gobjCommDB.mintCSV_Write_Status
        If w_intCSV_WriteStatus = 0 Then
            'CSVファイルオープン（新規）
            If fncCSV_Write_Head() = True Then
                'CSVデータ作成・書き込み
                If fncCSV_Write_Item() = True Then
                    '書出終了メッセージ表示
                    With gobjCommDB
                        If .FncGET_MSG(27, 27) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
                    End With
                    CntFP.cntsubFP_Disp(5)
                    ' The path is saved as the last path only after the header and every row are
                    ' written. If either step fails, the panel keeps the writing-in-progress text,
                    ' and only a header failure shows a message box.
                    gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path
                End If
            End If
        ElseIf w_intCSV_WriteStatus = 1 Then
            'キャンセル
            With gobjCommDB
                If .FncGET_MSG(21, 21) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
            End With
            CntFP.cntsubFP_Disp(5)
        ElseIf w_intCSV_WriteStatus = 2 Then
            'ファイルチェックエラー
            With gobjCommDB
                If .FncGET_MSG(22, 22) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
            End With
            CntFP.cntsubFP_Disp(5)
        Else
            ''CSVファイルの書き込みエラー
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
            End With
            CntFP.cntsubFP_Disp(5)
        End If
    End Sub

    ''' <summary>
    ''' Starts the file with header cell 0, gstrPGMID in parentheses and CR LF, written with False
    ''' as the second argument; every later write in this file passes True. The function value stays
    ''' False when that first write fails, so the column-name step is skipped, and it is True only
    ''' when both writes succeed.
    ''' </summary>
    Private Function fncCSV_Write_Head() As Boolean

        Dim w_strWriteBuff As String
        '*********************************************************
        'ヘッダー分のデータをバッファに
        '*********************************************************
        'タイトル（店舗指定）
        w_strWriteBuff = CntHP.mcntHP_NAME(0) & "(" & gstrPGMID & ")" & Chr(13) & Chr(10)

        '*********************************************************
        'ヘッダー項目をバッファに
        '入力部（？）は出力としない
        '*********************************************************
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, w_strWriteBuff) = True Then
            '項目出力（ヘッダー内）タイトル
            fncCSV_Write_Head = fncCSV_Write_Title()
        End If
        ' A failure in either step is reported here in a message box with message 20, not on the
        ' key panel.
        If fncCSV_Write_Head = False Then
            'CSVファイルの書き込みエラー
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then MsgBox(.mstrMsg_1)
            End With
        End If

    End Function

    ''' <summary>
    ''' Joins the fifteen column names of gudt帳票ヘッダー項目Data(1) into one line, each followed by a
    ''' comma, so the line ends with a comma and has the same fifteen fields as the data lines.
    ''' Returns False only when the write fails.
    ''' </summary>
    Private Function fncCSV_Write_Title() As Boolean
        Dim w_strHead As String
        Dim w_intCol As Integer
        Dim w_no As Integer

        fncCSV_Write_Title = True
        '*********************************************************
        'タイトル項目
        '*********************************************************
        'タイトル名格納
        w_strHead = ""
        '項目NO("1")
        w_no = 1
        '項目名１～１５
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm1 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm2 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm3 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm4 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm5 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm6 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm7 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm8 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm9 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm10 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm11 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm12 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm13 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm14 & ","
        w_strHead &= gudt帳票ヘッダー項目Data(w_no).mstrHeaderNm15 & ","

        '*********************************************************
        'データディレクトリに書き込み
        '*********************************************************
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, w_strHead) = True Then
        Else
            'CSVファイルの書き込みエラー
            fncCSV_Write_Title = False
        End If

    End Function

    ''' <summary>
    ''' Writes the totals line first, then one line per row of gdtbMain in table order. Counts and
    ''' amounts use format "0" and rates "0.0", so 3.6 becomes 4 and 12.34 becomes 12.3. CDec, CLng
    ''' and CStr need a non-null value in every column read. Stops at the first failed write and
    ''' returns False, leaving the earlier lines in the file.
    ''' </summary>
    Private Function fncCSV_Write_Item() As Boolean
        Dim w_strItem As String
        Dim r As Integer
        'ここから小計出力
        Dim w_drWRITE As DataRow
        Dim w_drTOTAL As DataRow


        fncCSV_Write_Item = True


        ' gdtbTotal must hold at least one row; only row 0 is written.
        w_drTOTAL = gdtbTotal.Rows(0)

        w_strItem = ""
        ' The totals line leaves the first field empty where detail lines carry TANTO, which keeps
        ' the columns aligned with the fifteen names.
        w_strItem &= ","    '売上順位
        w_strItem &= CStr(w_drTOTAL.Item("TNM")) & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("U_KOSU")), "0") & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("U_URKEI")), "0") & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("U_SORIR")), "0.0") & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("U_SORI")), "0") & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("SYOUKA")), "0.0") & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("U_OFFR")), "0.0") & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("U_OFF")), "0") & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("Z_KOSU")), "0") & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("Z_DKEI")), "0") & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("KAITEN")), "0.0") & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("GEDAIR")), "0.0") & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("S_KOSU")), "0") & ","
        w_strItem &= Format(CDec(w_drTOTAL.Item("S_UKEI")), "0") & ","
        ' If the totals line cannot be written, no detail line is tried. With an empty gdtbMain
        ' the loop runs zero times and the file ends after the totals line.
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, w_strItem) = True Then

            For r = 0 To gdtbMain.Rows.Count - 1
                w_drWRITE = gdtbMain.Rows(r)

                w_strItem = ""
                '項目名格納
                w_strItem &= Format(CLng(w_drWRITE.Item("TANTO")), "0") & ","
                w_strItem &= CStr(w_drWRITE.Item("TNM")) & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("U_KOSU")), "0") & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("U_URKEI")), "0") & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("U_SORIR")), "0.0") & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("U_SORI")), "0") & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("SYOUKA")), "0.0") & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("U_OFFR")), "0.0") & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("U_OFF")), "0") & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("Z_KOSU")), "0") & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("Z_DKEI")), "0") & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("KAITEN")), "0.0") & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("GEDAIR")), "0.0") & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("S_KOSU")), "0") & ","
                w_strItem &= Format(CDec(w_drWRITE.Item("S_UKEI")), "0") & ","

                '*********************************************************
                'すべてのデータをディレクトリに書き込み
                '*********************************************************
                If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, w_strItem) = True Then
                Else
                    'CSVファイルの書き込みエラー
                    fncCSV_Write_Item = False
                    Exit For
                End If
            Next r
        Else
            'CSVファイルの書き込みエラー
            fncCSV_Write_Item = False
        End If
    End Function

#End Region

#Region "PDF書き込み処理"
    ''' <summary>
    ''' Picks a PDF file name through the same gobjCommDB dialog as the CSV export, overwriting its
    ''' mstrCSV_Write fields with PDF values, and returns mintCSV_Write_Status so the caller can
    ''' decide whether to print. Status 0 shows message 29 at once, before the print dialog runs,
    ''' and status 2 uses message 23 where the CSV path uses 22. The chosen path is not stored as
    ''' the last path here.
    ''' </summary>
    Private Function subPDFアイテム_Out() As Integer

        Dim w_strTitle As String = gFrmﾊﾞｲﾔｰ別SKU分析.CntHP.mcntHP_NAME(0)

        gobjCommDB.mstrCSV_Write_Title = w_strTitle & "ＰＤＦ書出し"
        If gintIniCSV_WRITE_Last = 1 Then
            '前回のパス
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            'マスター設定のパス
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If
        gobjCommDB.mstrCSV_Write_Name = w_strTitle & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"
        'ファイル名取得
        gobjCommDB.pfcCSV_Write_Main()
        Dim w_intCSV_WriteStatus As Integer
        w_intCSV_WriteStatus = gobjCommDB.mintCSV_Write_Status
        If w_intCSV_WriteStatus = 0 Then
            '書出終了メッセージ表示
            With gobjCommDB
                If .FncGET_MSG(29, 29) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
            End With
            CntFP.cntsubFP_Disp(5)
        ElseIf w_intCSV_WriteStatus = 1 Then
            'キャンセル
            With gobjCommDB
                If .FncGET_MSG(21, 21) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
            End With
            CntFP.cntsubFP_Disp(5)
        ElseIf w_intCSV_WriteStatus = 2 Then
            'ファイルチェックエラー
            With gobjCommDB
                If .FncGET_MSG(23, 23) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
            End With
            CntFP.cntsubFP_Disp(5)
        Else
            ''CSVファイルの書き込みエラー
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then CntFP.mcntFPstrMsg = .mstrMsg_1
            End With
            CntFP.cntsubFP_Disp(5)
        End If
        Return w_intCSV_WriteStatus
    End Function
#End Region
End Class
