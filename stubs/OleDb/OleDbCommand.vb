' Stands in for System.Data.OleDb.OleDbCommand (Jet/Access provider): runs the program's Access
' SQL on the connection's SQLite file after JetSql.Translate, binding the ? parameters in order.
' CommandType.StoredProcedure with a bare name runs the saved query (a view) of that name.
Public Class OleDbCommand
    Inherits DbCommand

    Private gText As String = ""
    Private gConnection As OleDbConnection
    Private gType As CommandType = CommandType.Text
    Private gTimeout As Integer = 30
    Private gDesignTimeVisible As Boolean = True
    Private gUpdatedRowSource As UpdateRowSource = UpdateRowSource.Both
    Private gTransaction As DbTransaction
    Private ReadOnly gParameters As New OleDbParameterCollection

    Public Sub New()
    End Sub

    Public Sub New(ByVal pCommandText As String)
        gText = pCommandText
    End Sub

    Public Sub New(ByVal pCommandText As String, ByVal pConnection As OleDbConnection)
        gText = pCommandText
        gConnection = pConnection
    End Sub

    Public Overrides Property CommandText() As String
        Get
            Return gText
        End Get
        Set(ByVal Value As String)
            gText = Value
        End Set
    End Property

    Public Overrides Property CommandTimeout() As Integer
        Get
            Return gTimeout
        End Get
        Set(ByVal Value As Integer)
            ' Any value, negative included, is kept and never reaches the SQLite command; the real
            ' OleDbCommand throws ArgumentException for a negative timeout and applies the value
            ' it keeps.
            gTimeout = Value
        End Set
    End Property

    Public Overrides Property CommandType() As CommandType
        Get
            Return gType
        End Get
        Set(ByVal Value As CommandType)
            gType = Value
        End Set
    End Property

    Public Shadows Property Connection() As OleDbConnection
        Get
            Return gConnection
        End Get
        Set(ByVal Value As OleDbConnection)
            gConnection = Value
        End Set
    End Property

    Protected Overrides Property DbConnection() As DbConnection
        Get
            Return gConnection
        End Get
        Set(ByVal Value As DbConnection)
            gConnection = CType(Value, OleDbConnection)
        End Set
    End Property

    Public Shadows ReadOnly Property Parameters() As OleDbParameterCollection
        Get
            Return gParameters
        End Get
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
        Get
            Return gParameters
        End Get
    End Property

    Protected Overrides Property DbTransaction() As DbTransaction
        Get
            Return gTransaction
        End Get
        Set(ByVal Value As DbTransaction)
            ' The transaction is only stored: CreateSqliteCommand never hands it to SQLite,
            ' whereas the real command runs inside the transaction it is given.
            gTransaction = Value
        End Set
    End Property

    Public Overrides Property DesignTimeVisible() As Boolean
        Get
            Return gDesignTimeVisible
        End Get
        Set(ByVal Value As Boolean)
            gDesignTimeVisible = Value
        End Set
    End Property

    Public Overrides Property UpdatedRowSource() As UpdateRowSource
        Get
            Return gUpdatedRowSource
        End Get
        Set(ByVal Value As UpdateRowSource)
            gUpdatedRowSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Does nothing here, whereas the real OleDbCommand tries to stop a running execution.
    ''' </summary>
    Public Overrides Sub Cancel()
    End Sub

    ''' <summary>
    ''' Does nothing and throws nothing, even without an open connection; the real Prepare throws
    ''' InvalidOperationException when the Connection is not set or not open.
    ''' </summary>
    Public Overrides Sub Prepare()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return New OleDbParameter()
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Using lCommand As SqliteCommand = CreateSqliteCommand()
            Try
                Return lCommand.ExecuteNonQuery()
            Catch ex As SqliteException
                Throw TranslateException(ex, lCommand)
            End Try
        End Using
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Using lReader As OleDbDataReader = ExecuteReader()
            If lReader.Read() AndAlso lReader.FieldCount > 0 Then Return lReader.GetValue(0)
        End Using
        Return Nothing
    End Function

    Public Shadows Function ExecuteReader() As OleDbDataReader
        Return ExecuteReader(CommandBehavior.Default)
    End Function

    Public Shadows Function ExecuteReader(ByVal pBehavior As CommandBehavior) As OleDbDataReader
        Using lCommand As SqliteCommand = CreateSqliteCommand()
            Try
                ' The reader has already read every row when it is returned, unlike the real
                ' reader, which fetches rows from the provider as Read is called.
                Return New OleDbDataReader(lCommand, pBehavior, If((pBehavior And CommandBehavior.CloseConnection) <> 0, gConnection, Nothing))
            Catch ex As SqliteException
                Throw TranslateException(ex, lCommand)
            End Try
        End Using
    End Function

    Protected Overrides Function ExecuteDbDataReader(ByVal pBehavior As CommandBehavior) As DbDataReader
        Return ExecuteReader(pBehavior)
    End Function

    Private Function CreateSqliteCommand() As SqliteCommand
        Dim lText As String = gText
        Dim lCount As Integer
        Dim lCommand As SqliteCommand
        Dim i As Integer

        If gConnection Is Nothing OrElse gConnection.State <> ConnectionState.Open Then
            Throw New InvalidOperationException("The command requires an open and available Connection. The connection's current state is closed.")
        End If
        If gType = CommandType.StoredProcedure AndAlso Regex.IsMatch(lText.Trim(), "^[\p{L}_][\p{L}\p{N}_]*$") Then lText = "SELECT * FROM " & lText.Trim()

        lCommand = New SqliteCommand(JetSql.Translate(lText, lCount), gConnection.SqliteConnection)
        If lCount > gParameters.Count Then
            lCommand.Dispose()
            Throw New OleDbException("No value given for one or more required parameters.", 3061)
        End If
        For i = 0 To lCount - 1
            lCommand.Parameters.AddWithValue("@p" & (i + 1), JetSql.ToStored(gParameters(i).Value, gParameters(i).OleDbType))
        Next
        Return lCommand
    End Function

    ''' <summary>
    ''' For a FOREIGN KEY failure SQLite names no table, while Jet names the table that holds the
    ''' related rows (delete or change of a referenced row) or the table the new value must exist
    ''' in. The statement is run once more with foreign keys off inside a transaction that is
    ''' rolled back, and PRAGMA foreign_key_check tells which rows it would break.
    ''' </summary>
    Private Function TranslateException(ByVal pException As SqliteException, ByVal pCommand As SqliteCommand) As OleDbException
        Dim lMatch As Match = Regex.Match(pCommand.CommandText, "^\s*(DELETE\s+FROM|UPDATE|INSERT\s+INTO)\s+\[?([\p{L}\p{N}_]+)", RegexOptions.IgnoreCase)
        Dim lTable As String = lMatch.Groups(2).Value
        Dim lIsDelete As Boolean = lMatch.Groups(1).Value.ToUpperInvariant().StartsWith("DELETE")
        Dim lChildTable As String = ""
        Dim lParentTable As String = ""

        If Not pException.Message.Contains("FOREIGN KEY constraint failed") OrElse Not lMatch.Success Then
            Return OleDbException.FromSqlite(pException, gConnection.DataSource)
        End If
        Try
            gConnection.RunSql("PRAGMA foreign_keys = OFF")
            gConnection.RunSql("BEGIN")
            Try
                pCommand.ExecuteNonQuery()
                Using lCheck As New SqliteCommand("PRAGMA foreign_key_check", gConnection.SqliteConnection), lReader As SqliteDataReader = lCheck.ExecuteReader()
                    ' Each row: child table, child rowid, referenced table, key number.
                    While lReader.Read()
                        If lChildTable = "" AndAlso String.Equals(lReader.GetString(2), lTable, StringComparison.OrdinalIgnoreCase) Then lChildTable = lReader.GetString(0)
                        If lParentTable = "" AndAlso String.Equals(lReader.GetString(0), lTable, StringComparison.OrdinalIgnoreCase) Then lParentTable = lReader.GetString(2)
                    End While
                End Using
            Finally
                gConnection.RunSql("ROLLBACK")
                gConnection.RunSql("PRAGMA foreign_keys = ON")
            End Try
        Catch ex As SqliteException
        End Try
        If lIsDelete OrElse lParentTable = "" Then Return OleDbException.FromSqlite(pException, gConnection.DataSource, lChildTable, True)
        Return OleDbException.FromSqlite(pException, gConnection.DataSource, lParentTable, False)
    End Function

End Class
