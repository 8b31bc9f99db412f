Imports SharedLibrary
Imports SharedLibrary.SharedLibraryData

''' <summary>
''' The database stand-in (stubs/OleDb) as SharedLibrary uses it, on a fresh database made from
''' the template script with the sqlite3 shell: the program's Access SQL and conditions, the
''' stored forms of GUIDs, dates and Yes/No values, the command builder's text after the binders'
''' repair, the errors the forms test for, and compacting.
''' </summary>
Public Class OleDbTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own database file in the temp folder, named with a new GUID in N
    ''' form, so repeated or parallel runs never share a file. Dispose deletes the file afterwards.
    ''' </summary>
    Private ReadOnly gFileName As String = Path.Combine(Path.GetTempPath(), "EvvaDorTest_" & Guid.NewGuid().ToString("N") & ".mdb")
    Private ReadOnly gConnection As OleDb.OleDbConnection
    ''' <summary>
    ''' A fixed key lets conditions built in different ways all be checked against one known row.
    ''' </summary>
    Private ReadOnly gAgentID As New Guid("0f8fad5b-d9cb-469f-a165-70867728950e")
    ''' <summary>
    ''' The date has whole minutes and no fractions, so it comes back unchanged. The literal
    ''' #03/25/2024 14:05:00# in the Access expressions test also matches it.
    ''' </summary>
    Private ReadOnly gDate As New Date(2024, 3, 25, 14, 5, 0)

    Public Sub New()
        ' The template script is found by going four folders up from the test assembly's folder
        ' into the program's source tree, so it depends on the build output layout.
        Dim lScript As String = Path.Combine(Path.GetDirectoryName(GetType(OleDbTests).Assembly.Location), "..", "..", "..", "..", "EvvaDor", "src", "DatabaseTemplate.sql")
        ' -bail makes the shell stop at the first failing statement and exit with a non-zero code,
        ' which the ExitCode assert then turns into a failed setup.
        Dim lStart As New Diagnostics.ProcessStartInfo("sqlite3", "-bail """ & gFileName & """")
        lStart.UseShellExecute = False
        lStart.RedirectStandardInput = True
        Using lShell As Diagnostics.Process = Diagnostics.Process.Start(lStart)
            lShell.StandardInput.Write(File.ReadAllText(lScript))
            ' Closing standard input ends the script. Without it, the shell would keep waiting for
            ' input and WaitForExit would not return.
            lShell.StandardInput.Close()
            lShell.WaitForExit()
            Assert.Equal(0, lShell.ExitCode)
        End Using
        ' One open connection serves every step of a test. CompactKeepsTheData closes it and
        ' reopens it on the same file.
        gConnection = New OleDb.OleDbConnection(BuildOleConnectionString(gFileName))
        gConnection.Open()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The connection is disposed before the delete, so nothing in this class still holds the
        ' file open.
        gConnection.Dispose()
        File.Delete(gFileName)
    End Sub

    Private Sub InsertAgent(ByVal pID As Guid, ByVal pCode As Integer, ByVal pName As String)
        ' The SQL is built from literals through PrepareValue rather than parameters, so the tests
        ' see how GUID, text, Yes/No and date literals are stored. Every row gets IsOwner True and
        ' the date gDate.
        Dim lCommand As New OleDb.OleDbCommand("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, ID_Date) VALUES (" &
                                               PrepareValue(pID) & ", " & pCode & ", " & PrepareValue(pName) & ", True, " & PrepareValue(gDate) & ")", gConnection)
        lCommand.ExecuteNonQuery()
    End Sub

    Private Function CatchOleDbException(ByVal pSql As String) As OleDb.OleDbException
        ' The command runs inside a lambda so that Assert.Throws catches the exception thrown by
        ' ExecuteNonQuery. The exception is returned so its message and type can be checked.
        Return Assert.Throws(Of OleDb.OleDbException)(Function() New OleDb.OleDbCommand(pSql, gConnection).ExecuteNonQuery())
    End Function

    <Fact>
    Public Sub RowWrittenByTheAdapterIsFoundByGeneratedConditions()
        Dim lTable As New DataTable
        Dim lAdapter As New OleDb.OleDbDataAdapter("SELECT * FROM RCON0AGN", gConnection)
        Dim lBuilder As New OleDb.OleDbCommandBuilder(lAdapter)
        Dim lRow As DataRow

        ' DlookupSchema fills the table's columns and primary key from the query. The typed column
        ' checks are what the adapter insert below relies on.
        Assert.True(DlookupSchema(gConnection, lTable, "SELECT * FROM RCON0AGN"))
        Assert.Equal("ID", lTable.PrimaryKey(0).ColumnName)
        Assert.Equal(GetType(Guid), lTable.Columns("ID").DataType)
        Assert.Equal(GetType(Boolean), lTable.Columns("IsOwner").DataType)
        Assert.Equal(GetType(Date), lTable.Columns("ID_Date").DataType)

        ' The insert command comes from the builder before Update runs. The row sets every typed
        ' kind the schema asserts covered: Guid, Boolean and Date.
        lAdapter.InsertCommand = lBuilder.GetInsertCommand()
        lRow = lTable.NewRow()
        lRow("ID") = gAgentID
        lRow("Code") = 7
        lRow("NameA") = "Sami"
        lRow("IsOwner") = True
        lRow("IsSpendDestination") = False
        lRow("ID_Date") = gDate
        lTable.Rows.Add(lRow)
        lAdapter.Update(lTable)

        ' The row is found once with conditions from AssembleCondition and PrepareValue. It is
        ' found again with the bare -1 for Yes, which shows that either form matches the stored
        ' True.
        Assert.Equal("Sami", DLookUp(gConnection, "SELECT NameA FROM RCON0AGN WHERE " & AssembleCondition("ID", gAgentID) & " AND " &
                                                  AssembleCondition("ID_Date", gDate) & " AND IsOwner = " & PrepareValue(True)))
        Assert.Equal(Of Object)(7, DLookUp(gConnection, "SELECT Code FROM RCON0AGN WHERE ID = " & PrepareValue(gAgentID) & " AND IsOwner = -1"))
    End Sub

    <Fact>
    Public Sub RowWrittenByLiteralsIsReadBackTypedAndUpdatedThroughTheRepairedBuilderCommand()
        Dim lAdapter As New OleDb.OleDbDataAdapter("SELECT * FROM RCON0AGN", gConnection)
        Dim lBuilder As New OleDb.OleDbCommandBuilder(lAdapter)
        ' The update command is generated before any row exists, because the builder only needs
        ' the SELECT's schema.
        Dim lUpdate As OleDb.OleDbCommand = lBuilder.GetUpdateCommand()
        Dim lTable As DataTable

        InsertAgent(gAgentID, 3, "Ali")
        lTable = DlookupTable(gConnection, "SELECT * FROM RCON0AGN")
        Assert.Equal(Of Object)(gAgentID, lTable.Rows(0)("ID"))
        Assert.Equal(Of Object)(True, lTable.Rows(0)("IsOwner"))
        Assert.Equal(Of Object)(gDate, lTable.Rows(0)("ID_Date"))

        ' The binders keep the SET list without the key and match the row on its key alone.
        Using lBinder As New DataBinder
            lBinder.RepairOleUpdateCommand(lUpdate, "ID")
        End Using
        Assert.EndsWith(" WHERE (ID = ?)", lUpdate.CommandText)
        ' OleDb binds parameters by position, so the count of ? marks must equal the parameter
        ' count. Any surplus parameter would shift every later value.
        Assert.Equal(lUpdate.CommandText.Split("?"c).Length - 1, lUpdate.Parameters.Count)
        lAdapter.UpdateCommand = lUpdate
        lTable = New DataTable
        ' The adapter fills a fresh table itself, so the edited row keeps the original values that
        ' Update uses to run the repaired command.
        lAdapter.Fill(lTable)
        lTable.Rows(0)("NameA") = "Ali Omar"
        lTable.Rows(0)("IsOwner") = False
        lAdapter.Update(lTable)

        ' The ctMDB form of the GUID literal finds the row just as the plain form does, and False
        ' matches the updated Yes/No column.
        Assert.Equal("Ali Omar", DLookUp(gConnection, "SELECT NameA FROM RCON0AGN WHERE IsOwner = False AND ID = " & PrepareValue(gAgentID, ConditionTargetEnum.ctMDB)))
    End Sub

    <Fact>
    Public Sub AccessExpressionsGiveTheAccessResult()
        InsertAgent(gAgentID, 1, "Ali")
        ' The second row has the higher code, so TOP 1 with ORDER BY Code DESC picks it. Its
        ' IsOwner is True, which gives the "owner" part.
        InsertAgent(Guid.NewGuid(), 2, "Omar")

        ' & takes a Null side (Phone1) as empty text; TOP 1 after ORDER BY; IIf on a Yes/No column.
        Assert.Equal("Omar - owner", DLookUp(gConnection, "SELECT TOP 1 NameA & "" - "" & IIf(IsOwner, ""owner"", ""agent"") & Phone1 FROM RCON0AGN ORDER BY Code DESC"))
        ' Both rows carry gDate, and both names are at least 3 characters long (3 and 4), so the
        ' count is 2.
        Assert.Equal(2, CInt(DLookUp(gConnection, "SELECT COUNT(*) FROM RCON0AGN WHERE ID_Date = #03/25/2024 14:05:00# AND LEN(NameA) >= 3")))
    End Sub

    <Fact>
    Public Sub DuplicateKeyAndDeleteOfAReferencedRowRaiseWhatTheFormsTestFor()
        Dim lException As OleDb.OleDbException

        InsertAgent(gAgentID, 1, "Ali")
        ' The same key is inserted twice. The message must contain "duplicate" for
        ' GetExceptionType to report a unique-constraint violation.
        lException = Assert.Throws(Of OleDb.OleDbException)(Sub() InsertAgent(gAgentID, 2, "Omar"))
        Assert.Contains("duplicate", lException.Message)
        Assert.Equal(DataExceptionServer.DataExceptionTypesEnum.UniqueConstraintViolation, DataExceptionServer.GetExceptionType(lException))

        ' A building row that points at the agent through RCON0OWN_ID turns the delete below into
        ' a referential violation naming RCON0BLD.
        RunSql(gConnection, "INSERT INTO RCON0BLD (ID, NameA, RCON0OWN_ID) VALUES (" & PrepareValue(Guid.NewGuid()) & ", 'B1', " & PrepareValue(gAgentID) & ")")
        lException = CatchOleDbException("DELETE FROM RCON0AGN WHERE ID = " & PrepareValue(gAgentID))
        Assert.Contains("delete", lException.Message)
        Assert.Equal(DataExceptionServer.DataExceptionTypesEnum.ReferentialIntegrityViolation, DataExceptionServer.GetExceptionType(lException))
        Assert.Equal("RCON0BLD", DataExceptionServer.GetRelatedTableName(lException))
        ' The count is still 1, so the refused delete removed nothing.
        Assert.Equal(1, CInt(DLookUp(gConnection, "SELECT COUNT(*) FROM RCON0AGN")))
    End Sub

    <Fact>
    Public Sub CompactKeepsTheData()
        InsertAgent(gAgentID, 1, "Ali")
        ' The connection is closed before compacting, and the same connection object is reopened
        ' on the compacted file afterwards.
        gConnection.Close()

        Assert.True(CompactAndRepairDatabase(BuildOleConnectionString(gFileName), gFileName))

        gConnection.Open()
        Assert.Equal("Ali", DLookUp(gConnection, "SELECT NameA FROM RCON0AGN WHERE ID = " & PrepareValue(gAgentID)))
    End Sub

    <Fact>
    Public Sub OpeningFailsAsJetDoes()
        Dim lTextFile As String = gFileName & ".txt"
        Dim lException As OleDb.OleDbException

        ' The file exists and holds plain text, so the open fails on content, not on a missing
        ' file. The file is deleted in Finally even when an assert fails.
        File.WriteAllText(lTextFile, "This text file is not a database at all, whatever its name says.")
        Try
            lException = Assert.Throws(Of OleDb.OleDbException)(Sub() Call New OleDb.OleDbConnection(BuildOleConnectionString(lTextFile)).Open())
            Assert.Contains("Unrecognized", lException.Message)
        Finally
            File.Delete(lTextFile)
        End Try
        ' After the delete, opening the missing file still throws, and the check below shows the
        ' failed open did not create the file.
        Assert.Throws(Of OleDb.OleDbException)(Sub() Call New OleDb.OleDbConnection(BuildOleConnectionString(lTextFile)).Open())
        Assert.False(File.Exists(lTextFile))

        ' Read mode is the fifth argument of BuildOleConnectionString, with the others left at
        ' their defaults. The connection opens and reports the file path, but the DELETE must
        ' fail.
        Using lReadOnly As New OleDb.OleDbConnection(BuildOleConnectionString(gFileName, , , , OleConnectionOpenModesEnum.Read))
            lReadOnly.Open()
            Assert.Equal(gFileName, lReadOnly.DataSource)
            Assert.Throws(Of OleDb.OleDbException)(Function() New OleDb.OleDbCommand("DELETE FROM RCON0AGN", lReadOnly).ExecuteNonQuery())
        End Using
    End Sub

End Class
