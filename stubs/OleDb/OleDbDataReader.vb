' Stands in for System.Data.OleDb.OleDbDataReader (Jet/Access provider). It reads the whole
' SQLite result at once, giving each column the type the program expects: from the declared
' type of the template script (GUID -> Guid, YESNO -> Boolean, DATETIME -> Date, LONG -> Integer
' ...), or for an expression from its values. GetSchemaTable has DataType at index 5 (the
' program reads it by position) and keys only for the one base table whose key is in the result.
Public Class OleDbDataReader
    Inherits DbDataReader

    Private ReadOnly gNames As String()
    Private ReadOnly gTypes As Type()
    Private ReadOnly gRows As New List(Of Object())
    Private ReadOnly gSchema As DataTable
    Private ReadOnly gRecordsAffected As Integer
    Private ReadOnly gCloseConnection As OleDbConnection
    Private gRowIndex As Integer = -1
    Private gIsClosed As Boolean

    Friend Sub New(ByVal pCommand As SqliteCommand, ByVal pBehavior As CommandBehavior, ByVal pCloseConnection As OleDbConnection)
        Dim lRow As Object()
        Dim i As Integer

        gCloseConnection = pCloseConnection
        ' Every row is read and converted here, before the constructor returns, whereas the real
        ' reader fetches rows one at a time as Read is called.
        Using lReader As SqliteDataReader = pCommand.ExecuteReader(CommandBehavior.KeyInfo)
            ReDim gNames(lReader.VisibleFieldCount - 1), gTypes(lReader.VisibleFieldCount - 1)
            For i = 0 To gNames.Length - 1
                ' SQLite names a column of a bracketed join "ID:1" when the join holds two "ID".
                gNames(i) = Regex.Replace(lReader.GetName(i), ":\d+$", "")
                gTypes(i) = JetSql.DeclaredType(lReader.GetDataTypeName(i))
            Next
            If gNames.Length > 0 Then gSchema = lReader.GetSchemaTable()
            While lReader.Read()
                ReDim lRow(gNames.Length - 1)
                For i = 0 To gNames.Length - 1
                    lRow(i) = JetSql.FromStored(lReader.GetValue(i), gTypes(i))
                Next
                gRows.Add(lRow)
            End While
            gRecordsAffected = lReader.RecordsAffected
        End Using
        For i = 0 To gNames.Length - 1
            If gTypes(i) Is Nothing Then gTypes(i) = ExpressionType(i)
        Next
        If gSchema IsNot Nothing Then PrepareSchema()
        If (pBehavior And CommandBehavior.SchemaOnly) <> 0 Then gRows.Clear()
    End Sub

    ''' <summary>
    ''' An expression has no declared type: its values decide. Whole and real numbers mixed give
    ''' Double, text mixed with others gives String, no value at all gives String.
    ''' </summary>
    Private Function ExpressionType(ByVal pColumn As Integer) As Type
        Dim lTypes As New List(Of Type)
        Dim lType As Type = GetType(String)

        For Each lRow As Object() In gRows
            If Not TypeOf lRow(pColumn) Is DBNull AndAlso Not lTypes.Contains(lRow(pColumn).GetType()) Then lTypes.Add(lRow(pColumn).GetType())
        Next
        If lTypes.Count = 1 Then
            lType = lTypes(0)
        ElseIf lTypes.Count = 2 AndAlso lTypes.Contains(GetType(Long)) AndAlso lTypes.Contains(GetType(Double)) Then
            lType = GetType(Double)
        ElseIf lTypes.Count > 1 AndAlso Not lTypes.Contains(GetType(String)) Then
            lType = GetType(Object)
        End If
        If lTypes.Count > 1 AndAlso lType IsNot GetType(Object) Then
            For Each lRow As Object() In gRows
                If Not TypeOf lRow(pColumn) Is DBNull Then lRow(pColumn) = Convert.ChangeType(lRow(pColumn), lType, CultureInfo.InvariantCulture)
            Next
        End If
        Return lType
    End Function

    ''' <summary>
    ''' The key is kept only when one base table has key columns in the result (a join of two
    ''' keyed tables, or an outer join, gets none); the columns of other tables may hold Null.
    ''' </summary>
    Private Sub PrepareSchema()
        Dim lKeyTables As New List(Of String)
        Dim lBaseTable As String

        gSchema.Columns("DataType").SetOrdinal(5)
        For Each lRow As DataRow In gSchema.Select("ColumnOrdinal >= " & gNames.Length)
            gSchema.Rows.Remove(lRow)
        Next
        For Each lRow As DataRow In gSchema.Rows
            lRow("ColumnName") = gNames(CInt(lRow("ColumnOrdinal")))
            lRow("DataType") = gTypes(CInt(lRow("ColumnOrdinal")))
            lBaseTable = lRow("BaseTableName").ToString()
            If CBool(lRow("IsKey")) AndAlso Not lKeyTables.Contains(lBaseTable) Then lKeyTables.Add(lBaseTable)
        Next
        For Each lRow As DataRow In gSchema.Rows
            lRow("IsUnique") = False
            If lKeyTables.Count <> 1 OrElse lRow("BaseTableName").ToString() <> lKeyTables(0) Then
                lRow("IsKey") = False
                lRow("AllowDBNull") = True
            End If
        Next
    End Sub

    Public Overrides Function GetSchemaTable() As DataTable
        Return gSchema
    End Function

    ''' <summary>
    ''' Goes on returning rows after Close, whereas the real reader throws InvalidOperationException
    ''' once it is closed.
    ''' </summary>
    Public Overrides Function Read() As Boolean
        gRowIndex += 1
        Return gRowIndex < gRows.Count
    End Function

    Public Overrides Function NextResult() As Boolean
        gRowIndex = gRows.Count
        Return False
    End Function

    Public Overrides Sub Close()
        gIsClosed = True
        If gCloseConnection IsNot Nothing Then gCloseConnection.Close()
    End Sub

    Public Overrides ReadOnly Property IsClosed() As Boolean
        Get
            Return gIsClosed
        End Get
    End Property

    Public Overrides ReadOnly Property HasRows() As Boolean
        Get
            Return gRows.Count > 0
        End Get
    End Property

    Public Overrides ReadOnly Property RecordsAffected() As Integer
        Get
            Return gRecordsAffected
        End Get
    End Property

    Public Overrides ReadOnly Property Depth() As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property FieldCount() As Integer
        Get
            Return gNames.Length
        End Get
    End Property

    Public Overrides Function GetName(ByVal pOrdinal As Integer) As String
        Return gNames(pOrdinal)
    End Function

    ''' <summary>
    ''' Matches names ignoring case and takes the first hit; the real reader looks for an exact-case
    ''' match first.
    ''' </summary>
    Public Overrides Function GetOrdinal(ByVal pName As String) As Integer
        Dim i As Integer = Array.FindIndex(gNames, Function(pItem) String.Equals(pItem, pName, StringComparison.OrdinalIgnoreCase))
        If i < 0 Then Throw New IndexOutOfRangeException(pName)
        Return i
    End Function

    Public Overrides Function GetFieldType(ByVal pOrdinal As Integer) As Type
        Return gTypes(pOrdinal)
    End Function

    Public Overrides Function GetDataTypeName(ByVal pOrdinal As Integer) As String
        ' Gives the .NET type name, such as Int32, where the real reader gives the provider's type
        ' name, such as DBTYPE_I4.
        Return gTypes(pOrdinal).Name
    End Function

    ''' <summary>
    ''' Before the first Read or after the last one this throws ArgumentOutOfRangeException from the
    ''' list, where the real reader throws InvalidOperationException.
    ''' </summary>
    Public Overrides Function GetValue(ByVal pOrdinal As Integer) As Object
        Return gRows(gRowIndex)(pOrdinal)
    End Function

    Public Overrides Function GetValues(ByVal pValues As Object()) As Integer
        Dim lCount As Integer = Math.Min(pValues.Length, gNames.Length)
        Array.Copy(gRows(gRowIndex), pValues, lCount)
        Return lCount
    End Function

    Default Public Overrides ReadOnly Property Item(ByVal pOrdinal As Integer) As Object
        Get
            Return GetValue(pOrdinal)
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(ByVal pName As String) As Object
        Get
            Return GetValue(GetOrdinal(pName))
        End Get
    End Property

    Public Overrides Function IsDBNull(ByVal pOrdinal As Integer) As Boolean
        Return TypeOf GetValue(pOrdinal) Is DBNull
    End Function

    ''' <summary>
    ''' These getters convert the value with VB's conversions, so an Integer read by GetBoolean or a
    ''' String read by GetInt32 may succeed, where the real typed getters throw InvalidCastException
    ''' for a value of another type.
    ''' </summary>
    Public Overrides Function GetBoolean(ByVal pOrdinal As Integer) As Boolean
        Return CBool(GetValue(pOrdinal))
    End Function

    Public Overrides Function GetByte(ByVal pOrdinal As Integer) As Byte
        Return CByte(GetValue(pOrdinal))
    End Function

    Public Overrides Function GetBytes(ByVal pOrdinal As Integer, ByVal pDataOffset As Long, ByVal pBuffer As Byte(), ByVal pBufferOffset As Integer, ByVal pLength As Integer) As Long
        Dim lData As Byte() = CType(GetValue(pOrdinal), Byte())
        If pBuffer Is Nothing Then Return lData.Length
        pLength = CInt(Math.Max(0, Math.Min(pLength, lData.Length - pDataOffset)))
        Array.Copy(lData, pDataOffset, pBuffer, pBufferOffset, pLength)
        Return pLength
    End Function

    Public Overrides Function GetChar(ByVal pOrdinal As Integer) As Char
        Return CChar(GetValue(pOrdinal))
    End Function

    Public Overrides Function GetChars(ByVal pOrdinal As Integer, ByVal pDataOffset As Long, ByVal pBuffer As Char(), ByVal pBufferOffset As Integer, ByVal pLength As Integer) As Long
        Dim lData As Char() = CStr(GetValue(pOrdinal)).ToCharArray()
        If pBuffer Is Nothing Then Return lData.Length
        pLength = CInt(Math.Max(0, Math.Min(pLength, lData.Length - pDataOffset)))
        Array.Copy(lData, pDataOffset, pBuffer, pBufferOffset, pLength)
        Return pLength
    End Function

    Public Overrides Function GetDateTime(ByVal pOrdinal As Integer) As Date
        Return CDate(GetValue(pOrdinal))
    End Function

    Public Overrides Function GetDecimal(ByVal pOrdinal As Integer) As Decimal
        Return CDec(GetValue(pOrdinal))
    End Function

    Public Overrides Function GetDouble(ByVal pOrdinal As Integer) As Double
        Return CDbl(GetValue(pOrdinal))
    End Function

    Public Overrides Function GetFloat(ByVal pOrdinal As Integer) As Single
        Return CSng(GetValue(pOrdinal))
    End Function

    Public Overrides Function GetGuid(ByVal pOrdinal As Integer) As Guid
        Return CType(GetValue(pOrdinal), Guid)
    End Function

    Public Overrides Function GetInt16(ByVal pOrdinal As Integer) As Short
        Return CShort(GetValue(pOrdinal))
    End Function

    Public Overrides Function GetInt32(ByVal pOrdinal As Integer) As Integer
        Return CInt(GetValue(pOrdinal))
    End Function

    Public Overrides Function GetInt64(ByVal pOrdinal As Integer) As Long
        Return CLng(GetValue(pOrdinal))
    End Function

    Public Overrides Function GetString(ByVal pOrdinal As Integer) As String
        Return CStr(GetValue(pOrdinal))
    End Function

    Public Overrides Function GetEnumerator() As Collections.IEnumerator
        Return New DbEnumerator(Me)
    End Function

End Class
