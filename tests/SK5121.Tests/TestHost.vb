Option Strict Off
Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as Main does, on its own thread, with a test database and settings, and
''' drives it from a timer: each step waits for its condition, then acts. As a program of its own
''' ("start" argument) it starts the program and prints the text of the first message box.
''' </summary>
Public Class TestHost

    Public Shared ReadOnly Dir As String = Application.StartupPath
    Private Shared mstrIniTemplate As String

    Private ReadOnly mSteps As New Queue(Of KeyValuePair(Of Func(Of Boolean), Action))
    Private mError As Exception
    Private mTimer As System.Windows.Forms.Timer

    ''' <summary>The program's start in another process: the first message box text goes to stdout.</summary>
    Public Shared Sub Main(ByVal args() As String)
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim box As Form = MessageBoxShown()
                                 If box IsNot Nothing Then
                                     Console.WriteLine(MessageText(box))
                                     box.Close()
                                 End If
                             End Sub
        tmr.Start()
        mFrmSK5121.Main()
    End Sub

    ''' <summary>A database made from src/DB/SK5121.sql and the test's own rows.</summary>
    Public Shared Function MakeDatabase(ByVal strRows As String) As String
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "sk5121_" & Guid.NewGuid().ToString("N") & ".db")
        Using cnn As New SqliteConnection("Data Source=" & strFile)
            cnn.Open()
            Using cmd As New SqliteCommand(File.ReadAllText(Path.Combine(Dir, "SK5121.sql")) & strRows, cnn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return strFile
    End Function

    ''' <summary>Settings of the terminal pointing at the database; the definition file is removed.</summary>
    Public Shared Sub WriteSettings(ByVal strDb As String, Optional ByVal strFolder As String = Nothing)
        strFolder = If(strFolder, Dir)
        mstrIniTemplate = If(mstrIniTemplate, File.ReadAllText(Path.Combine(Dir, "INI", "初期設定.xml"), Text.Encoding.GetEncoding("Shift_JIS")))
        Directory.CreateDirectory(Path.Combine(strFolder, "INI"))
        File.WriteAllText(Path.Combine(strFolder, "INI", "初期設定.xml"),
                          Text.RegularExpressions.Regex.Replace(mstrIniTemplate, "<Xmlオラクル>.*</Xmlオラクル>", "<Xmlオラクル>Data Source=" & strDb & "</Xmlオラクル>"),
                          Text.Encoding.GetEncoding("Shift_JIS"))
        File.Delete(Path.Combine(strFolder, "INI", "SK5121_ﾊﾞｲﾔｰ別SKU分析.xml"))
    End Sub

    ''' <summary>Fresh globals, as a new start of the program has them.</summary>
    Public Shared Sub ResetProgram()
        gobjCommDB = New clsCommDB.mclsCommDB
        gobjTenpo = New clsTenpo
        gobjTanto = New clsMaster("TANTO")
        gobjSname = New clsSname
        gobjSystm = New clsSystm
        gobjBumon = New clsMaster("BUMON")
        gobjSiire = New clsMaster("SIIRE")
        gobjMaker = New clsMaster("MAKER")
        gobjDbnri = New clsMaster("DBNRI")
        gobjBunri = New clsMaster("BUNRI")
        gobjSyohn = New clsMaster("SYOHN")
        gobjKmf = New clsMaster("KMF")
        gobjClass = New clsMaster("CLASS")
        gobjHinban = New clsMaster("HINBAN")
        gobjBunpai = New clsMaster("BUNPAI")
        gobjRegmf = New clsMaster("REGMF")
        gobj日付管理 = New cls日付管理
        gFrmMs_Get = New clsMaster("")
        gFrm集計明細 = New Frm集計明細
        gFrmプリント範囲 = New Frmプリント範囲
        gFrmﾊﾞｲﾔｰ別SKU分析 = New Frmﾊﾞｲﾔｰ別SKU分析
        gdtbMain = New DataTable : gdtbTotal = New DataTable : gdtbWork = New DataTable
        gdtbTenpo = New DataTable : gdtbTanto = New DataTable : gdtbsname = New DataTable
        ReDim gudt項目Data(23) : ReDim gudtチェックボックス項目Data(2) : ReDim gudtラジオボックス項目Data(3)
        ReDim gudt帳票ヘッダー項目Data(4) : ReDim gudtCommandData(5)
        gstrPrinterNm = ""
    End Sub

    ''' <summary>Adds a step: when blnWhen holds, act runs (at most once).</summary>
    Public Function Step_(ByVal blnWhen As Func(Of Boolean), ByVal act As Action) As TestHost
        mSteps.Enqueue(New KeyValuePair(Of Func(Of Boolean), Action)(blnWhen, act))
        Return Me
    End Function

    ''' <summary>Starts the program through mFrmSK5121.Main and runs the steps; True when it ended in time.</summary>
    Public Sub Run(Optional ByVal intSeconds As Integer = 60)
        ResetProgram()
        Dim thr As New Thread(Sub()
                                  Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
                                  mTimer = New System.Windows.Forms.Timer With {.Interval = 100}
                                  AddHandler mTimer.Tick, AddressOf Tick
                                  mTimer.Start()
                                  Try
                                      mFrmSK5121.Main()
                                  Catch ex As Exception
                                      If mError Is Nothing Then mError = ex
                                  End Try
                                  mTimer.Stop()
                              End Sub)
        thr.SetApartmentState(ApartmentState.STA)
        thr.Start()
        Dim blnEnded As Boolean = thr.Join(intSeconds * 1000)
        If Not blnEnded Then
            mError = If(mError, New TimeoutException("program still running, steps left: " & mSteps.Count & " forms: " &
                                                       String.Join(",", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name & "/" & f.Visible))))
            thr.Abort()
            thr.Join(5000)
        End If
        If mError IsNot Nothing Then Throw New Exception("program run failed", mError)
        Assert.True(mSteps.Count = 0, "steps not reached: " & mSteps.Count)
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        If mSteps.Count = 0 Then Return
        Dim stp As KeyValuePair(Of Func(Of Boolean), Action) = mSteps.Peek()
        Try
            If Not stp.Key.Invoke() Then Return
            mSteps.Dequeue()
            stp.Value.Invoke()
        Catch ex As Exception
            If mError Is Nothing Then mError = ex
            mSteps.Clear()
            Application.Exit()
        End Try
    End Sub

#Region " helpers for steps "
    ''' <summary>The visible form of type T on top, or Nothing.</summary>
    Public Shared Function Shown(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault(Function(f) f.Visible)
    End Function

    Public Shared Function MessageBoxShown() As Form
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm")
    End Function

    Public Shared Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>Presses a function key on a form, as the keyboard does (its KeyDown).</summary>
    Public Shared Sub PressKey(ByVal frm As Form, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {New KeyEventArgs(key)})
    End Sub
#End Region

End Class
