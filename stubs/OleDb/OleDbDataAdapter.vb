' Stands in for System.Data.OleDb.OleDbDataAdapter and OleDbCommandBuilder (Jet/Access provider).
' The adapter is the framework's DbDataAdapter with OleDbCommand typed commands (designer code
' sets them). The builder writes Access-shaped commands from the select command's key info:
'   INSERT INTO T (A, B, ID) VALUES (?, ?, ?)
'   UPDATE T SET A = ?, B = ?, ID = ? WHERE ((ID = ?))
'   DELETE FROM T WHERE ((ID = ?))
' Key columns come last in the SET list, so the program's repair (it removes ", ID = ?" and cuts
' the text at "WHERE ") leaves the other columns' Current values followed by the key's Original
' value, in the order of the ? marks.

Public Class OleDbDataAdapter
    Inherits DbDataAdapter

    Public Sub New()
    End Sub

    Public Sub New(ByVal pSelectCommandText As String, ByVal pConnection As OleDbConnection)
        SelectCommand = New OleDbCommand(pSelectCommandText, pConnection)
    End Sub

    Public Shadows Property SelectCommand() As OleDbCommand
        Get
            Return CType(MyBase.SelectCommand, OleDbCommand)
        End Get
        Set(ByVal Value As OleDbCommand)
            MyBase.SelectCommand = Value
        End Set
    End Property

    Public Shadows Property InsertCommand() As OleDbCommand
        Get
            Return CType(MyBase.InsertCommand, OleDbCommand)
        End Get
        Set(ByVal Value As OleDbCommand)
            MyBase.InsertCommand = Value
        End Set
    End Property

    Public Shadows Property UpdateCommand() As OleDbCommand
        Get
            Return CType(MyBase.UpdateCommand, OleDbCommand)
        End Get
        Set(ByVal Value As OleDbCommand)
            MyBase.UpdateCommand = Value
        End Set
    End Property

    Public Shadows Property DeleteCommand() As OleDbCommand
        Get
            Return CType(MyBase.DeleteCommand, OleDbCommand)
        End Get
        Set(ByVal Value As OleDbCommand)
            MyBase.DeleteCommand = Value
        End Set
    End Property

End Class

Public Class OleDbCommandBuilder
    Inherits ComponentModel.Component

    Private ReadOnly gAdapter As OleDbDataAdapter

    ''' <summary>
    ''' Only keeps the adapter; unlike the real OleDbCommandBuilder, it does not hook the adapter's
    ''' RowUpdating event, so Update gets no generated commands unless they are set on the adapter.
    ''' </summary>
    Public Sub New(ByVal pAdapter As OleDbDataAdapter)
        gAdapter = pAdapter
    End Sub

    ''' <summary>
    ''' Each call builds a new command, while the real builder returns the same cached command until
    ''' RefreshSchema.
    ''' </summary>
    Public Function GetInsertCommand() As OleDbCommand
        Return BuildCommand(StatementType.Insert)
    End Function

    Public Function GetUpdateCommand() As OleDbCommand
        Return BuildCommand(StatementType.Update)
    End Function

    Public Function GetDeleteCommand() As OleDbCommand
        Return BuildCommand(StatementType.Delete)
    End Function

    ''' <summary>
    ''' Columns are those of the select's base table that holds the key (else of its first
    ''' column's table); auto-increment columns are never written.
    ''' </summary>
    Private Function BuildCommand(ByVal pStatement As StatementType) As OleDbCommand
        Dim lSelect As OleDbCommand = gAdapter.SelectCommand
        Dim lWasClosed As Boolean = lSelect.Connection.State = ConnectionState.Closed
        Dim lSchema As DataTable
        Dim lTable As String
        Dim lColumns As New List(Of DataRow)
        Dim lKeys As New List(Of DataRow)
        Dim lCommand As New OleDbCommand("", lSelect.Connection)
        Dim lNames As New List(Of String)

        If lWasClosed Then lSelect.Connection.Open()
        Try
            Using lReader As OleDbDataReader = lSelect.ExecuteReader(CommandBehavior.SchemaOnly Or CommandBehavior.KeyInfo)
                lSchema = lReader.GetSchemaTable()
            End Using
        Finally
            If lWasClosed Then lSelect.Connection.Close()
        End Try

        lTable = lSchema.Rows(0)("BaseTableName").ToString()
        For Each lRow As DataRow In lSchema.Rows
            If CBool(lRow("IsKey")) Then lTable = lRow("BaseTableName").ToString()
        Next
        For Each lRow As DataRow In lSchema.Rows
            If lRow("BaseTableName").ToString() = lTable AndAlso Not CBool(lRow("IsAutoIncrement")) Then
                If CBool(lRow("IsKey")) Then lKeys.Add(lRow) Else lColumns.Add(lRow)
            End If
        Next
        ' The real builder lists columns in the select's order; here the key columns are moved to
        ' the end.
        lColumns.AddRange(lKeys)
        If lKeys.Count = 0 AndAlso pStatement <> StatementType.Insert Then
            Throw New InvalidOperationException("Dynamic SQL generation for the " & pStatement.ToString() & "Command is not supported against a SelectCommand that does not return any key column information.")
        End If

        Select Case pStatement
            Case StatementType.Insert
                For Each lRow As DataRow In lColumns
                    lNames.Add(lRow("BaseColumnName").ToString())
                    AddParameter(lCommand, lRow, DataRowVersion.Current)
                Next
                lCommand.CommandText = "INSERT INTO " & lTable & " (" & String.Join(", ", lNames) & ") VALUES (" & String.Join(", ", lNames.ConvertAll(Function(pName) "?")) & ")"
            Case StatementType.Update
                For Each lRow As DataRow In lColumns
                    lNames.Add(lRow("BaseColumnName").ToString() & " = ?")
                    AddParameter(lCommand, lRow, DataRowVersion.Current)
                Next
                lCommand.CommandText = "UPDATE " & lTable & " SET " & String.Join(", ", lNames) & KeyCondition(lCommand, lKeys)
            Case StatementType.Delete
                lCommand.CommandText = "DELETE FROM " & lTable & KeyCondition(lCommand, lKeys)
        End Select
        Return lCommand
    End Function

    ''' <summary>
    ''' Only the key's Original values are compared, whereas the real builder, under its default
    ''' ConflictOption.CompareAllSearchableValues, also compares every other searchable column's
    ''' Original value.
    ''' </summary>
    Private Function KeyCondition(ByVal pCommand As OleDbCommand, ByVal pKeys As List(Of DataRow)) As String
        Dim lConditions As New List(Of String)

        For Each lRow As DataRow In pKeys
            lConditions.Add("(" & lRow("BaseColumnName").ToString() & " = ?)")
            AddParameter(pCommand, lRow, DataRowVersion.Original)
        Next
        Return " WHERE (" & String.Join(" AND ", lConditions) & ")"
    End Function

    Private Sub AddParameter(ByVal pCommand As OleDbCommand, ByVal pColumn As DataRow, ByVal pVersion As DataRowVersion)
        Dim lType As OleDbType = OleDbType.VarWChar

        Select Case CType(pColumn("DataType"), Type).Name
            Case "Guid" : lType = OleDbType.Guid
            Case "Boolean" : lType = OleDbType.Boolean
            Case "DateTime" : lType = OleDbType.Date
            Case "Int32" : lType = OleDbType.Integer
            Case "Int64" : lType = OleDbType.BigInt
            Case "Double" : lType = OleDbType.Double
            Case "Single" : lType = OleDbType.Single
            Case "Decimal" : lType = OleDbType.Currency
            Case "Byte[]" : lType = OleDbType.LongVarBinary
        End Select
        pCommand.Parameters.Add(New OleDbParameter("p" & (pCommand.Parameters.Count + 1), lType, CInt(pColumn("ColumnSize")), ParameterDirection.Input,
                                                   CBool(pColumn("AllowDBNull")), 0, 0, pColumn("ColumnName").ToString(), pVersion, Nothing))
    End Sub

End Class
