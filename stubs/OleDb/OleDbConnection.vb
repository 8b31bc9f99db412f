' Stands in for System.Data.OleDb.OleDbConnection (Jet/Access provider). The file named by
' "Data Source=" in the Jet connection string is an SQLite file, opened through Mono.Data.Sqlite
' with foreign keys enforced. "Mode=Read" opens it read-only, a Mode containing "Exclusive" keeps
' it locked for this connection alone; the other Jet settings are accepted and ignored.
Public Class OleDbConnection
    Inherits DbConnection

    Private gConnectionString As String = ""
    Private gConnection As SqliteConnection
    Private gState As ConnectionState = ConnectionState.Closed

    Public Sub New()
    End Sub

    Public Sub New(ByVal pConnectionString As String)
        gConnectionString = pConnectionString
    End Sub

    ''' <summary>
    ''' Kept exactly as given: the program edits the text (Data Source="...") and gives it back.
    ''' </summary>
    Public Overrides Property ConnectionString() As String
        Get
            Return gConnectionString
        End Get
        Set(ByVal Value As String)
            If gState <> ConnectionState.Closed Then Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.")
            gConnectionString = Value
        End Set
    End Property

    ''' <summary>
    ''' The database file path, without the quotes of the connection string.
    ''' </summary>
    Public Overrides ReadOnly Property DataSource() As String
        Get
            Return GetSetting(gConnectionString, "Data Source")
        End Get
    End Property

    Public Overrides ReadOnly Property Database() As String
        Get
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion() As String
        Get
            Return gConnection.ServerVersion
        End Get
    End Property

    Public Overrides ReadOnly Property State() As ConnectionState
        Get
            Return gState
        End Get
    End Property

    Friend ReadOnly Property SqliteConnection() As SqliteConnection
        Get
            Return gConnection
        End Get
    End Property

    Friend Shared Function GetSetting(ByVal pConnectionString As String, ByVal pKey As String) As String
        Dim lBuilder As New DbConnectionStringBuilder()
        Dim lValue As Object = Nothing

        lBuilder.ConnectionString = pConnectionString
        If lBuilder.TryGetValue(pKey, lValue) Then Return CStr(lValue)
        Return ""
    End Function

    ''' <summary>
    ''' The file of "Data Source=": the program's paths may hold Windows separators, which Mono
    ''' maps for its own file calls (MONO_IOMAP) but SQLite would not.
    ''' </summary>
    Friend Shared Function GetFileName(ByVal pConnectionString As String) As String
        Return GetSetting(pConnectionString, "Data Source").Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    ''' <summary>
    ''' A missing file is not created, and a file that is not an SQLite database (an empty one
    ''' included) fails as Jet's "Unrecognized database format".
    ''' </summary>
    Public Overrides Sub Open()
        Dim lFileName As String = GetFileName(gConnectionString)
        Dim lMode As String = GetSetting(gConnectionString, "Mode").Trim()
        Dim lBuilder As New DbConnectionStringBuilder()

        If gState = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
        If lFileName = "" OrElse Not IO.File.Exists(lFileName) Then Throw New OleDbException("Could not find file '" & lFileName & "'.", 3024)
        If New IO.FileInfo(lFileName).Length = 0 Then Throw New OleDbException("Unrecognized database format '" & lFileName & "'.", 3343)

        lBuilder("Data Source") = lFileName
        lBuilder("FailIfMissing") = True
        lBuilder("Read Only") = String.Equals(lMode, "Read", StringComparison.OrdinalIgnoreCase)
        lBuilder("Default Timeout") = 5
        gConnection = New SqliteConnection(lBuilder.ConnectionString)
        Try
            gConnection.Open()
            RunSql("PRAGMA foreign_keys = ON")
            If lMode.IndexOf("Exclusive", StringComparison.OrdinalIgnoreCase) >= 0 Then
                RunSql("PRAGMA locking_mode = EXCLUSIVE")
                RunSql("BEGIN EXCLUSIVE")
                RunSql("COMMIT")
            End If
            RunSql("SELECT COUNT(*) FROM sqlite_master")
        Catch ex As SqliteException
            gConnection.Dispose()
            gConnection = Nothing
            Throw OleDbException.FromSqlite(ex, lFileName)
        End Try
        gState = ConnectionState.Open
        OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
    End Sub

    Friend Sub RunSql(ByVal pSql As String)
        Using lCommand As New SqliteCommand(pSql, gConnection)
            lCommand.ExecuteNonQuery()
        End Using
    End Sub

    Public Overrides Sub Close()
        If gState = ConnectionState.Closed Then Return
        gConnection.Dispose()
        gConnection = Nothing
        gState = ConnectionState.Closed
        OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then Close()
        MyBase.Dispose(disposing)
    End Sub

    Public Overrides Sub ChangeDatabase(ByVal pDatabaseName As String)
        Throw New NotSupportedException()
    End Sub

    Protected Overrides Function BeginDbTransaction(ByVal pIsolationLevel As IsolationLevel) As DbTransaction
        Throw New NotSupportedException()
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New OleDbCommand("", Me)
    End Function

End Class
