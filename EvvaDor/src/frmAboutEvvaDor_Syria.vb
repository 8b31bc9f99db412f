' Shows an about dialog with the application and database versions, which the shared GetAboutInfo
' gathers and Initializer copies into two labels while the form is built. The database version is
' read only when the main OLE connection exists.
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryShared.ADOHelper
Imports SharedLibrary.SharedLibraryShared.Dao
Imports SharedLibrary.SharedLibraryShared.DBC
Imports SharedLibrary.SharedLibraryShared.CreateDB
Imports SharedLibrary.SharedLibraryShared.mdlShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibrarySharedComponents

Public Class frmAboutEvvaDor_Syria
    Inherits SharedLibrary.eForm

#Region "Constructor"

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' Must run after InitializeComponent, because it writes to the labels that call creates.
        Initializer()
    End Sub
#End Region


    Public Structure AboutInfo
        Public ApplicationVersion As String
        Public DatabaseVersion As String

        Public Sub New(ByVal pApplicationVersion As String, ByVal pDatabaseVersion As String)
            ApplicationVersion = pApplicationVersion
            DatabaseVersion = pDatabaseVersion
        End Sub
    End Structure

    Public Shared Function GetAboutInfo() As AboutInfo
        Dim lDatabaseVersion As String
        'Database VerSion
        If Not IsNothing(SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection) Then
            ' nvString substitutes the Arabic fallback text when the lookup yields no value;
            ' without a connection this line is skipped and the version stays Nothing.
            lDatabaseVersion = SharedLibrary.SharedLibraryData.nvString(SharedLibrary.SharedLibraryData.DLookUp("SELECT Version FROM RCON0VER"), "غير معروف")
        End If
        Return New AboutInfo(mdlShared.GetApplicationVersion, lDatabaseVersion)
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub Initializer()
        Try
            Dim lInfo As AboutInfo = GetAboutInfo()
            lblApplicationVersion.Text = lInfo.ApplicationVersion
            lblDatabaseVersion.Text = lInfo.DatabaseVersion
        Catch ex As Exception
            ' A failure while reading versions is reported here instead of stopping the form from
            ' opening.
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    End Sub
End Class
