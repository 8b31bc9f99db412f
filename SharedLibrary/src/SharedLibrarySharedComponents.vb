' Holds one ResourcesManager shared by the whole library, and uses its error provider to show or
' clear validation icons on controls. It also opens the main OLE DB connection. The connection
' check order is fixed: blank name, then existence, then a read-only attribute against the
' requested mode, and only then the existing connection is closed and reopened with a newly built
' string. OLE DB failures are turned into result codes by searching the exception message.
Imports System.Windows.Forms

Public Module SharedLibrarySharedComponents
    ''' <summary>
    ''' Created once when the module is first used, and exposed read-only. Every helper here works
    ''' on this same instance's error provider and main connection.
    ''' </summary>
    Private gResourcesManager As New ResourcesManager
    Public ReadOnly Property SharedLibraryResourcesManager() As ResourcesManager
        Get
            Return gResourcesManager
        End Get
    End Property
    ''' <summary>
    ''' Does nothing for an empty message or a missing control. To remove an icon, call
    ''' ClearControlError.
    ''' </summary>
    Public Sub ShowControlError(ByVal pControl As Control, ByVal pMessage As String)
        If pMessage <> "" AndAlso Not IsNothing(pControl) Then
            SetErrorAlignment(pControl)
            SharedLibraryResourcesManager.MainErrorProvider.SetError(pControl, pMessage)
        End If
    End Sub
    ''' <summary>
    ''' Places the icon on the side that follows the reading direction: right for RightToLeft.No,
    ''' left otherwise, including Inherit. A multiline TextBox then overrides this with the top
    ''' corner, so the icon stays by the first line instead of the vertical middle of a tall box.
    ''' </summary>
    Private Sub SetErrorAlignment(ByVal pControl As Control)
        With SharedLibraryResourcesManager.MainErrorProvider
            If pControl.RightToLeft = RightToLeft.No Then
                .SetIconAlignment(pControl, ErrorIconAlignment.MiddleRight)
            Else
                .SetIconAlignment(pControl, ErrorIconAlignment.MiddleLeft)
            End If
            If TypeOf pControl Is TextBox AndAlso CType(pControl, TextBox).Multiline Then
                If pControl.RightToLeft = RightToLeft.No Then
                    .SetIconAlignment(pControl, ErrorIconAlignment.TopRight)
                Else
                    .SetIconAlignment(pControl, ErrorIconAlignment.TopLeft)
                End If
            End If
        End With
    End Sub
    Public Sub ClearControlError(ByVal pControl As Control)
        If Not IsNothing(pControl) Then
            ' The ErrorProvider treats an empty message as no error and removes the icon.
            SharedLibraryResourcesManager.MainErrorProvider.SetError(pControl, "")
        End If
    End Sub
    Public Function EstablishOleMainConnection(ByVal pDatabaseFileName As String, _
                                       Optional ByVal pDatabasePassword As String = "", _
                                       Optional ByVal pUserName As String = "Admin", _
                                       Optional ByVal pPassword As String = "", _
                                       Optional ByVal pOpenMode As OleConnectionOpenModesEnum = OleConnectionOpenModesEnum.ShareDenyNone) As EstablishOleConnectionResultsEnum
        '**************************************************************
        'Procedure: EstablishOleMainConnection
        'Purpose: 1-Establishes the active connection.
        '         2-Returns suitable error code for reasons of connection failure.
        'Outputs: Error code of EstablishOleMainConnection enumeration
        '**************************************************************
        Dim FullConnectionString As String

        ' The checks run before anything touches the current connection, so a bad file name leaves
        ' an already open main connection alone.
        Try
            If pDatabaseFileName = "" Then
                Return EstablishOleConnectionResultsEnum.BlankFileName
            ElseIf Not IO.File.Exists(pDatabaseFileName) Then
                ' cannot be found
                Return EstablishOleConnectionResultsEnum.FileNotFound
            ElseIf (CInt(IO.File.GetAttributes(pDatabaseFileName)) And FileAttribute.ReadOnly) = FileAttribute.ReadOnly And pOpenMode <> OleConnectionOpenModesEnum.Read Then
                ' A read-only file fails unless Read mode was asked for. For example, ReadOnly
                ' plus Archive attributes with the default ShareDenyNone returns DatabaseReadOnly.
                Return EstablishOleConnectionResultsEnum.DatabaseReadOnly
            End If

            FullConnectionString = BuildOleConnectionString(pDatabaseFileName, pDatabasePassword, pUserName, pPassword, pOpenMode)
            ' An OleDbConnection's ConnectionString cannot be changed while it is open, so the old
            ' connection must be closed first. If the new Open then fails, the main connection is
            ' left closed.
            CloseConnection(gResourcesManager.OleMainConnection)
            With gResourcesManager.OleMainConnection
                .ConnectionString = FullConnectionString
                .Open()
            End With
            Return EstablishOleConnectionResultsEnum.Success
        Catch ex As OleDb.OleDbException
            ' Both catch branches report the exception through ErrorMessage before returning a
            ' code. Only OleDbException gets a specific code from its message.
            ErrorMessage(ex, True)
            Return GetEstablishOleConnectionErrorType(ex)
        Catch ex As Exception
            ErrorMessage(ex, True)
            Return EstablishOleConnectionResultsEnum.ConnectionFailed
        End Try
    End Function
    ''' <summary>
    ''' Matches are case-insensitive substrings tested in order, and the first hit wins. A message
    ''' with both "Unrecognized" and "permission" gives UnrecognizedDatabaseFormat. Nothing maps to
    ''' Success, and unmatched text maps to ConnectionFailed.
    ''' </summary>
    Private Function GetEstablishOleConnectionErrorType(ByVal pOleException As OleDb.OleDbException) As EstablishOleConnectionResultsEnum
        If IsNothing(pOleException) Then
            Return EstablishOleConnectionResultsEnum.Success
        ElseIf InStr(pOleException.Message, "Unrecognized", CompareMethod.Text) > 0 Then
            Return EstablishOleConnectionResultsEnum.UnrecognizedDatabaseFormat
        ElseIf InStr(pOleException.Message, "file already in use", CompareMethod.Text) > 0 Then
            'Is the database being used exclusively?
            Return EstablishOleConnectionResultsEnum.DatabaseOpenedExclusively
        ElseIf InStr(pOleException.Message, "permission", CompareMethod.Text) > 0 Then
            Return EstablishOleConnectionResultsEnum.InsufficientPermissions
        Else
            Return EstablishOleConnectionResultsEnum.ConnectionFailed
        End If
    End Function
    Public Enum EstablishOleConnectionResultsEnum
        Success = 0
        FileNotFound = 1
        DatabaseVersionOlderThanApplication = 2
        DatabaseVersionNewerThanApplication = 3
        DatabaseNotEvvaDor = 4
        BlankFileName = 5
        UnrecognizedDatabaseFormat = 6
        DatabaseOpenedExclusively = 7
        DatabaseReadOnly = 8
        InsufficientPermissions = 9
        ConnectionFailed = 10
    End Enum
End Module
