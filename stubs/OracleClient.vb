' Stand-in for System.Data.OracleClient (the Oracle client and server): the program's Oracle
' classes over Mono.Data.Sqlite. "Data Source" names a SQLite file; a relative path is taken from
' the program's folder. Only the members the program calls.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace System.Data.OracleClient

    Public Class OracleConnection

        Public ConnectionString As String = ""
        Friend mcnnSqlite As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal strConnection As String)
            ConnectionString = strConnection
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If mcnnSqlite Is Nothing Then Return ConnectionState.Closed
                Return mcnnSqlite.State
            End Get
        End Property

        ''' <summary>Opens the SQLite file named by Data Source; a missing file is an error.</summary>
        Public Sub Open()
            Dim strFile As String = ""
            For Each strPart As String In ConnectionString.Split(";"c)
                Dim intEq As Integer = strPart.IndexOf("="c)
                ' Only Data Source is read. User, password and other keys are ignored, whereas
                ' System.Data.OracleClient uses them to log on to the server that Data Source
                ' names.
                If intEq > 0 AndAlso strPart.Substring(0, intEq).Trim().ToUpper() = "DATA SOURCE" Then
                    strFile = strPart.Substring(intEq + 1).Trim()
                End If
            Next
            If strFile = "" Then Throw New ArgumentException("Data Source がありません。")
            If Not Path.IsPathRooted(strFile) Then
                strFile = Path.Combine(System.Windows.Forms.Application.StartupPath, strFile)
            End If
            mcnnSqlite = New SqliteConnection("Data Source=" & strFile & ";FailIfMissing=True")
            mcnnSqlite.Open()
        End Sub

        Public Sub Close()
            If mcnnSqlite IsNot Nothing Then mcnnSqlite.Close()
        End Sub
    End Class

    ''' <summary>Declared by the program only.</summary>
    Public Class OracleTransaction
    End Class

    Public Class OracleParameterCollection
        Friend mlstParam As New List(Of KeyValuePair(Of String, Object))

        Public Sub AddWithValue(ByVal strName As String, ByVal objValue As Object)
            mlstParam.Add(New KeyValuePair(Of String, Object)(strName, objValue))
        End Sub
    End Class

    Public Class OracleCommand

        Public CommandText As String = ""
        Public Connection As OracleConnection
        Public ReadOnly Parameters As New OracleParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal strSQL As String, ByVal cnn As OracleConnection)
            CommandText = strSQL
            Connection = cnn
        End Sub

        Friend Function MakeCommand() As SqliteCommand
            ' CommandText goes to SQLite unchanged, so the SQL runs as SQLite reads it, not as an
            ' Oracle server would.
            Dim cmd As New SqliteCommand(CommandText, Connection.mcnnSqlite)
            For Each prm As KeyValuePair(Of String, Object) In Parameters.mlstParam
                cmd.Parameters.Add(New SqliteParameter(prm.Key, prm.Value))
            Next
            Return cmd
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(MakeCommand().ExecuteReader())
        End Function
    End Class

    Public Class OracleDataReader

        Private mdrd As SqliteDataReader

        Friend Sub New(ByVal drd As SqliteDataReader)
            mdrd = drd
        End Sub

        Public Function Read() As Boolean
            Return mdrd.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal strName As String) As Object
            Get
                Return mdrd(strName)
            End Get
        End Property

        Public Sub Close()
            mdrd.Close()
        End Sub
    End Class

    Public Class OracleDataAdapter
        Private mcmd As OracleCommand

        Public Sub New(ByVal cmd As OracleCommand)
            mcmd = cmd
        End Sub

        Public Function Fill(ByVal dt As DataTable) As Integer
            Return New SqliteDataAdapter(mcmd.MakeCommand()).Fill(dt)
        End Function
    End Class

End Namespace
