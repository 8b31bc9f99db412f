Imports System.Windows.Forms
Imports EvvaDor

''' <summary>
''' The program's start as EntryPoint.Main runs it: the dongle check (absent here), the settings,
''' the connection to the database the settings name, the main window and the login.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Main_RunsInDemoModeAndLogsTheAdministratorIntoTheConnectedMainWindow()
        StartAfresh()
        ' A new process starts in Arabic.
        SharedLibrary.SLConstants.IsArabic = True
        Dim lDatabase As String = NewDatabaseFile()
        SharedLibrary.SharedLibraryShared.WriteRegistryValue(MRConstants.RegistryRootKey, "DataPath", Path.GetDirectoryName(lDatabase))
        SharedLibrary.SharedLibraryShared.WriteRegistryValue(MRConstants.RegistryRootKey, "DatabaseFileName", lDatabase)
        SharedLibrary.SharedLibraryShared.WriteRegistryValue(MRConstants.RegistryRootKey, "IsArabic", "False")
        Dim lCaption As String = ""
        Dim lEnabledMenus As New List(Of String)

        Using lDriver As New DialogDriver
            lDriver.FormAnswer = Function(pForm)
                                     If LogIn(pForm, "admin", "") Then Return True
                                     If TypeOf pForm Is frmMain AndAlso pForm.Text.Contains("Administrator") Then
                                         lCaption = pForm.Text
                                         For Each lItem As MenuItem In pForm.Menu.MenuItems
                                             If lItem.Enabled Then lEnabledMenus.Add(lItem.Text)
                                         Next
                                         pForm.Close()
                                         Return True
                                     End If
                                     Return False
                                 End Function
            EntryPoint.Main(New String() {})

            ' The notice comes before the language setting is read, so it is in Arabic: at most 3
            ' agents and 5 contracts.
            Assert.Contains(lDriver.Messages, Function(pText) pText.Contains("عدد العملاء الأعظمي: 3") AndAlso pText.Contains("عدد العقود الأعظمي: 5"))
        End Using
        Assert.Equal("EvvaDor - <Administrator>", lCaption)
        Assert.True(MRConstants.IsAdmin)
        Assert.Equal("Admin", MRConstants.UserName)
        Assert.Equal(lDatabase, SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection.DataSource)
        Assert.True(lEnabledMenus.Count > 5)
    End Sub

End Class
