' About dialog that fills two labels with the application version and, when a main OLE connection
' exists, the database version read from RCON0VER; OK closes it. GetAboutInfo is shared, so
' callers can gather the same version pair without showing the form.
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData

Public Class frmAboutEvvaDor_DallaFen
    Inherits SharedLibrary.eForm


    Public Structure AboutInfo
        Public ApplicationVersion As String
        Public DatabaseVersion As String

        Public Sub New(ByVal pApplicationVersion As String, _
                       ByVal pDatabaseVersion As String)

            ApplicationVersion = pApplicationVersion
            DatabaseVersion = pDatabaseVersion
        End Sub
    End Structure


    Public Shared Function GetAboutInfo() As AboutInfo
        Dim DatabaseVersion As String
        ' Without a connection no query runs and DatabaseVersion stays Nothing, so the database
        ' label is given Nothing.
        If Not IsNothing(SharedLibrary.SharedLibrarySharedComponents. _
                SharedLibraryResourcesManager.OleMainConnection) Then
            DatabaseVersion = nvString(DLookUp("SELECT Version FROM RCON0VER"), "غير معروف")
        End If

        Return New AboutInfo( _
            GetApplicationVersion(), DatabaseVersion)
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub Initializer()
        Try
            Dim AboutInfo As AboutInfo = GetAboutInfo()
            Me.lblApplicationVersion.Text = AboutInfo.ApplicationVersion
            Me.lblDatabaseVersion.Text = AboutInfo.DatabaseVersion

        Catch ex As Exception
            ' Any failure while loading versions goes to ErrorMessage instead of escaping the
            ' constructor, so the form still opens.
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Initializer must follow InitializeComponent, since it writes to labels the designer code
    ''' creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Initializer()
    End Sub

End Class
