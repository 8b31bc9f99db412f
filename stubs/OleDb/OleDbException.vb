' Stands in for System.Data.OleDb.OleDbException, OleDbError and OleDbErrorCollection. SQLite's
' failures are reported with the Jet engine's messages and numbers (Errors(0).SQLState and
' NativeError hold the Jet error number), since the program tests the message text: "duplicate",
' "delete" with the related table's name in quotes, "Unrecognized", "file already in use",
' "permission", "No value given for one or more required parameters.".

Public Class OleDbException
    Inherits DbException

    Private ReadOnly gErrors As New OleDbErrorCollection

    Friend Sub New(ByVal pMessage As String, ByVal pNumber As Integer)
        MyBase.New(pMessage, &H80004005)
        gErrors.Add(New OleDbError(pMessage, pNumber))
        Source = OleDbError.EngineName
    End Sub

    Public ReadOnly Property Errors() As OleDbErrorCollection
        Get
            Return gErrors
        End Get
    End Property

    ''' <summary>
    ''' The Jet counterpart of an SQLite failure. pFileName names the database file in the
    ''' messages about opening it; pRelatedTable is the table a FOREIGN KEY failure concerns and
    ''' pIsParent tells whether the failing statement deleted or changed the referenced row.
    ''' </summary>
    Friend Shared Function FromSqlite(ByVal pException As SqliteException, ByVal pFileName As String, Optional ByVal pRelatedTable As String = "", Optional ByVal pIsParent As Boolean = True) As OleDbException
        ' Mono.Data.Sqlite puts a generic first line before SQLite's own message.
        Dim lText As String = pException.Message.Substring(pException.Message.IndexOf(vbLf) + 1).Trim()
        Dim lMatch As Match

        Select Case pException.ErrorCode
            Case SQLiteErrorCode.NotADatabase
                Return New OleDbException("Unrecognized database format '" & pFileName & "'.", 3343)
            Case SQLiteErrorCode.Busy, SQLiteErrorCode.Locked
                Return New OleDbException("Could not use '" & pFileName & "'; file already in use.", 3045)
            Case SQLiteErrorCode.CantOpen, SQLiteErrorCode.Perm, SQLiteErrorCode.Auth
                Return New OleDbException("The database engine cannot open the file '" & pFileName & "'. It is already opened exclusively by another user, or you need permission to view its data.", 3051)
            Case SQLiteErrorCode.ReadOnly
                Return New OleDbException("Cannot update. Database or object is read-only.", 3027)
        End Select

        If lText.StartsWith("UNIQUE constraint failed") Then
            Return New OleDbException("The changes you requested to the table were not successful because they would create duplicate values in the index, primary key, or relationship. " &
                                      "Change the data in the field or fields that contain duplicate data, remove the index, or redefine the index to permit duplicate entries and try again.", 3022)
        ElseIf lText.StartsWith("FOREIGN KEY constraint failed") AndAlso pIsParent Then
            Return New OleDbException("The record cannot be deleted or changed because table '" & pRelatedTable & "' includes related records.", 3200)
        ElseIf lText.StartsWith("FOREIGN KEY constraint failed") Then
            Return New OleDbException("You cannot add or change a record because a related record is required in table '" & pRelatedTable & "'.", 3201)
        ElseIf lText.StartsWith("NOT NULL constraint failed: ") Then
            Return New OleDbException("The field '" & lText.Substring(28) & "' cannot contain a Null value because the Required property for this field is set to True. Enter a value in this field.", 3314)
        ElseIf lText.StartsWith("no such column") Then
            ' Jet takes an unknown name for a parameter that got no value.
            Return New OleDbException("No value given for one or more required parameters.", 3061)
        End If
        lMatch = Regex.Match(lText, "^no such table: (?:main\.)?(.*)$")
        If lMatch.Success Then
            Return New OleDbException("The database engine cannot find the input table or query '" & lMatch.Groups(1).Value & "'. Make sure it exists and that its name is spelled correctly.", 3078)
        End If
        Return New OleDbException(lText, 3000 + pException.ErrorCode)
    End Function

End Class

Public Class OleDbError

    Friend Const EngineName As String = "Microsoft JET Database Engine"
    Private ReadOnly gMessage As String
    Private ReadOnly gNumber As Integer

    Friend Sub New(ByVal pMessage As String, ByVal pNumber As Integer)
        gMessage = pMessage
        gNumber = pNumber
    End Sub

    Public ReadOnly Property Message() As String
        Get
            Return gMessage
        End Get
    End Property

    Public ReadOnly Property NativeError() As Integer
        Get
            Return gNumber
        End Get
    End Property

    Public ReadOnly Property SQLState() As String
        Get
            Return CStr(gNumber)
        End Get
    End Property

    Public ReadOnly Property Source() As String
        Get
            Return EngineName
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return gMessage
    End Function

End Class

Public Class OleDbErrorCollection
    Inherits Collections.ReadOnlyCollectionBase

    Friend Sub Add(ByVal pError As OleDbError)
        InnerList.Add(pError)
    End Sub

    Default Public ReadOnly Property Item(ByVal pIndex As Integer) As OleDbError
        Get
            Return CType(InnerList(pIndex), OleDbError)
        End Get
    End Property

End Class
