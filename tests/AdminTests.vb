Imports System.Windows.Forms
Imports EvvaDor
Imports SharedLibrary.SharedLibraryData

''' <summary>
''' The administration jobs, each from the program's start (EntryPoint.Main, the login, the main
''' window's menus): users and rights, the general options, the Database menu and the start's
''' connection branches, compact and repair with the hidden F12 repair, the diskette backup and
''' restore (no diskette drive here), and the Help menu.
''' </summary>
Public Class AdminTests

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own database
    ''' file. Its folder then serves as the data path, the parent of the Backup folder and the place
    ''' for template files.
    ''' </summary>
    Private ReadOnly gDatabase As String = NewDatabaseFile()
    Private ReadOnly gFolder As String = Path.GetDirectoryName(gDatabase)
    ''' <summary>
    ''' How each modal form a test expects is answered: run from a timer of its own once the form
    ''' shows, so that the message boxes it raises are answered by the DialogDriver meanwhile.
    ''' </summary>
    Private ReadOnly gAnswers As New Dictionary(Of Type, Action(Of Form))
    ''' <summary>
    ''' Replaced by the driver's list on each RunProgram call, so after a test's last run it holds
    ''' only that run's messages. The indexes and Skip(1) used in the tests count within a single
    ''' run.
    ''' </summary>
    Private gMessages As List(Of String)
    ''' <summary>
    ''' Read before any run, because a run can switch the language through mnuChangeLanguage.
    ''' RunProgram and the login test write this value back after each start.
    ''' </summary>
    Private ReadOnly gWasArabic As Boolean = SharedLibrary.SLConstants.IsArabic

    ''' <summary>
    ''' StartAfresh comes first, and the settings are written after it. They point the program at
    ''' this test's database and folders. IsArabic is set to False so the first start is in English,
    ''' which the title and message assertions compare against.
    ''' </summary>
    Public Sub New()
        StartAfresh()
        SetSetting("DataPath", gFolder)
        SetSetting("BackupDatabasesPath", Path.Combine(gFolder, "Backup"))
        SetSetting("DatabaseFileName", gDatabase)
        SetSetting("IsArabic", "False")
    End Sub

    Private Shared Sub SetSetting(ByVal pName As String, ByVal pValue As String)
        SharedLibrary.SharedLibraryShared.WriteRegistryValue(MRConstants.RegistryRootKey, pName, pValue)
    End Sub

    ''' <summary>
    ''' An absent value reads as "" rather than Nothing, so NotEqual checks against a file name
    ''' still hold before the option is ever saved.
    ''' </summary>
    Private Shared Function Setting(ByVal pName As String) As String
        Return CStr(SharedLibrary.SharedLibraryShared.ReadRegistryValue(MRConstants.RegistryRootKey, pName, ""))
    End Function

    ''' <summary>
    ''' Starts the program, logs in and runs pInMain in the main window once its constructor (and
    ''' every connection dialog in it) is done, then closes the program. An exception in pInMain
    ''' fails the test.
    ''' </summary>
    Private Sub RunProgram(ByVal pUser As String, ByVal pPassword As String, ByVal pInMain As Action(Of frmMain))
        ' Both locals are captured by the lambdas below. The lambdas run on the program's thread
        ' while EntryPoint.Main is still running, and the locals are read only after it returns.
        Dim lFailure As Exception = Nothing
        Dim lDone As Boolean
        Using lDriver As New DialogDriver
            gMessages = lDriver.Messages
            ' The checks run in order: the login, then any answer registered in gAnswers, then the
            ' finished main window. Any other form gets False.
            lDriver.FormAnswer = Function(pForm)
                                     If LogIn(pForm, pUser, pPassword) Then Return True
                                     If gAnswers.ContainsKey(pForm.GetType()) Then
                                         Dim lAnswer As Action(Of Form) = gAnswers(pForm.GetType())
                                         Later(Sub() lAnswer(pForm))
                                         Return True
                                     End If
                                     ' The title test accepts both the English title and the
                                     ' Arabic administrator title, so a run that starts in Arabic
                                     ' still counts. While frmMain's constructor is on the stack
                                     ' the form is not answered. pInMain therefore waits until the
                                     ' constructor, with any connection dialog it opens, has
                                     ' returned. lDone keeps pInMain to a single run even if the
                                     ' main window is shown again.
                                     If TypeOf pForm Is frmMain AndAlso (pForm.Text.StartsWith("EvvaDor -") OrElse pForm.Text.EndsWith("<المدير>")) AndAlso Not lDone AndAlso Not New StackTrace().ToString().Contains("frmMain..ctor") Then
                                         lDone = True
                                         Later(Sub()
                                                   Try
                                                       pInMain(CType(pForm, frmMain))
                                                   Catch ex As Exception
                                                       lFailure = ex
                                                   End Try
                                                   ' The window is closed whether pInMain threw or not,
                                                   ' so that EntryPoint.Main can return and the failure
                                                   ' can be reported.
                                                   pForm.Close()
                                                   ' A main window left disabled ignores Close; the test then fails instead of waiting.
                                                   If Not pForm.IsDisposed Then Application.ExitThread()
                                               End Sub)
                                         Return True
                                     End If
                                     Return False
                                 End Function
            ' Runs the whole program on this thread; it returns only when its message loop ends,
            ' after the main window closes or ExitThread is called.
            EntryPoint.Main(New String() {})
        End Using
        ' The closed main window and the language are left as found for the tests that follow.
        EntryPoint.MainForm = Nothing
        SharedLibrary.SLConstants.IsArabic = gWasArabic
        ' The failure is rethrown only after the shared state is reset, so a failing test leaves
        ' nothing behind for the next one. It comes before the lDone check, so the real cause is
        ' reported first.
        If lFailure IsNot Nothing Then Throw New Exception("In the main window: " & lFailure.Message, lFailure)
        Assert.True(lDone, "The main window was never reached.")
    End Sub

    ''' <summary>
    ''' Reads the private field whose name is the menu name with a leading underscore. A misspelt
    ''' name makes GetField return Nothing, and the call then fails with NullReferenceException.
    ''' </summary>
    Private Shared Function MenuItem(ByVal pMain As frmMain, ByVal pName As String) As MenuItem
        Return CType(GetType(frmMain).GetField("_" & pName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pMain), MenuItem)
    End Function

    ''' <summary>
    ''' Takes the most recently opened child of that type, so it finds the form a menu click has
    ''' just opened. Last throws InvalidOperationException if no such child is open.
    ''' </summary>
    Private Shared Function Child(Of T As Form)(ByVal pMain As frmMain) As T
        Return pMain.MdiChildren.OfType(Of T)().Last()
    End Function

    ''' <summary>
    ''' Runs through the program's own main connection, the one its forms read and write, not
    ''' through a separate connection.
    ''' </summary>
    Private Shared Sub Execute(ByVal pSql As String)
        RunSql(SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection, pSql)
    End Sub

    ''' <summary>
    ''' Convert.ToString turns both Nothing and DBNull into "", so a missing row or a null field
    ''' compares as an empty string.
    ''' </summary>
    Private Shared Function Value(ByVal pSql As String) As String
        Return Convert.ToString(DLookUp(pSql))
    End Function

    Private Sub AddAgentSami()
        ' The fixed ID is the one the receipt row in the compact-and-repair test refers to as its
        ' agent.
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA) VALUES ('{11111111-1111-1111-1111-111111111111}', 1, 'Sami')")
    End Sub

    <Fact>
    Public Sub Users_AUserAddedWithRightsGetsOnlyTheMenusAndFormActionsAllowed()
        RunProgram("Admin", "", Sub(pMain)
                                    AddAgentSami()
                                    MenuItem(pMain, "mnuUsersAccounts").PerformClick()
                                    Dim lUsers As frmUsers = Child(Of frmUsers)(pMain)
                                    Enter(lUsers, "txtUserName", "clerk")
                                    Enter(lUsers, "txtPassword", "pw1")
                                    Enter(lUsers, "txtPasswordConfirmation", "pw1")
                                    ' The rights grid holds one row per form. Only three rights
                                    ' are turned off; every other right keeps the value the grid
                                    ' showed.
                                    For Each lRow As DataRowView In CType(FindControl(Of DataGrid)(lUsers, "dgPrivilege").DataSource, DataView)
                                        If CInt(lRow("Form")) = mdlShared.FormEnum.Buildings Then lRow("ShowAllowed") = False
                                        If CInt(lRow("Form")) = mdlShared.FormEnum.Agents Then lRow("AdditionAllowed") = False
                                        If CInt(lRow("Form")) = mdlShared.FormEnum.ClosedRentContracts Then lRow("ShowAllowed") = False
                                    Next
                                    ' CommitChanges returns True only when the new user and its
                                    ' rights were saved. The checks below read the saved rows
                                    ' after the program has closed.
                                    Assert.True(FindControl(Of SharedLibrary.DataBinder)(lUsers, "dbMain").CommitChanges())
                                End Sub)
        Assert.False(CBool(DLookUp("SELECT IsAdmin FROM RCON0USR WHERE UserName = 'clerk'")))
        Assert.Equal("pw1", mdlShared.DecryptString(CType(DLookUp("SELECT UserPassword FROM RCON0USR WHERE UserName = 'clerk'"), Byte())))
        ' True is stored as -1 and False as 0. "0|-1|-1" thus means Buildings may not be shown but
        ' may still be added to and updated.
        Assert.Equal("0|-1|-1", Value("SELECT ShowAllowed & '|' & AdditionAllowed & '|' & UpdateAllowed FROM RCON0PRV WHERE Form = " & CInt(mdlShared.FormEnum.Buildings)))

        RunProgram("clerk", "pw1", Sub(pMain)
                                       ' A plain user's name appears in the title as it is; the
                                       ' administrator's title ends in "<Administrator>" instead.
                                       Assert.Equal("EvvaDor - clerk", pMain.Text)
                                       Assert.False(MenuItem(pMain, "mnuBuildingsForm").Enabled)
                                       Assert.False(MenuItem(pMain, "mnuNewAgent").Enabled)
                                       Assert.True(MenuItem(pMain, "mnuAllAgents").Enabled)
                                       Assert.True(MenuItem(pMain, "mnuFlatsForm").Enabled)
                                       MenuItem(pMain, "mnuAllAgents").PerformClick()
                                       ' The agents form's binder takes its rights from RCON0PRV.
                                       ' With addition turned off for Agents, only update and
                                       ' delete remain allowed.
                                       Dim lAgents As SharedLibrary.DataBinder = FindControl(Of SharedLibrary.DataBinder)(Child(Of frmAgents)(pMain), "dbAgents")
                                       Assert.False(lAgents.IsAdditionAllowed)
                                       Assert.True(lAgents.IsUpdatingAllowed AndAlso lAgents.IsDeletingAllowed)
                                       ' Open sale contracts go by their own right, not by closed rent contracts'.
                                       MenuItem(pMain, "mnuOpenedBuyContracts").PerformClick()
                                       Assert.True(Child(Of frmContracts)(pMain).Visible)
                                       ' The menu item is off; a form asked for anyway refuses to show.
                                       MenuItem(pMain, "mnuBuildingsForm").PerformClick()
                                       Assert.Contains("The current user doesn't have the permission to open the form", gMessages)
                                       ' The menu is never really opened in a test, so its popup
                                       ' handler is invoked directly. The Visible check that
                                       ' follows depends on that handler having run.
                                       GetType(MenuItem).GetMethod("OnPopup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MenuItem(pMain, "mnuConstants"), New Object() {EventArgs.Empty})
                                       Assert.False(MenuItem(pMain, "mnuUsersAccounts").Visible)
                                   End Sub)
    End Sub

    <Fact>
    Public Sub Users_ALoginOrPasswordChangeGoesThroughOnlyWithTheRightOldPasswordAndConfirmation()
        ' The first start sets the password that the login tries below are checked against.
        RunProgram("Admin", "", Sub(pMain) mdlShared.SetUserPassword("Admin", "secret"))
        ' A wrong password keeps the login open for another try; the right one gets in.
        Dim lOpen As New List(Of Boolean)
        Dim lTitles As New List(Of String)
        ' Read through the closure at each login, so assigning a new action to lTries before the
        ' second start changes how that start's login is answered.
        Dim lTries As Action(Of Form) = Sub(pForm) InTurn(pForm, lOpen, Sub() LogIn(pForm, "Admin", "wrong"), Sub() LogIn(pForm, "Admin", "secret"))
        Using lDriver As New DialogDriver
            lDriver.FormAnswer = Function(pForm)
                                     If TypeOf pForm Is frmLogin Then
                                         lTries(pForm)
                                         Return True
                                     End If
                                     ' Each finished main window is closed as soon as it is seen,
                                     ' recording only its title. A start that is cancelled at the
                                     ' login adds no title.
                                     If TypeOf pForm Is frmMain AndAlso Not New StackTrace().ToString().Contains("frmMain..ctor") Then
                                         lTitles.Add(pForm.Text)
                                         pForm.Close()
                                         Return True
                                     End If
                                     Return False
                                 End Function
            EntryPoint.Main(New String() {})
            Assert.Contains("The password is not correct", lDriver.Messages)
            ' Cancel at the start's login ends the program, as nobody logged in.
            lTries = Sub(pForm) InTurn(pForm, lOpen, Sub() Press(pForm, "btnCancel"))
            EntryPoint.Main(New String() {})
        End Using
        ' The same reset that RunProgram does, needed because this test drives EntryPoint.Main
        ' itself.
        EntryPoint.MainForm = Nothing
        SharedLibrary.SLConstants.IsArabic = gWasArabic
        ' One entry per login answer across both starts: the wrong and the right try of the first
        ' start, and the cancel of the second.
        Assert.Equal({True, True, True}, lOpen.ToArray())
        Assert.Equal({"EvvaDor - <Administrator>"}, lTitles.ToArray())

        ' Change password: a wrong old password, then a confirmation that differs, keep the dialog
        ' open and the password as it was; the third try stores the new one.
        Dim lSteps As String()() = {New String() {"wrong", "n1", "n1"}, New String() {"secret", "n1", "n2"}, New String() {"secret", "n1", "n1"}}
        Dim lChanges As New List(Of Action)
        For Each lStep As String() In lSteps
            ' Each action captures its own lStep, because a For Each variable is new in each pass
            ' for a lambda. The three dialogs therefore get the three triples in order.
            lChanges.Add(Sub()
                           Dim lForm As Form = Application.OpenForms.OfType(Of frmChangePassword)().Single()
                           FindControl(Of TextBox)(lForm, "txtOldPassword").Text = lStep(0)
                           FindControl(Of TextBox)(lForm, "txtNewPassword").Text = lStep(1)
                           FindControl(Of TextBox)(lForm, "txtPasswordConfirmation").Text = lStep(2)
                           Press(lForm, "btnOK")
                           ' The stored password is compared only when the confirmation differs
                           ' from "n1". Of the three steps, that is only the second ("secret",
                           ' "n1", "n2").
                           If lStep(2) <> "n1" Then Assert.Equal("secret", mdlShared.DecryptString(CType(DLookUp("SELECT UserPassword FROM RCON0USR"), Byte())))
                       End Sub)
        Next
        lOpen.Clear()
        gAnswers(GetType(frmChangePassword)) = Sub(pForm) InTurn(pForm, lOpen, lChanges.ToArray())
        RunProgram("Admin", "secret", Sub(pMain) MenuItem(pMain, "mnuChangePassword").PerformClick())
        Assert.Equal({True, True, True}, lOpen.ToArray())
        ' The messages after the run's first one are compared. Exactly these two errors are
        ' expected, and no message is expected for the successful third try.
        Assert.Equal({"The password is not correct", "The new password and the confirmed one are not the same"}, gMessages.Skip(1).ToArray())
        ' A new start that logs in with "n1" shows the new password was stored, not only accepted
        ' by the dialog.
        RunProgram("Admin", "n1", Sub(pMain) Assert.Equal("EvvaDor - <Administrator>", pMain.Text))
    End Sub

    <Fact>
    Public Sub Options_GoToTheRegistryAndTheReportHeaderToTheDatabase()
        Dim lTemplate As String = Path.Combine(gFolder, "Lease.rtf")
        ' A minimal RTF body is enough; the options need existing files to point at.
        File.WriteAllText(lTemplate, "{\rtf1 Lease}")
        Dim lSellReceipt As String = Path.Combine(gFolder, "SellReceipt.rtf")
        Dim lFreeReceipt As String = Path.Combine(gFolder, "Receipt.rtf")
        File.WriteAllText(lSellReceipt, "{\rtf1 Sell receipt}")
        File.WriteAllText(lFreeReceipt, "{\rtf1 Receipt}")
        ' Each line is written to its row when it is left.
        gAnswers(GetType(frmEditReportHeader)) = Sub(pForm)
                                                     FindControl(Of Control)(pForm, "txtLine1").Focus()
                                                     FindControl(Of Control)(pForm, "txtLine1").Text = "Realty office"
                                                     FindControl(Of Control)(pForm, "txtLine2").Focus()
                                                     FindControl(Of Control)(pForm, "txtLine2").Text = "Main street 5"
                                                     ' Moving focus back to the first line leaves
                                                     ' txtLine2, so its text is written before OK is
                                                     ' pressed.
                                                     FindControl(Of Control)(pForm, "txtLine1").Focus()
                                                     Press(pForm, "btnOK")
                                                 End Sub
        SetSetting("SellContractTemplateFileName", lTemplate)
        SetSetting("AlienationTemplateFileName", lTemplate)
        RunProgram("Admin", "", Sub(pMain)
                                    MenuItem(pMain, "mnuGeneralConstants").PerformClick()
                                    Dim lOptions As frmConstants = Child(Of frmConstants)(pMain)
                                    Enter(lOptions, "txtContractTemplateFile", lTemplate)
                                    Enter(lOptions, "txtContractFilesPath", gFolder)
                                    Enter(lOptions, "txtCurrencyName", "")
                                    ' A missing currency name is asked for and nothing is saved.
                                    Press(lOptions, "btnOK")
                                    Assert.Contains("Please enter curreny name", gMessages)
                                    Assert.True(lOptions.Visible)
                                    ' Checked through the registry, because the options form
                                    ' writes its values there only on a successful OK.
                                    Assert.NotEqual(lTemplate, Setting("ContractTemplateFileName"))
                                    Enter(lOptions, "txtCurrencyName", "Dollar")
                                    Enter(lOptions, "txtCurrencyFraction", "Cent")
                                    Enter(lOptions, "txtSellReceiptTemplate", lSellReceipt)
                                    Enter(lOptions, "txtReceiptTemplate", lFreeReceipt)
                                    ' Index 1 is saved as ImageStorageType "1", and the checked
                                    ' box is saved as ReportHeaderVisible "-1", as the assertion
                                    ' after the run shows.
                                    FindControl(Of ComboBox)(lOptions, "cboImageStorageType").SelectedIndex = 1
                                    FindControl(Of CheckBox)(lOptions, "chkDisplayReportHeader").Checked = True
                                    Enter(lOptions, "txtReportHeaderNameA", "Head office")
                                    Press(lOptions, "btnEditReportHeaderText")
                                    Press(lOptions, "btnOK")
                                    Assert.False(lOptions.Visible)
                                    ' The switch is kept in the registry, so the second start
                                    ' below opens in Arabic even though the constructor wrote
                                    ' IsArabic False.
                                    MenuItem(pMain, "mnuChangeLanguage").PerformClick()
                                End Sub)
        Assert.Equal({"Dollar", "Cent", lTemplate, gFolder, "1", "-1"}, {Setting("CurrencyName"), Setting("CurrencyFractionName"), Setting("ContractTemplateFileName"), Setting("ContractFilesPath"), Setting("ImageStorageType"), Setting("ReportHeaderVisible")})
        Assert.Equal("Head office", Value("SELECT NameA FROM RCON0THH"))
        Assert.Equal("Realty office|Main street 5", Value("SELECT TextLine1 & '|' & TextLine2 FROM RCON0RHT"))
        ' The header lines table must hold ten rows. MAX compares text, so "Realty office" wins
        ' over "Main street 5" (R sorts after M); this shows the first line reached that table.
        Assert.Equal("10|Realty office", Value("SELECT COUNT(*) & '|' & MAX(TextValue) FROM RCON0THL"))

        ' The next start, with nothing kept but the registry, shows the receipt templates (which
        ' the receipts' print reads) and is in the language switched to.
        MRConstants.SellReceiptTemplateFileName = ""
        MRConstants.ReceiptTemplateFileName = ""
        SetSetting("SellReceiptTemplateFileName", lSellReceipt)
        SetSetting("ReceiptTemplateFileName", lFreeReceipt)
        RunProgram("Admin", "", Sub(pMain)
                                    Assert.Equal("مساعدة", MenuItem(pMain, "mnuHelp").Text)
                                    MenuItem(pMain, "mnuGeneralConstants").PerformClick()
                                    Dim lOptions As frmConstants = Child(Of frmConstants)(pMain)
                                    Assert.Equal({lSellReceipt, lFreeReceipt}, {FindControl(Of Control)(lOptions, "txtSellReceiptTemplate").Text, FindControl(Of Control)(lOptions, "txtReceiptTemplate").Text})
                                    lOptions.Close()
                                End Sub)
        Assert.Equal(lSellReceipt, MRConstants.SellReceiptTemplateFileName)
    End Sub

    <Fact>
    Public Sub DatabaseMenu_ShowsBacksUpAndChangesTheCurrentDatabase()
        Dim lOther As String = NewDatabaseFile()
        Dim lShown As String = ""
        RunProgram("Admin", "", Sub(pMain)
                                    ' Answers are looked up each time a form shows, so a test may
                                    ' swap the frmDatabase answer between menu clicks of the same
                                    ' run.
                                    gAnswers(GetType(frmDatabase)) = Sub(pForm)
                                                                         lShown = FindControl(Of TextBox)(pForm, "txtCurrentDatabaseFileName").Text & "|" & FindControl(Of Control)(pForm, "lblDatabaseMainVersion").Text
                                                                         Press(pForm, "btnOK")
                                                                     End Sub
                                    MenuItem(pMain, "mnuCurrentDatabase").PerformClick()
                                    Assert.Equal(gDatabase & "|" & MRConstants.DatabaseVersion, lShown)

                                    gAnswers(GetType(frmDatabase)) = Sub(pForm)
                                                                         Dim lSuggest As LinkLabel = FindControl(Of LinkLabel)(pForm, "lblNewDatabase")
                                                                         ' The link is clicked through its protected handler
                                                                         ' with no link object. The file it suggests must be
                                                                         ' the dated name in the Backup folder checked below.
                                                                         GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lSuggest, New Object() {New LinkLabelLinkClickedEventArgs(Nothing)})
                                                                         Press(pForm, "btnOK")
                                                                     End Sub
                                    MenuItem(pMain, "mnuBackUp").PerformClick()
                                    ' The name carries the current date as two-digit day,
                                    ' two-digit month and four-digit year, joined by underscores.
                                    Dim lBackup As String = Path.Combine(gFolder, "Backup", "EvvaDor_Backup_" & Date.Now.ToString("dd_MM_yyyy") & ".rdf")
                                    ' The backup is compared byte for byte with the database, so
                                    ' it must be a plain copy of the file.
                                    Assert.Equal(File.ReadAllBytes(gDatabase), File.ReadAllBytes(lBackup))

                                    ' The current database is refused as the one to change to.
                                    gAnswers(GetType(frmDatabase)) = Sub(pForm)
                                                                         ' Offering the current file must leave the dialog
                                                                         ' open; only the second file, from NewDatabaseFile,
                                                                         ' is accepted.
                                                                         FindControl(Of TextBox)(pForm, "txtDatabaseFileName").Text = gDatabase
                                                                         Press(pForm, "btnOK")
                                                                         Assert.True(pForm.Visible)
                                                                         FindControl(Of TextBox)(pForm, "txtDatabaseFileName").Text = lOther
                                                                         Press(pForm, "btnOK")
                                                                     End Sub
                                    MenuItem(pMain, "mnuChangeDatabase").PerformClick()
                                    Assert.Equal(lOther, SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection.DataSource)
                                End Sub)
        Assert.Contains(gMessages, Function(pText) pText.StartsWith("Database: ") AndAlso pText.EndsWith("Is the current database, please specify another one"))
        Assert.Contains(gMessages, Function(pText) pText.StartsWith("Connected successfully to the database:"))
        Assert.Equal(lOther, Setting("DatabaseFileName"))
    End Sub

    <Fact>
    Public Sub Start_AMissingReadOnlyOrOlderDatabaseIsOfferedTheWayOut()
        Dim lDialogs As New List(Of String)
        ' The caption of the create button tells which case the dialog is in: "Create New
        ' Database" or "Upgrade Database". Connecting to another database is chosen each time.
        gAnswers(GetType(frmDatabaseDialog)) = Sub(pForm)
                                                   lDialogs.Add(FindControl(Of Control)(pForm, "btnCreateNewDatabase").Text & ": " & FindControl(Of Control)(pForm, "lblMessage").Text)
                                                   Press(pForm, "btnConnectToDatabase")
                                               End Sub
        gAnswers(GetType(frmDatabase)) = Sub(pForm)
                                             FindControl(Of TextBox)(pForm, "txtDatabaseFileName").Text = gDatabase
                                             Press(pForm, "btnOK")
                                         End Sub
        ' A missing file: the dialog connects to an existing database.
        SetSetting("DatabaseFileName", Path.Combine(gFolder, "gone.rdf"))
        RunProgram("Admin", "", Sub(pMain) Assert.True(pMain.Enabled))
        Assert.StartsWith("Create New Database: Cannot open database file:", lDialogs(0))
        ' The file chosen in frmDatabase replaces the missing one in the registry.
        Assert.Equal(gDatabase, Setting("DatabaseFileName"))

        ' A read-only file is made writable when the user agrees.
        File.SetAttributes(gDatabase, FileAttributes.ReadOnly)
        ' Marking this database as version 5.0 makes it the older database that the third start
        ' below meets.
        RunProgram("Admin", "", Sub(pMain) Execute("UPDATE RCON0VER SET Version = '5.0'"))
        Assert.Contains(gMessages, Function(pText) pText.StartsWith("Database file is marked as readonly"))
        ' The read-only attribute has been removed by the time the run ends.
        Assert.Equal(FileAttributes.Normal, File.GetAttributes(gDatabase))

        ' An older database offers the upgrade; connecting to another one gets past it.
        Dim lOlder As String = gDatabase
        SetSetting("DatabaseFileName", lOlder)
        gAnswers(GetType(frmDatabase)) = Sub(pForm)
                                             ' A brand-new file is chosen, so the upgrade dialog
                                             ' is left by connecting elsewhere rather than by
                                             ' upgrading.
                                             FindControl(Of TextBox)(pForm, "txtDatabaseFileName").Text = NewDatabaseFile()
                                             Press(pForm, "btnOK")
                                         End Sub
        RunProgram("Admin", "", Sub(pMain) Assert.True(pMain.Enabled))
        ' Index 1 is the upgrade dialog, so the read-only start above added no dialog to the list.
        Assert.StartsWith("Upgrade Database: The version of the Current database", lDialogs(1))
        Assert.Contains("Current database version: 5.0", lDialogs(1))
        Assert.NotEqual(lOlder, Setting("DatabaseFileName"))
    End Sub

    <Fact>
    Public Sub CompactAndRepair_KeepTheDataAndF12RevealsTheReceiptNameRepair()
        RunProgram("Admin", "", Sub(pMain)
                                    AddAgentSami()
                                    ' The receipt refers to Sami by the agent's ID and leaves
                                    ' FromAgentName empty. The F12 repair is expected to fill that
                                    ' field.
                                    Execute("INSERT INTO RDAT0RCV (ID, IsRCV, BillNo, RCON0AGN_ID) VALUES ('{22222222-2222-2222-2222-222222222222}', -1, 1, '{11111111-1111-1111-1111-111111111111}')")
                                    MenuItem(pMain, "mnuCompactAndRepairDatabase").PerformClick()
                                    Assert.Contains("Database compacted successfully", gMessages)
                                    Assert.Equal("Sami", Value("SELECT NameA FROM RCON0AGN"))

                                    Assert.False(MenuItem(pMain, "mnuRepairDatabase").Visible)
                                    ' F12 is sent through the protected OnKeyDown of the main
                                    ' window, as no real key press reaches it in a test. The
                                    ' repair item is expected to be hidden until then.
                                    GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pMain, New Object() {New KeyEventArgs(Keys.F12)})
                                    Assert.True(MenuItem(pMain, "mnuRepairDatabase").Visible)
                                    MenuItem(pMain, "mnuRepairDatabase").PerformClick()
                                    Assert.Equal("Sami", Value("SELECT FromAgentName FROM RDAT0RCV"))
                                End Sub)
    End Sub

    <Fact>
    Public Sub Diskettes_BackupAndRestoreEndInFailureWithoutADiskDriveAndKeepTheDatabase()
        RunProgram("Admin", "", Sub(pMain)
                                    AddAgentSami()
                                    MenuItem(pMain, "mnuBackupOnDiskettes").PerformClick()
                                    Dim lBackup As frmBackupRestore = Child(Of frmBackupRestore)(pMain)
                                    Press(lBackup, "btnStart")
                                    ' Only one message may follow the run's first one, so the
                                    ' failure must not raise any further message.
                                    Assert.Equal({"Backup failed"}, gMessages.Skip(1).ToArray())
                                    lBackup.Close()
                                    ' The main connection was closed for the copy and is open again.
                                    Assert.Equal(MRConstants.DatabaseVersion, Value("SELECT Version FROM RCON0VER"))

                                    MenuItem(pMain, "mnuRestoreFromDiskettes").PerformClick()
                                    Press(Child(Of frmBackupRestore)(pMain), "btnStart")
                                    ' The third message of the run is the restore's confirmation.
                                    ' It comes before its own "Backup failed", which is the last
                                    ' message.
                                    Assert.StartsWith("Do you want to substitute the current database:", gMessages(2))
                                    Assert.Equal("Backup failed", gMessages.Last())
                                    ' The agent added before both attempts is still there, so the
                                    ' failed restore did not replace the database.
                                    Assert.Equal("Sami", Value("SELECT NameA FROM RCON0AGN"))
                                End Sub)
    End Sub

    <Fact>
    Public Sub Help_ShowsTemplateParametersPathsVersionsAndSwitchesTheLanguage()
        Dim lShown As New List(Of String)
        ' Each answer reads one value and closes its form. lShown must therefore end up in the
        ' order the menus open: general info first, then About.
        gAnswers(GetType(frmGeneralInfo)) = Sub(pForm)
                                                lShown.Add(FindControl(Of TextBox)(pForm, "txtApplicationFileName").Text)
                                                pForm.Close()
                                            End Sub
        gAnswers(GetType(frmAboutEvvaDor_Soldevia)) = Sub(pForm)
                                                          lShown.Add(FindControl(Of Control)(pForm, "lblApplicationVersion").Text & "|" & FindControl(Of Control)(pForm, "lblDatabaseVersion").Text)
                                                          pForm.Close()
                                                      End Sub
        RunProgram("Admin", "", Sub(pMain)
                                    ' The error log item is for debugging only.
                                    Assert.False(MenuItem(pMain, "mnuOpenExceptionLogFile").Visible)
                                    MenuItem(pMain, "mnuHelpTemplateParamters").PerformClick()
                                    Dim lParameters As DataView = CType(FindControl(Of DataGrid)(Child(Of frmTemplateParametersInfo)(pMain), "dgMain").DataSource, DataView)
                                    ' The first row of the parameters grid pairs a caption with
                                    ' its placeholder, "Contract No." with "<ContractNo>".
                                    Assert.Equal("Contract No.|<ContractNo>", lParameters(0)(0).ToString & "|" & lParameters(0)(1).ToString)
                                    MenuItem(pMain, "mnuGeneralInfo").PerformClick()
                                    MenuItem(pMain, "mnuAbout").PerformClick()
                                    MenuItem(pMain, "mnuChangeLanguage").PerformClick()
                                    ' While the program is in Arabic, the change-language item
                                    ' offers "English". A second click switches back to English.
                                    Assert.Equal({"مساعدة", "English"}, {MenuItem(pMain, "mnuHelp").Text, MenuItem(pMain, "mnuChangeLanguage").Text})
                                    MenuItem(pMain, "mnuChangeLanguage").PerformClick()
                                    Assert.Equal("Help", MenuItem(pMain, "mnuHelp").Text)
                                End Sub)
        Assert.Equal({Application.ExecutablePath, mdlShared.GetApplicationVersion() & "|" & MRConstants.DatabaseVersion}, lShown.ToArray())
    End Sub

End Class
