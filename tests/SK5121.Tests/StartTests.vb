Option Strict Off
Imports System.Diagnostics

''' <summary>The start job: settings, database, screen-definition file, lookups; and its two refusals.</summary>
Public Class StartTests

    ''' <summary>
    ''' The SYSTM row's three values become gintIni店舗, gint期首 and gint締日 (1, 4, 20, as asserted
    ''' below), and 二号店's last value comes back as the string BUKACD "2".
    ''' </summary>
    Private Const Rows As String =
        "INSERT INTO SYSTM VALUES (1, 4, 20);" &
        "INSERT INTO TENPO VALUES (1, 1, '本店', 1); INSERT INTO TENPO VALUES (1, 2, '二号店', 2);" &
        "INSERT INTO TANTO VALUES (1, 1, '管理者'); INSERT INTO TANTO VALUES (1, 11, '佐藤');" &
        "INSERT INTO SNAME VALUES (1, 1, 2, '秋冬');"

    <Fact>
    Public Sub Start_ReadsSettingsOpensDatabaseWritesDefinitionAndLoadsLookups()
        ' WriteSettings deletes the definition file, so this run has to create it, which the
        ' File.Exists check below confirms.
        TestHost.WriteSettings(TestHost.MakeDatabase(Rows))
        Dim strDef As String = Path.Combine(TestHost.Dir, "INI", "SK5121_ﾊﾞｲﾔｰ別SKU分析.xml")
        Dim strTitle As String = ""
        Dim host As New TestHost
        ' The store picker is closed without a choice, and the range dialog still opens after it.
        host.Step_(Function() TestHost.Shown(Of Frm店舗選択)() IsNot Nothing, Sub() TestHost.Shown(Of Frm店舗選択)().Close())
        host.Step_(Function() TestHost.Shown(Of Frmプリント範囲)() IsNot Nothing,
                   Sub()
                       strTitle = gFrmプリント範囲.Text
                       Assert.Equal("デモ商事", gFrmプリント範囲.CntHP.mcntHP_NAME(1))
                       Assert.Equal(1, gintIni店舗)
                       Assert.Equal(4, gint期首)
                       Assert.Equal(20, gint締日)
                       Assert.Equal("本店", gdtbTenpo.Rows.Find(1)("NM"))
                       Assert.Equal("2", gdtbTenpo.Rows.Find(2)("BUKACD"))
                       Assert.Equal("佐藤", gdtbTanto.Rows.Find(11L)("NM"))
                       Assert.Equal("秋冬", gdtbsname.Rows.Find(New Object() {1, 2L})("NM"))
                       ' 担当者 11 is set both globally and on the dialog before closing, and it is
                       ' saved zero-padded to five digits (11 → 00011) in 初期設定.xml.
                       glngIni担当者 = 11
                       gFrmプリント範囲.glngIni担当者 = 11
                       gFrmプリント範囲.Close()
                   End Sub)
        host.Run()
        ' The window title is "SK5121 " followed by the title held in the definition file, as the
        ' edited second start shows.
        Assert.Equal("SK5121 バイヤー別ＳＫＵ分析", strTitle)
        Assert.True(File.Exists(strDef))
        Dim strIni As String = File.ReadAllText(Path.Combine(TestHost.Dir, "INI", "初期設定.xml"), Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Contains("<Xml担当者>00011</Xml担当者>", strIni)

        ' A changed definition is read on the next start.
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        ' Only the title text is replaced, in Shift_JIS, so the next start must read the file
        ' rather than write a new one.
        File.WriteAllText(strDef, File.ReadAllText(strDef, sjis).Replace("バイヤー別ＳＫＵ分析", "テスト分析"), sjis)
        host = New TestHost
        host.Step_(Function() TestHost.Shown(Of Frm店舗選択)() IsNot Nothing, Sub() TestHost.Shown(Of Frm店舗選択)().Close())
        host.Step_(Function() TestHost.Shown(Of Frmプリント範囲)() IsNot Nothing,
                   Sub()
                       strTitle = gFrmプリント範囲.Text
                       gFrmプリント範囲.Close()
                   End Sub)
        host.Run()
        Assert.Equal("SK5121 テスト分析", strTitle)
    End Sub

    ''' <summary>Starts the program in a folder of its own (another process, since it ends with End).</summary>
    Private Function StartElsewhere(ByVal blnSettings As Boolean) As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "sk5121_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strFolder)
        For Each strFile As String In Directory.GetFiles(TestHost.Dir)
            If strFile.EndsWith(".dll") OrElse strFile.EndsWith(".exe") Then File.Copy(strFile, Path.Combine(strFolder, Path.GetFileName(strFile)))
        Next
        ' With no settings the start fails first; with them, the connection string points at a
        ' database file that is never created in that folder.
        If blnSettings Then TestHost.WriteSettings(Path.Combine(strFolder, "missing.db"), strFolder)
        ' The copied test executable runs under mono, and its TestHost.Main prints the first
        ' message box text, which becomes the return value.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(strFolder, "SK5121.Tests.exe") & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Using prc As Process = Process.Start(psi)
            ' A run longer than 60 seconds is killed and fails the test instead of hanging it.
            Dim blnEnded As Boolean = prc.WaitForExit(60000)
            If Not blnEnded Then prc.Kill()
            Assert.True(blnEnded, "the program did not end")
            Return prc.StandardOutput.ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub Start_RefusesWithoutSettingsOrDatabase()
        Assert.Contains("プログラム開始できませんでした。強制終了いたします。", StartElsewhere(False))
        Assert.Contains("データベースに接続できませんでした。強制終了いたします。", StartElsewhere(True))
    End Sub

End Class
