' Shows an about dialog with the application and database versions. The constructor builds the
' controls, then Initializer fills the two labels from GetAboutInfo, which reads the version table
' only when the shared main connection exists. Any error raised while filling the labels is
' reported through ErrorMessage, so the form still opens. OK only closes the dialog.
#Region " Imports "

Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.DocMergingShared
Imports SharedLibrary.SharedLibrarySharedComponents


#End Region

Public Class frmAboutEvvaDor_Melriren
    Inherits SharedLibrary.eForm

#Region " Structures "
    Structure AboutInfo
        Public ApplicationVersion As String
        Public DatabaseVersion As String

        Public Sub New(ByVal pApplicationVersion As String, _
                        ByVal pDatabaseVersion As String)
            ApplicationVersion = pApplicationVersion
            DatabaseVersion = pDatabaseVersion
        End Sub
    End Structure
#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Must run after InitializeComponent, because it writes to the labels that
        ' InitializeComponent creates.
        Initializer()
    End Sub
#End Region

#Region " Functions "

    Public Shared Function GetAboutInfo() As AboutInfo
        ' Stays Nothing when there is no main connection, so the database label is then left
        ' blank.
        Dim vDatabaseVersion As String
        If Not IsNothing(SharedLibraryResourcesManager.OleMainConnection) Then
            ' The Arabic text is the fallback value passed to nvString along with the looked-up
            ' version.
            vDatabaseVersion = nvString(DLookUp("SELECT Version FROM RCON0VER"), _
                                        "غير معروف")
        End If
        Return New AboutInfo(GetApplicationVersion, vDatabaseVersion)
    End Function

#End Region

#Region " Events Handlers "

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

#End Region

#Region " Subs "
    Private Sub Initializer()
        Try
            Dim aboutInfo As AboutInfo = GetAboutInfo()
            lblApplicationVersion.Text = aboutInfo.ApplicationVersion
            lblDatabaseVersion.Text = aboutInfo.DatabaseVersion
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region

End Class
