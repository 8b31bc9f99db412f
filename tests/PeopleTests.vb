Imports System.Windows.Forms
Imports EvvaDor
Imports SharedLibrary.SharedLibraryData

''' <summary>
''' The people jobs: agents (frmAgents) and landlords (frmOwners) with their cards, codes, pictures,
''' delete checks and the demo limit, the lookup lists (frmEntry) and the binder's search through
''' frmLookupAgent, on a fresh database connected the way the program connects, as the administrator.
''' </summary>
Public Class PeopleTests

    ''' <summary>
    ''' The text must match the program's demo message exactly, including vbNewLine, because the
    ''' tests compare lDriver.Messages by equality.
    ''' </summary>
    Private Const cDemoMessage As String = "No more than 3 agents can be added in demo mode" & vbNewLine & "Please call the distributor for a full version"

    Public Sub New()
        ' xUnit creates a new instance for each test, so every test connects here before it runs.
        ConnectAsAdministrator()
    End Sub

    Private Shared Function AddPerson(ByVal pCode As Integer, ByVal pName As String, ByVal pIsOwner As Boolean) As Guid
        ' Assigning to the function name sets its return value, so the same new GUID goes into the
        ' INSERT and back to the caller. The five values bind in order to the five ? marks, and
        ' IsSpendDestination is always False.
        AddPerson = Guid.NewGuid()
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination) VALUES (?, ?, ?, ?, ?)", AddPerson, pCode, pName, pIsOwner, False)
    End Function

    ''' <summary>
    ''' The rows of a query as "a|b" texts, in the query's order.
    ''' </summary>
    Private Shared Function Rows(ByVal pSql As String) As String()
        ' Each value passes through Convert.ToString, so a Null becomes empty text and a Boolean
        ' becomes True or False. For example, code 1, a name and IsOwner False give
        ' "1|name|False".
        Return DlookupTable(pSql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v)))).ToArray()
    End Function

    Private Shared Function Binder(ByVal pForm As Form) As SharedLibrary.DataBinder
        ' The binder's control name follows the form type: dbAgents for frmAgents, dbOwners for
        ' frmOwners, and dbMain for any other form, such as frmEntry.
        Return FindControl(Of SharedLibrary.DataBinder)(pForm, CStr(IIf(TypeOf pForm Is frmAgents, "dbAgents", IIf(TypeOf pForm Is frmOwners, "dbOwners", "dbMain"))))
    End Function

    ''' <summary>
    ''' Mono's open file dialog: the file name typed into its name box, then Open.
    ''' </summary>
    Private Shared Function ChooseFile(ByVal pForm As Form, ByVal pFileName As String) As Boolean
        ' The file dialog is recognised by the full name of its nested type. Any other form is
        ' left untouched and False is returned.
        If pForm.GetType().FullName <> "System.Windows.Forms.CommonDialog+DialogForm" Then Return False
        ' The name box is the ComboBox whose exact type is ComboBox and whose style is DropDown.
        ' The exact-type check passes over subclasses of ComboBox on the dialog.
        pForm.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = pFileName
        pForm.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub Agents_FromTheMenuTheListNumbersNewAgentsAndAFourthIsRefusedByTheListAndTheNewAgentMenu()
        Dim lMain As New frmMain
        lMain.Show()
        Using lDriver As New DialogDriver
            ' The list is opened from the main menu, so it appears as an MDI child of lMain.
            Member(Of MenuItem)(lMain, "mnuAllAgents").PerformClick()
            Dim lAgents As frmAgents = lMain.MdiChildren.OfType(Of frmAgents).Single()
            ' The table is empty, so the first code offered is 1.
            Assert.Equal("1", FindControl(Of TextBox)(lAgents, "txtCode").Text)
            For Each lName As String In New String() {"Karim Haddad", "Lina Saleh", "Omar Nasser"}
                Enter(lAgents, "txtNameA", lName)
                Press(lAgents, "btnNew")
            Next
            ' The third New saved Omar and was refused a fourth row: the list stays on Omar.
            Assert.Equal(New String() {cDemoMessage}, lDriver.Messages.ToArray())
            Assert.Equal("Omar Nasser", FindControl(Of TextBox)(lAgents, "txtNameA").Text)
            lAgents.Close()

            ' With three agents saved, the New Agent menu shows the demo message a second time and
            ' opens no agent form.
            Member(Of MenuItem)(lMain, "mnuNewAgent").PerformClick()
            Assert.Equal(2, lDriver.Messages.Where(Function(m) m = cDemoMessage).Count())
            Assert.Empty(lMain.MdiChildren.OfType(Of frmAgents))
            lMain.Close()
        End Using
        ' All three names were saved as agents with consecutive codes from 1, so the refused
        ' fourth New lost none of them.
        Assert.Equal(New String() {"1|Karim Haddad|False", "2|Lina Saleh|False", "3|Omar Nasser|False"}, Rows("SELECT Code, NameA, IsOwner FROM RCON0AGN ORDER BY Code"))
    End Sub

    <Fact>
    Public Sub Agents_TheCardNumbersAgentsOnlyAndWantsANameDeletingAsksAndRefusesAnAgentWithAContractOrAReceipt()
        ' A landlord holding code 5 shows that only agent codes count: agents 1 and 2 make the
        ' card offer 3.
        AddPerson(5, "Landlord", True)
        Dim lKarim As Guid = AddPerson(1, "Karim Haddad", False)
        Dim lLina As Guid = AddPerson(2, "Lina Saleh", False)
        ' The first agent gets a contract and the second a receipt, which cause the two delete
        ' refusals checked below.
        Execute("INSERT INTO RDAT0CNT (ID, ContractNo, Type, RCON0AGN_ID) VALUES (?, ?, ?, ?)", Guid.NewGuid(), "1", 0, lKarim)
        Execute("INSERT INTO RDAT0RCV (ID, IsRCV, BillNo, RCON0AGN_ID) VALUES (?, ?, ?, ?)", Guid.NewGuid(), True, 1, lLina)
        Using lDriver As New DialogDriver
            ' The new card: the next agent code (landlords' codes don't count), and no save without a name.
            Dim lCard As New frmAgents(Guid.Empty)
            lCard.Show()
            Assert.Equal("3", FindControl(Of TextBox)(lCard, "txtCode").Text)
            Press(lCard, "btnOK")
            Assert.Equal("Please enter agent name", lDriver.Messages.Last())
            Assert.True(lCard.Visible)
            Enter(lCard, "txtNameA", "Omar Nasser")
            Press(lCard, "btnOK")
            Assert.False(lCard.Visible)
            Assert.Equal(New String() {"1|Karim Haddad", "2|Lina Saleh", "3|Omar Nasser"}, Rows("SELECT Code, NameA FROM RCON0AGN WHERE IsOwner = 0 ORDER BY Code"))

            ' The list: each delete asks first; the database's refusal names what holds the agent.
            Dim lAgents As New frmAgents
            lAgents.Show()
            Dim lBinder As SharedLibrary.DataBinder = Binder(lAgents)
            lDriver.Messages.Clear()
            ' MessageAnswer decides each question's answer. No makes the first delete give up, and
            ' Yes lets the second delete remove the shown agent, the one with code 3, as the rows
            ' below confirm.
            lDriver.MessageAnswer = Function(pText) DialogResult.No
            Press(lAgents, "btnDelete")
            lDriver.MessageAnswer = Function(pText) DialogResult.Yes
            Press(lAgents, "btnDelete")
            ' On the first agent, who holds a contract, the delete still asks first and is then
            ' refused by the database.
            lBinder.MoveTo(SharedLibrary.DataBinder.MoveToEnum.MT_FIRST, True)
            Press(lAgents, "btnDelete")
            lBinder.MoveTo(SharedLibrary.DataBinder.MoveToEnum.MT_NEXT, True)
            Press(lAgents, "btnDelete")
            ' There are six messages in order: one question for each of the four deletes, and a
            ' refusal after each of the last two.
            Assert.Equal(New String() {"Do you want to delete this agent?", "Do you want to delete this agent?",
                                       "Do you want to delete this agent?", "You cannot delete agent (Karim Haddad) because he has on or more contracts, you must delete the first",
                                       "Do you want to delete this agent?", "You cannot delete agent (Lina Saleh) because he has one or more receipts, you must delete them first"}, lDriver.Messages.ToArray())
            ' A refused delete leaves the list on the row it tried to delete.
            Assert.Equal("Lina Saleh", FindControl(Of TextBox)(lAgents, "txtNameA").Text)
            Assert.Equal(New String() {"Karim Haddad", "Lina Saleh"}, Rows("SELECT NameA FROM RCON0AGN WHERE IsOwner = 0 ORDER BY Code"))

            ' An emptied name is refused when the form closes, which then offers to stay open.
            lDriver.Messages.Clear()
            Enter(lAgents, "txtNameA", "")
            ' Closing with an emptied name gives the name message and then a question. The Yes
            ' answer still set above keeps the form open.
            lAgents.Close()
            Assert.Equal(New String() {"Please enter agent name", "لا يمكن حفظ التعديلات على السجل الحالي لأن هناك أخطاء في بعض الإدخالات." & vbNewLine & "هل تريد ابقاء النافذة وتصحيح الأخطاء ؟"}, lDriver.Messages.ToArray())
            Assert.True(lAgents.Visible)
            ' Undo restores the saved name, so the second Close goes through without a question.
            Press(lAgents, "btnUndo")
            lAgents.Close()
            Assert.False(lAgents.Visible)

            ' A new card shown modally, as a contract opens it: OK without a name, then with a
            ' taken code and name, keeps it open; corrected, OK saves and closes it (a card left
            ' open is cancelled).
            Dim lOpen As New List(Of Boolean)
            lDriver.Messages.Clear()
            ' Code 1 with that name is already taken, so the second OK is refused. Code 3 is free
            ' again after the delete above, and the final check finds the saved card there.
            Assert.Equal(DialogResult.OK, ShowCardInTurn(New frmAgents(Guid.Empty), "Karim Haddad", 1, 3, lOpen))
            Assert.Equal(New Boolean() {True, True, True}, lOpen.ToArray())
            Assert.Equal(New String() {"Please enter agent name", "There is already an agent with the same code and name"}, lDriver.Messages.ToArray())
        End Using
        ' The second agent keeps code 2, untouched by the deletes and the modal card.
        Assert.Equal("Lina Saleh", DLookUp("SELECT NameA FROM RCON0AGN WHERE Code = 2 AND IsOwner = 0"))
        Assert.Equal("Karim Haddad", DLookUp("SELECT NameA FROM RCON0AGN WHERE Code = 3 AND IsOwner = 0"))
    End Sub

    <Fact>
    Public Sub Owners_TheCardAndTheListNumberLandlordsARefusedDuplicateStaysToBeMendedAndALandlordOfARealtyIsKept()
        ' An agent holding code 7 shows that landlord codes ignore agents, so the first landlord
        ' gets 1.
        AddPerson(7, "Agent Seven", False)
        Using lDriver As New DialogDriver
            Dim lCard As New frmOwners(Guid.Empty)
            lCard.Show()
            Assert.Equal("1", FindControl(Of TextBox)(lCard, "txtCode").Text)
            Press(lCard, "btnOK")
            Assert.Equal(New String() {"Enter landlord name"}, lDriver.Messages.ToArray())
            Enter(lCard, "txtNameA", "Samir Khoury")
            Press(lCard, "btnOK")
            Assert.False(lCard.Visible)

            Dim lOwners As New frmOwners
            lOwners.Show()
            Press(lOwners, "btnNew")
            ' After the card's landlord with code 1, New on the list offers code 2.
            Assert.Equal("2", FindControl(Of TextBox)(lOwners, "txtCode").Text)
            Enter(lOwners, "txtNameA", "Samir Khoury")
            Enter(lOwners, "txtCode", 1)
            ' The same code and name as the card's landlord are refused, and the typed row stays
            ' on screen to be mended.
            Press(lOwners, "btnNew")
            Assert.Equal("Code must be unique, there is already a landlord having this code", lDriver.Messages.Last())
            Assert.Equal("Samir Khoury", FindControl(Of TextBox)(lOwners, "txtNameA").Text)
            ' With only the name changed, code 1 is accepted a second time, as the rows below show
            ' two landlords with code 1.
            Enter(lOwners, "txtNameA", "Huda Mansour")
            Press(lOwners, "btnNew")
            Assert.Equal(New String() {"1|Samir Khoury|True", "1|Huda Mansour|True"}, Rows("SELECT Code, NameA, IsOwner FROM RCON0AGN WHERE IsOwner <> 0 ORDER BY NameA DESC"))

            ' A building tied to the first landlord through RCON0OWN_ID is the realty that makes
            ' its delete refused.
            Execute("INSERT INTO RCON0BLD (ID, Code, NameA, BType, RCON0OWN_ID) VALUES (?, ?, ?, ?, ?)", Guid.NewGuid(), "1", "Cedar Tower", 1, DLookUp("SELECT ID FROM RCON0AGN WHERE NameA = 'Samir Khoury'"))
            Dim lBinder As SharedLibrary.DataBinder = Binder(lOwners)
            lBinder.MoveTo(SharedLibrary.DataBinder.MoveToEnum.MT_FIRST, True)
            Press(lOwners, "btnDelete")
            Assert.Equal("You cannot delete the landlord (Samir Khoury) because he has one or more realties", lDriver.Messages.Last())
            ' The second landlord has no realty, and the final rows show it gone.
            lBinder.MoveTo(SharedLibrary.DataBinder.MoveToEnum.MT_NEXT, True)
            Press(lOwners, "btnDelete")
            lOwners.Close()

            ' A new card shown modally, as a contract opens it: OK without a name, then with a
            ' taken code and name, keeps it open; corrected, OK saves and closes it (a card left
            ' open is cancelled).
            Dim lOpen As New List(Of Boolean)
            lDriver.Messages.Clear()
            ' The saved card ends with code 2, beside the first landlord, who has code 1 and the
            ' same name.
            Assert.Equal(DialogResult.OK, ShowCardInTurn(New frmOwners(Guid.Empty), "Samir Khoury", 1, 2, lOpen))
            Assert.Equal(New Boolean() {True, True, True}, lOpen.ToArray())
            Assert.Equal(New String() {"Enter landlord name", "Code must be unique, there is already a landlord having this code"}, lDriver.Messages.ToArray())
        End Using
        Assert.Equal(New String() {"1|Samir Khoury", "2|Samir Khoury"}, Rows("SELECT Code, NameA FROM RCON0AGN WHERE IsOwner <> 0 ORDER BY Code"))
    End Sub

    <Fact>
    Public Sub Owners_ATypedEditIsUndoneByUndoAndSavedByTheCommitButton()
        AddPerson(1, "Samir Khoury", True)
        AddPerson(2, "Huda Mansour", True)
        ' Both landlords start with Phone1 '111', so Undo must bring back exactly that text.
        Execute("UPDATE RCON0AGN SET Phone1 = '111'")
        Using lDriver As New DialogDriver
            Dim lOwners As New frmOwners
            lOwners.Show()
            ' Typing raises the box's Changed, not a Value set in code.
            Dim lPhone As TextBox = FindControl(Of TextBox)(lOwners, "txtPhone1")
            ' The box gets focus before its Text is set, so the change comes from the focused box
            ' as typing would.
            lPhone.Focus()
            lPhone.Text = "555"
            Press(lOwners, "btnUndo")
            Assert.Equal("111", lPhone.Text)
            lPhone.Text = "777"
            ' Moving focus to the second phone box takes it off the first, so the edit there is in
            ' place when Commit runs.
            FindControl(Of TextBox)(lOwners, "txtPhone2").Focus()
            Press(lOwners, "btnCommit")
            ' One landlord keeps '111' and the other now has '777', so Commit saved only the
            ' edited row.
            Assert.Equal(New String() {"111", "777"}, Rows("SELECT Phone1 FROM RCON0AGN ORDER BY Phone1"))
            lOwners.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The agent PictureManager's Browse button, as its toolbar hands the click on.
    ''' </summary>
    Private Shared Sub Browse(ByVal pForm As Form)
        Dim lPicture As PictureManager = FindControl(Of PictureManager)(pForm, "picAgent")
        Dim lToolBar As ToolBar = Member(Of ToolBar)(lPicture, "tbMain")
        ' The private handler is called by reflection with the toolbar's first button. This is the
        ' same call the toolbar makes when that button is clicked.
        lPicture.GetType().GetMethod("tbMain_ButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lPicture, New Object() {lToolBar, New ToolBarButtonClickEventArgs(lToolBar.Buttons(0))})
    End Sub

    <Fact>
    Public Sub Pictures_AnAgentsBrowsedPictureIsStoredAsPathOrAsImageDataAndComesBackWithTheCard()
        Dim lKarim As Guid = AddPerson(1, "Karim Haddad", False)
        Dim lLina As Guid = AddPerson(2, "Lina Saleh", False)
        ' The picture is written into the database's folder, and its full path is what the
        ' path-stored row must hold.
        Dim lFile As String = Path.Combine(Path.GetDirectoryName(SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection.DataSource), "karim.png")
        ' The 20 by 10 size is what both cards must show when the picture is read back.
        Using lBitmap As New System.Drawing.Bitmap(20, 10)
            lBitmap.Save(lFile, System.Drawing.Imaging.ImageFormat.Png)
        End Using
        Using lDriver As New DialogDriver
            ' Every form the driver meets goes to ChooseFile, which fills in only the file dialog.
            lDriver.FormAnswer = Function(pForm) ChooseFile(pForm, lFile)
            ' The list, closed with Save: the file's path is kept.
            MRConstants.ImageStorageType = ImageStorageTypesEnum.StorePath
            Dim lAgents As New frmAgents
            lAgents.Show()
            Binder(lAgents).MoveTo(SharedLibrary.DataBinder.MoveToEnum.MT_FIRST, True)
            Browse(lAgents)
            ' Closing with the browsed picture unsaved asks once. The rows checked below show the
            ' picture was kept.
            lAgents.Close()
            Assert.Equal(New String() {"Do you want to save changes ?"}, lDriver.Messages.ToArray())

            ' A card, saved with OK: the image itself is kept.
            MRConstants.ImageStorageType = ImageStorageTypesEnum.StoreImage
            Dim lCard As New frmAgents(lLina)
            lCard.Show()
            Browse(lCard)
            Press(lCard, "btnOK")

            ' LENGTH(PictureData) > 100 gives 1 for the stored image. For the path-only row it
            ' gives Null, which Rows turns into empty text.
            Assert.Equal(New String() {"Karim Haddad|" & lFile & "|" & CInt(ImageStorageTypesEnum.StorePath) & "|", "Lina Saleh|" & lFile & "|" & CInt(ImageStorageTypesEnum.StoreImage) & "|1"},
                         Rows("SELECT a.NameA, p.PicturePath, p.PictureStorageType, LENGTH(p.PictureData) > 100 FROM RCON0PPR p INNER JOIN RCON0AGN a ON a.Picture_ID = p.ID ORDER BY a.Code"))

            For Each lAgent As Guid In New Guid() {lKarim, lLina}
                Dim lShown As New frmAgents(lAgent)
                lShown.Show()
                ' Both cards show a 20 by 10 image, read through the path for one and from the
                ' stored data for the other.
                Assert.Equal(New System.Drawing.Size(20, 10), FindControl(Of PictureManager)(lShown, "picAgent").Image.Size)
                ' Cancel closes each card without saving anything.
                Press(lShown, "btnCancel")
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Nationalities_AddRenameRefuseADuplicateAndAnEmptyNameAndKeepOneAnAgentCarries()
        Using lDriver As New DialogDriver
            Dim lList As New frmEntry(frmEntry.OpenModesEnum.Nationalities)
            lList.Show()
            Dim lBinder As SharedLibrary.DataBinder = Binder(lList)
            ' The third name differs from the first only in case, yet it is refused as a
            ' duplicate, so the comparison ignores case.
            For Each lName As String In New String() {"Syrian", "Lebanese", "syrian"}
                Enter(lList, "txtMain", lName)
                Press(lList, "btnNew")
            Next
            Assert.Equal(New String() {"One or more nationality already have this name"}, lDriver.Messages.ToArray())
            Enter(lList, "txtMain", "Jordanian")
            Press(lList, "btnNew")
            ' MT_RECORD counts from zero: 1 is the second row in entry order (Syrian, Lebanese,
            ' Jordanian), and 2 is the third.
            lBinder.MoveTo(SharedLibrary.DataBinder.MoveToEnum.MT_RECORD, True, 1)
            Assert.Equal("Lebanese", FindControl(Of TextBox)(lList, "txtMain").Text)
            Enter(lList, "txtMain", "Lebanese Rep")
            ' Leaving the row keeps the rename, which appears in the final list.
            lBinder.MoveTo(SharedLibrary.DataBinder.MoveToEnum.MT_FIRST, True)
            Enter(lList, "txtMain", "")
            ' Moving off the emptied row gives the empty-name message, and Undo then brings back
            ' the saved name.
            lBinder.MoveTo(SharedLibrary.DataBinder.MoveToEnum.MT_NEXT, True)
            Assert.Equal("Please enter the nationality", lDriver.Messages.Last())
            Press(lList, "btnUndo")
            Assert.Equal("Syrian", FindControl(Of TextBox)(lList, "txtMain").Text)

            ' An agent carrying the first nationality makes its delete refused.
            Execute("INSERT INTO RCON0AGN (ID, Code, NameA, RCON0NAT_ID) VALUES (?, ?, ?, ?)", Guid.NewGuid(), 1, "Karim Haddad", DLookUp("SELECT ID FROM RCON0NAT WHERE NameA = 'Syrian'"))
            Press(lList, "btnDelete")
            Assert.Equal("You cannot delete the nationality  because one or more agents/landlords carry it", lDriver.Messages.Last())
            lBinder.MoveTo(SharedLibrary.DataBinder.MoveToEnum.MT_RECORD, True, 2)
            Assert.Equal("Jordanian", FindControl(Of TextBox)(lList, "txtMain").Text)
            ' The unused third nationality is deleted, leaving the two names checked at the end.
            Press(lList, "btnDelete")
            lList.Close()
        End Using
        Assert.Equal(New String() {"Lebanese Rep", "Syrian"}, Rows("SELECT NameA FROM RCON0NAT ORDER BY NameA"))
    End Sub

    <Fact>
    Public Sub LookupLists_EachListKeepsItsOwnTableAndTellsWhyAUsedSiteOrStateStays()
        Dim lSite As Guid = Guid.NewGuid(), lState As Guid = Guid.NewGuid()
        Execute("INSERT INTO RCON0SIT (ID, NameA) VALUES (?, ?)", lSite, "Old Town")
        Execute("INSERT INTO RCON0BST (ID, NameA) VALUES (?, ?)", lState, "Finished")
        ' One building uses both the site and the state, so neither can be deleted from its list.
        Execute("INSERT INTO RCON0BLD (ID, Code, NameA, BType, RCON0SIT_ID, RCON0BST_ID) VALUES (?, ?, ?, ?, ?, ?)", Guid.NewGuid(), "1", "Cedar Tower", 1, lSite, lState)
        Dim lTables As New Dictionary(Of frmEntry.OpenModesEnum, String) From {
            {frmEntry.OpenModesEnum.BuildingSite, "RCON0SIT"}, {frmEntry.OpenModesEnum.BuildingState, "RCON0BST"}, {frmEntry.OpenModesEnum.BuildingUsage, "RCON0USE"},
            {frmEntry.OpenModesEnum.Employees, "RCON0EMP"}, {frmEntry.OpenModesEnum.IDType, "RCON0IDT"}}
        Using lDriver As New DialogDriver
            For Each lMode As frmEntry.OpenModesEnum In lTables.Keys
                Dim lList As New frmEntry(lMode)
                lList.Show()
                ' A site or state list opens on its used row, which the delete leaves in place; New
                ' then adds a row after it. The other lists open empty on a new row.
                If lMode = frmEntry.OpenModesEnum.BuildingSite OrElse lMode = frmEntry.OpenModesEnum.BuildingState Then
                    ' The refused delete leaves the used row in place, and New then starts a row
                    ' after it.
                    Press(lList, "btnDelete")
                    Press(lList, "btnNew")
                End If
                Enter(lList, "txtMain", "Added " & lMode.ToString())
                Press(lList, "btnNew")
                lList.Close()
                ' LIKE 'Added%' finds the single row each list added to its own table.
                Assert.Equal("Added " & lMode.ToString(), DLookUp("SELECT NameA FROM " & lTables(lMode) & " WHERE NameA LIKE 'Added%'"))
            Next
            ' Only two messages appear, so the other three lists raised none while adding their
            ' rows.
            Assert.Equal(New String() {"You cannot delete the site because it is used by one or more buildings", "You cannot delete the state because it is used by one or more buildings"}, lDriver.Messages.ToArray())
        End Using
        Assert.Equal(New String() {"Added BuildingSite", "Old Town"}, Rows("SELECT NameA FROM RCON0SIT ORDER BY NameA"))
        Assert.Equal(New String() {"Added BuildingState", "Finished"}, Rows("SELECT NameA FROM RCON0BST ORDER BY NameA"))
    End Sub

    <Fact>
    Public Sub Search_TheLookupsCriteriaFilterTheAgentsAndTheLandlordsAndASecondPressShowsAllAgain()
        AddPerson(1, "Karim Haddad", False)
        AddPerson(2, "Lina Saleh", False)
        AddPerson(1, "Samir Khoury", True)
        AddPerson(2, "Huda Mansour", True)
        Using lDriver As New DialogDriver
            Dim lCriteria As New Dictionary(Of String, String)
            ' For the lookup form only, the handler copies each criterion into the text box of
            ' that name and then presses Show and OK. Any other form gets False.
            lDriver.FormAnswer = Function(pForm)
                                     If Not TypeOf pForm Is frmLookupAgent Then Return False
                                     For Each lPair As KeyValuePair(Of String, String) In lCriteria
                                         FindControl(Of TextBox)(pForm, lPair.Key).Text = lPair.Value
                                     Next
                                     Press(pForm, "btnShow")
                                     Press(pForm, "btnOK")
                                     Return True
                                 End Function
            Dim lAgents As New frmAgents
            lAgents.Show()
            ' "lin" matches a name that begins with a capital L, so the search ignores case.
            lCriteria("txtNameA") = "lin"
            Press(lAgents, "btnSearch")
            Assert.Equal(New String() {"Lina Saleh"}, Binder(lAgents).DataView.Cast(Of DataRowView).Select(Function(r) CStr(r("NameA"))).ToArray())
            Assert.Equal("Lina Saleh", FindControl(Of TextBox)(lAgents, "txtNameA").Text)
            ' lCriteria still holds the name, yet the second press shows both agents again.
            Press(lAgents, "btnSearch")
            Assert.Equal(2, Binder(lAgents).DataView.Count)

            Dim lOwners As New frmOwners
            lOwners.Show()
            lCriteria.Clear()
            ' Code 2 belongs to both an agent and a landlord, but the landlord list shows only the
            ' landlord.
            lCriteria("txtCode") = "2"
            Press(lOwners, "btnSearch")
            Assert.Equal(New String() {"Huda Mansour"}, Binder(lOwners).DataView.Cast(Of DataRowView).Select(Function(r) CStr(r("NameA"))).ToArray())
            ' The whole search, across both lists, raised no message.
            Assert.Empty(lDriver.Messages)
            lOwners.Close()
            lAgents.Close()
        End Using
    End Sub

End Class
