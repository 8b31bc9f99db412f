' Shows an about dialog: the constructor runs Initializer, which asks the shared GetAboutInfo for
' the application and database version strings and puts them on two labels, and the OK button
' closes the form.
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibrarySharedComponents
Imports SharedLibrary.SharedLibraryData
Partial Public Class frmAboutEvvaDor_Soldevia
    Inherits SharedLibrary.eForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Initializer()
    End Sub

#End Region

#Region " Structures "
    Structure AboutInfo
        Dim ApplicationVersion As String
        Dim DatabaseVersion As String

        Sub New(ByVal pApplicationVersion As String, ByVal pDatabaseVersion As String)
            ApplicationVersion = pApplicationVersion
            DatabaseVersion = pDatabaseVersion
        End Sub
    End Structure
#End Region

#Region " Shared Functions "
    ''' <summary>
    ''' Shared, so the versions can be read without creating the form; the database version is
    ''' looked up only when a main OLE connection exists, otherwise it stays Nothing.
    ''' </summary>
    Public Shared Function GetAboutInfo() As AboutInfo
        Dim dbVersion As String
        If Not IsNothing(SharedLibraryResourcesManager.OleMainConnection) Then
            dbVersion = nvString(DLookUp("SELECT Version FROM RCON0VER"), "غير معروف")
        End If
        Return New AboutInfo(GetApplicationVersion, dbVersion)
    End Function
#End Region

#Region " Local Control Events "
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
#End Region

#Region " Local Functions "
    Private Sub Initializer()
        Try
            ' Any exception from the lookup or the label setup is caught below, so construction
            ' still completes.
            Dim info As AboutInfo = GetAboutInfo()

            lblApplicationVersion.Caption = New DualStrings(info.ApplicationVersion)
            lblDatabaseVersion.Caption = New DualStrings(info.DatabaseVersion)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Sub
#End Region

End Class
