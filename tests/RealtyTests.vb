Imports System.Windows.Forms
Imports EvvaDor
Imports SharedLibrary.SharedLibraryData

''' <summary>
''' The realty jobs: the realty tree (frmBuildingsTree) and the buildings, lands, flats, shops and
''' offices forms (frmBuildings) with their data binder, pictures and search, on a fresh database
''' connected the way the program connects, logged in as the administrator.
''' </summary>
Public Class RealtyTests
    Implements IDisposable

    Private ReadOnly gOwnerID As Guid = Guid.NewGuid()
    Private ReadOnly gWasArabic As Boolean = SharedLibrary.SLConstants.IsArabic
    Private gDialogShownAt As Date

    Public Sub New()
        ConnectAsAdministrator()
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination) VALUES (?, ?, ?, ?, ?)", gOwnerID, 1, "Owner One", True, False)
    End Sub

    ''' <summary>
    ''' The language goes back as it was for the tests that follow (the start's notice comes in
    ''' Arabic before the settings are read).
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        SharedLibrary.SLConstants.IsArabic = gWasArabic
    End Sub

    Private Shared Function Lookup(ByVal pSql As String) As Object
        Return DLookUp(pSql)
    End Function

    Private Shared Sub Click(ByVal pForm As Form, ByVal pMenuItem As String)
        Member(Of MenuItem)(pForm, pMenuItem).PerformClick()
    End Sub

    Private Shared Function Node(ByVal pTree As TreeView, ByVal ParamArray pPath() As String) As TreeNode
        Dim lNodes As TreeNodeCollection = pTree.Nodes
        Dim lNode As TreeNode
        For Each lText As String In pPath
            lNode = lNodes.Cast(Of TreeNode).First(Function(n) n.Text = lText)
            lNodes = lNode.Nodes
        Next
        Return lNode
    End Function

    ''' <summary>
    ''' Fills a realty card as a person would (the owner from its list) and presses OK.
    ''' </summary>
    Private Sub FillCard(ByVal pCard As Form, ByVal pName As String, Optional ByVal pFloors As String = Nothing)
        If pName IsNot Nothing Then FindControl(Of SharedLibrary.eTextBox)(pCard, "txtNameA").Value = pName
        FindControl(Of SharedLibrary.eComboBox)(pCard, "cboRCON0OWN_ID").Value = gOwnerID
        If pFloors IsNot Nothing Then FindControl(Of SharedLibrary.eTextBox)(pCard, "txtFloorNo").Text = pFloors
        FindControl(Of Button)(pCard, "btnOK").PerformClick()
    End Sub

    <Fact>
    Public Sub Tree_AddsABuildingAFlatAndAFloorRenamesFindsEditsRefreshesOpensAContractDeletesAndKeepsItsPlace()
        Dim lTree As New frmBuildingsTree
        lTree.Show()
        Dim lTreeView As TreeView = FindControl(Of TreeView)(lTree, "tvwMain")
        Dim lContractUnit As Object
        Using lDriver As New DialogDriver
            Dim lAnswers As New Queue(Of Func(Of Form, Boolean))
            lDriver.FormAnswer = Function(pForm) pForm IsNot lTree AndAlso lAnswers.Count > 0 AndAlso lAnswers.Dequeue()(pForm)

            ' A building with two floors from the toolbar's menu, on empty space.
            lAnswers.Enqueue(Function(pForm)
                                 FillCard(pForm, "Tower A", "2")
                                 Return True
                             End Function)
            Click(lTree, "mnuAddBuilding")
            Assert.Equal({"floor 2", "floor 1"}, Node(lTreeView, "Tower A").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())

            ' A flat on floor 1: the card takes the building's owner; its name gets its code.
            lTreeView.SelectedNode = Node(lTreeView, "Tower A", "floor 1")
            lAnswers.Enqueue(Function(pForm)
                                 FillCard(pForm, Nothing)
                                 Return True
                             End Function)
            Click(lTree, "mnuAddFlat")
            Assert.Equal("Flat 1", Node(lTreeView, "Tower A", "floor 1", "Flat 1").Text)
            Dim lFlatID As Guid = CType(Lookup("SELECT ID FROM RCON0BLD WHERE NameA = 'Flat 1'"), Guid)
            Assert.Equal(Lookup("SELECT ID FROM RCON0LVL WHERE NameA = 'floor 1'"), Lookup("SELECT RCON0LVL_ID FROM RCON0BLD WHERE NameA = 'Flat 1'"))

            ' A floor above floor 2: a name that exists is refused, a new one goes on top.
            lTreeView.SelectedNode = Node(lTreeView, "Tower A", "floor 2")
            lAnswers.Enqueue(Function(pForm) Rename(pForm, "FLOOR 1"))
            Click(lTree, "mnuAddLevelAbove")
            Assert.Contains(lDriver.Messages, Function(pText) pText = "Floor name FLOOR 1 already exists, specify another name")
            lAnswers.Enqueue(Function(pForm) Rename(pForm, "Roof"))
            Click(lTree, "mnuAddLevelAbove")
            Assert.Equal(3, Lookup("SELECT Lvl FROM RCON0LVL WHERE NameA = 'Roof'"))
            Assert.Equal("Roof", Node(lTreeView, "Tower A").Nodes(0).Text)

            ' Floor 1 renamed; the flat renamed through its card, then found from the search
            ' box (F3); a land added elsewhere shows after a refresh, the flat still selected.
            lTreeView.SelectedNode = Node(lTreeView, "Tower A", "floor 1")
            lAnswers.Enqueue(Function(pForm) Rename(pForm, "First floor"))
            Click(lTree, "mnuRename")
            Assert.Equal("First floor", Lookup("SELECT NameA FROM RCON0LVL WHERE ID = " & PrepareValue(Lookup("SELECT RCON0LVL_ID FROM RCON0BLD WHERE ID = " & PrepareValue(lFlatID)))))
            lTreeView.SelectedNode = Node(lTreeView, "Tower A", "First floor", "Flat 1")
            lAnswers.Enqueue(Function(pForm)
                                 FillCard(pForm, "Flat Blue")
                                 Return True
                             End Function)
            Click(lTree, "mnuCard")
            Assert.Equal("Flat Blue", Lookup("SELECT NameA FROM RCON0BLD WHERE ID = " & PrepareValue(lFlatID)))
            lTreeView.SelectedNode = Nothing
            FindControl(Of TextBox)(lTree, "txtSearch").Text = "blue"
            PressKey(lTree, "txtSearch", Keys.F3)
            Assert.Equal("Flat Blue", lTreeView.SelectedNode.Text)
            Execute("INSERT INTO RCON0BLD (ID, Code, NameA, BType, BState, RCON0OWN_ID) VALUES (?, ?, ?, ?, ?, ?)", Guid.NewGuid(), "1", "Field", 7, 1, gOwnerID)
            Click(lTree, "mnuRefresh")
            Assert.Equal({"Field", "Tower A"}, lTreeView.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            Assert.Equal("Flat Blue", lTreeView.SelectedNode.Text)

            ' Its contract item opens a new lease for this flat.
            lAnswers.Enqueue(Function(pForm)
                                 lContractUnit = FindControl(Of RealtyBrowser)(pForm, "rbMain").BuildingID
                                 pForm.Close()
                                 Return True
                             End Function)
            Click(lTree, "mnuContract")
            Assert.Equal(lFlatID, lContractUnit)

            ' A building with units is not deleted; the flat is.
            lTreeView.SelectedNode = Node(lTreeView, "Tower A")
            Click(lTree, "mnuDelete")
            Assert.Contains(lDriver.Messages, Function(pText) pText = "This building contains realities, you must delete them first")
            lTreeView.SelectedNode = Node(lTreeView, "Tower A", "First floor", "Flat Blue")
            Click(lTree, "mnuDelete")
            Assert.Equal(0, Lookup("SELECT COUNT(*) FROM RCON0BLD WHERE ID = " & PrepareValue(lFlatID)))
            Assert.Empty(Node(lTreeView, "Tower A", "First floor").Nodes.Cast(Of TreeNode))
        End Using

        ' The window comes back where it was left.
        lTree.Location = New Drawing.Point(40, 30)
        lTree.Close()
        Dim lAgain As New frmBuildingsTree
        lAgain.Show()
        Assert.Equal(New Drawing.Point(40, 30), lAgain.Location)
        lAgain.Close()
    End Sub

    Private Shared Function Rename(ByVal pForm As Form, ByVal pName As String) As Boolean
        If Not TypeOf pForm Is frmRenameTreeItem Then Return False
        FindControl(Of TextBox)(pForm, "txtName").Text = pName
        FindControl(Of Button)(pForm, "btnOK").PerformClick()
        Return True
    End Function

    ''' <summary>
    ''' A key pressed in a control, handled by the form's own key handler.
    ''' </summary>
    Private Shared Sub PressKey(ByVal pForm As Form, ByVal pControl As String, ByVal pKey As Keys)
        Dim lHandler As Reflection.MethodInfo = pForm.GetType().GetMethod("Form_KeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        lHandler.Invoke(pForm, New Object() {FindControl(Of Control)(pForm, pControl), New KeyEventArgs(pKey)})
    End Sub

    <Fact>
    Public Sub BuildingsAndFlatsForms_BinderAddsSavesRefusesAMissingFieldAndADuplicateNavigatesUndoesAndDeletes()
        Dim lSiteID As Guid = Guid.NewGuid()
        Execute("INSERT INTO RCON0SIT (ID, NameA) VALUES (?, ?)", lSiteID, "North")
        Using lDriver As New DialogDriver
            ' Realties > Buildings: the list opens on a new row.
            Dim lBuildings As New frmBuildings(BuildingTypeEnum.Building)
            lBuildings.Show()
            Dim lBinder As SharedLibrary.DataBinder = Member(Of SharedLibrary.DataBinder)(lBuildings, "dbBuilding")
            Dim lName As SharedLibrary.eTextBox = FindControl(Of SharedLibrary.eTextBox)(lBuildings, "txtNameA")
            Dim lFloors As SharedLibrary.eTextBox = FindControl(Of SharedLibrary.eTextBox)(lBuildings, "txtFloorNo")
            lName.Value = "Tower A"
            FindControl(Of SharedLibrary.eComboBox)(lBuildings, "cboRCON0OWN_ID").Value = gOwnerID
            FindControl(Of SharedLibrary.eComboBox)(lBuildings, "BuildingSitesComboBox1").Value = lSiteID
            lFloors.Text = "2"
            Member(Of Button)(lBinder, "btnCommit").PerformClick()
            Dim lTowerA As Guid = CType(Lookup("SELECT ID FROM RCON0BLD WHERE NameA = 'Tower A' AND Code = '1'"), Guid)
            Assert.Equal(lSiteID, Lookup("SELECT RCON0SIT_ID FROM RCON0BLD WHERE ID = " & PrepareValue(lTowerA)))
            Assert.Equal(2, Lookup("SELECT COUNT(*) FROM RCON0LVL WHERE RCON0BLD_ID = " & PrepareValue(lTowerA)))

            ' A second one, first without floors: refused with a message, then saved.
            Member(Of Button)(lBinder, "btnNew").PerformClick()
            lName.Value = "Tower B"
            FindControl(Of SharedLibrary.eComboBox)(lBuildings, "cboRCON0OWN_ID").Value = gOwnerID
            Member(Of Button)(lBinder, "btnCommit").PerformClick()
            Assert.Equal({"Please enter floors count"}, lDriver.Messages)
            Assert.Equal(0, Lookup("SELECT COUNT(*) FROM RCON0BLD WHERE NameA = 'Tower B'"))
            ' A count that is no number is refused too.
            lFloors.Text = "1-2"
            Member(Of Button)(lBinder, "btnCommit").PerformClick()
            Assert.Equal(0, Lookup("SELECT COUNT(*) FROM RCON0BLD WHERE NameA = 'Tower B'"))
            lFloors.Text = "1"
            Member(Of Button)(lBinder, "btnCommit").PerformClick()
            Assert.Equal("2", Lookup("SELECT Code FROM RCON0BLD WHERE NameA = 'Tower B'"))

            ' Navigate back and forth; an edit is undone; the second building is deleted with its floor.
            Member(Of Button)(lBinder, "btnNavFirst").PerformClick()
            Assert.Equal({"Tower A", "2"}, {lName.Text, lFloors.Text})
            Member(Of Button)(lBinder, "btnNavNext").PerformClick()
            Assert.Equal({"Tower B", "1"}, {lName.Text, lFloors.Text})
            lName.Text = "Tower X"
            Member(Of Button)(lBinder, "btnUndo").PerformClick()
            Assert.Equal("Tower B", lName.Text)
            Member(Of Button)(lBinder, "btnDelete").PerformClick()
            Assert.Equal(0, Lookup("SELECT COUNT(*) FROM RCON0BLD WHERE NameA = 'Tower B'"))
            Assert.Equal(2, Lookup("SELECT COUNT(*) FROM RCON0LVL"))
            Assert.Equal("Tower A", lName.Text)
            lBuildings.Close()

            ' Realties > Flats: a flat needs its building and floor.
            Dim lFlats As New frmBuildings(BuildingTypeEnum.Flat)
            lFlats.Show()
            lBinder = Member(Of SharedLibrary.DataBinder)(lFlats, "dbBuilding")
            FindControl(Of SharedLibrary.eTextBox)(lFlats, "txtArea").Text = "80"
            FindControl(Of SharedLibrary.eComboBox)(lFlats, "cboParentBuilding").Value = lTowerA
            FindControl(Of SharedLibrary.eComboBox)(lFlats, "cboRCON0OWN_ID").Value = gOwnerID
            Member(Of Button)(lBinder, "btnCommit").PerformClick()
            Assert.Equal("Please specify the floor", lDriver.Messages.Last())
            Dim lFloor1 As Guid = CType(Lookup("SELECT ID FROM RCON0LVL WHERE Lvl = 1"), Guid)
            FindControl(Of SharedLibrary.eComboBox)(lFlats, "cboFloor").Value = lFloor1
            Member(Of Button)(lBinder, "btnCommit").PerformClick()
            Assert.Equal({lTowerA, lFloor1, "Flat 1"}, DlookupTable("SELECT RCON0BLD_ID, RCON0LVL_ID, NameA FROM RCON0BLD WHERE BType = 2").Rows(0).ItemArray)

            ' Read again, it shows its floor, and an edit saves without asking for the floor.
            Member(Of Button)(lBinder, "btnNavFirst").PerformClick()
            Assert.Equal(lFloor1, FindControl(Of SharedLibrary.eComboBox)(lFlats, "cboFloor").Value)
            FindControl(Of SharedLibrary.eTextBox)(lFlats, "txtArea").Value = "95"
            Member(Of Button)(lBinder, "btnCommit").PerformClick()
            Assert.Equal(95.0, Lookup("SELECT Area FROM RCON0BLD WHERE BType = 2"))
            Assert.Equal(2, lDriver.Messages.Count)

            ' Another flat given the first one's code gets its name too: refused as a duplicate.
            Member(Of Button)(lBinder, "btnNew").PerformClick()
            FindControl(Of SharedLibrary.eTextBox)(lFlats, "txtCode").Value = "1"
            FindControl(Of SharedLibrary.eComboBox)(lFlats, "cboParentBuilding").Value = lTowerA
            FindControl(Of SharedLibrary.eComboBox)(lFlats, "cboFloor").Value = lFloor1
            FindControl(Of SharedLibrary.eComboBox)(lFlats, "cboRCON0OWN_ID").Value = gOwnerID
            Member(Of Button)(lBinder, "btnCommit").PerformClick()
            Assert.Equal("There is already a Realty eith the same code and name", lDriver.Messages.Last())
            Assert.Equal(1, Lookup("SELECT COUNT(*) FROM RCON0BLD WHERE BType = 2"))
            ' Closed without saving the refused flat.
            lDriver.MessageAnswer = Function(pText) If(pText = "Do you want to save changes ?", DialogResult.No, DialogResult.Yes)
            lFlats.Close()
            Assert.False(lFlats.Visible)

            ' Realties > New Flat: a taken code is refused by the database and the card stays
            ' open; another code saves and closes it.
            Dim lCard As New frmBuildings(BuildingTypeEnum.Flat, OpenBuildingsFormModesEnum.CardAddNew)
            lCard.Show()
            FindControl(Of SharedLibrary.eComboBox)(lCard, "cboParentBuilding").Value = lTowerA
            FindControl(Of SharedLibrary.eComboBox)(lCard, "cboFloor").Value = lFloor1
            FindControl(Of SharedLibrary.eTextBox)(lCard, "txtCode").Value = "1"
            FillCard(lCard, Nothing)
            Assert.Equal("There is already a Realty eith the same code and name", lDriver.Messages.Last())
            Assert.True(lCard.Visible)
            FindControl(Of SharedLibrary.eTextBox)(lCard, "txtCode").Value = "2"
            Press(lCard, "btnOK")
            Assert.False(lCard.Visible)
            Assert.Equal(2, Lookup("SELECT COUNT(*) FROM RCON0BLD WHERE BType = 2"))
        End Using
    End Sub

    ''' <summary>
    ''' Mono's own open-file dialog: the file name typed in its name box, then Open.
    ''' </summary>
    Private Function ChooseFile(ByVal pForm As Form, ByVal pFileName As String) As Boolean
        If Not pForm.GetType().FullName.StartsWith("System.Windows.Forms.CommonDialog") Then Return False
        ' As a person would, the dialog is given time to list its folder first: its listing thread
        ' reports to the dialog, which must still be open then.
        If gDialogShownAt = Date.MinValue Then gDialogShownAt = Date.Now
        If Date.Now < gDialogShownAt.AddSeconds(1.5) Then Return False
        gDialogShownAt = Date.MinValue
        Dim lControls As New List(Of Control)
        Dim lWalk As Action(Of Control) = Nothing
        lWalk = Sub(pParent)
                    For Each lChild As Control In pParent.Controls
                        lControls.Add(lChild)
                        lWalk(lChild)
                    Next
                End Sub
        lWalk(pForm)
        lControls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = pFileName
        lControls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
        Return True
    End Function

    ''' <summary>
    ''' A click on a button of the picture's toolbar: a toggle button flips before the toolbar reports it.
    ''' </summary>
    Private Shared Sub PressButton(ByVal pPictures As PictureManager, ByVal pButton As String)
        Dim lButton As ToolBarButton = Member(Of ToolBarButton)(pPictures, pButton)
        If lButton.Style = ToolBarButtonStyle.ToggleButton Then lButton.Pushed = Not lButton.Pushed
        Dim lHandler As Reflection.MethodInfo = GetType(PictureManager).GetMethod("tbMain_ButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        lHandler.Invoke(pPictures, New Object() {Nothing, New ToolBarButtonClickEventArgs(lButton)})
    End Sub

    <Fact>
    Public Sub Pictures_BrowsedViewedAndStoredAsPathOrAsImageDataAsTheSettingSays()
        ' In the database's own folder: Mono's dialog lists the folder of the last file chosen, and
        ' closing it while a large folder is still being listed hangs it.
        Dim lFile As String = Path.Combine(Path.GetDirectoryName(SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection.DataSource), "land.png")
        Using lBitmap As New Drawing.Bitmap(120, 60)
            lBitmap.Save(lFile, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim lViewed As New List(Of PictureBoxSizeMode)
        Using lDriver As New DialogDriver
            lDriver.FormAnswer = Function(pForm)
                                     If ChooseFile(pForm, lFile) Then Return True
                                     If Not TypeOf pForm Is frmImageViewer Then Return False
                                     lViewed.Add(FindControl(Of PictureBox)(pForm, "picImage").SizeMode)
                                     pForm.Close()
                                     Return True
                                 End Function

            ' Realties > New Land, stored as a path (the setting's default).
            MRConstants.ImageStorageType = ImageStorageTypesEnum.StorePath
            Dim lCard As New frmBuildings(BuildingTypeEnum.Land, OpenBuildingsFormModesEnum.CardAddNew)
            lCard.Show()
            Dim lPictures As PictureManager = FindControl(Of PictureManager)(lCard, "PictureManager1")
            PressButton(lPictures, "tbbBrowse")
            Assert.Equal(New Drawing.Size(120, 60), lPictures.Image.Size)
            PressButton(lPictures, "tbbView")
            PressButton(lPictures, "tbbFitWidth")
            PressButton(lPictures, "tbbView")
            Assert.Equal(New PictureBoxSizeMode() {PictureBoxSizeMode.AutoSize, PictureBoxSizeMode.StretchImage}, lViewed.ToArray())
            FillCard(lCard, "Field")
            Dim lPictureID As Object = Lookup("SELECT Picture_ID FROM RCON0BLD WHERE BType = 7")
            Assert.Equal({lFile, 1, 1}, DlookupTable("SELECT PicturePath, PictureStorageType, ViewMode FROM RCON0PPR WHERE ID = " & PrepareValue(lPictureID)).Rows(0).ItemArray)
            Assert.True(IsVoid(Lookup("SELECT PictureData FROM RCON0PPR")))

            ' Realties > Lands shows it again; stored again as image data once the setting says so.
            MRConstants.ImageStorageType = ImageStorageTypesEnum.StoreImage
            Dim lLands As New frmBuildings(BuildingTypeEnum.Land)
            lLands.Show()
            lPictures = FindControl(Of PictureManager)(lLands, "PictureManager1")
            Assert.Equal({"Field", "120", "1"}, {FindControl(Of SharedLibrary.eTextBox)(lLands, "txtNameA").Text, CStr(lPictures.Image.Width), CStr(CInt(lPictures.ViewMode))})
            ' Only its name edited and saved: the picture just read is not written again.
            Enter(lLands, "txtNameA", "North Field")
            Press(lLands, "btnCommit")
            Assert.Equal({lFile, 1, 1}, DlookupTable("SELECT PicturePath, PictureStorageType, ViewMode FROM RCON0PPR").Rows(0).ItemArray)
            Assert.True(IsVoid(Lookup("SELECT PictureData FROM RCON0PPR")))
            PressButton(lPictures, "tbbActualSize")
            PressButton(lPictures, "tbbBrowse")
            lLands.Close()
            Assert.Equal("Do you want to save changes ?", lDriver.Messages.Last())
            Dim lStored As DataRow = DlookupTable("SELECT PictureData, PictureStorageType, ViewMode FROM RCON0PPR").Rows(0)
            Assert.Equal({0, 0}, {lStored("PictureStorageType"), lStored("ViewMode")})
            Using lImage As Drawing.Image = Drawing.Image.FromStream(New MemoryStream(CType(lStored("PictureData"), Byte())))
                Assert.Equal(120, lImage.Width)
            End Using

            ' Cleared and saved: the picture row goes.
            lLands = New frmBuildings(BuildingTypeEnum.Land)
            lLands.Show()
            PressButton(FindControl(Of PictureManager)(lLands, "PictureManager1"), "tbbEmpty")
            lLands.Close()
            Assert.Equal(0, Lookup("SELECT COUNT(*) FROM RCON0PPR"))
        End Using
    End Sub

    <Fact>
    Public Sub FlatsForm_SearchFiltersTheBinderByTheLookupsCriteriaAndGoesToTheChosenFlat()
        Dim lTower As Guid = Guid.NewGuid()
        Dim lFloor As Guid = Guid.NewGuid()
        Execute("INSERT INTO RCON0BLD (ID, Code, NameA, BType, BState, RCON0OWN_ID) VALUES (?, ?, ?, ?, ?, ?)", lTower, "1", "Tower A", 1, 1, gOwnerID)
        Execute("INSERT INTO RCON0LVL (ID, RCON0BLD_ID, Lvl, NameA) VALUES (?, ?, ?, ?)", lFloor, lTower, 1, "floor 1")
        For Each lFlat As Object() In {New Object() {"1", "Flat 1", 100}, New Object() {"2", "Flat 2", 500}, New Object() {"3", "Flat 3", 900}}
            Execute("INSERT INTO RCON0BLD (ID, Code, NameA, BType, BState, RCON0OWN_ID, RCON0BLD_ID, RCON0LVL_ID, BValue) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)", Guid.NewGuid(), lFlat(0), lFlat(1), 2, 1, gOwnerID, lTower, lFloor, lFlat(2))
        Next
        Dim lFound As Integer
        Dim lUnitLabel As String
        Using lDriver As New DialogDriver
            ' The lookup: values from 300 up, shown, the second row of the result chosen.
            lDriver.FormAnswer = Function(pForm)
                                     If pForm.GetType().Name <> "frmLookupBuildings" Then Return False
                                     lUnitLabel = FindControl(Of Control)(pForm, "lblUnitName").Text
                                     FindControl(Of SharedLibrary.eTextBox)(pForm, "txtFromValue").Text = "300"
                                     FindControl(Of Button)(pForm, "btnShow").PerformClick()
                                     Dim lResults As SharedLibrary.eDataGrid = FindControl(Of SharedLibrary.eDataGrid)(pForm, "dgResults")
                                     lFound = lResults.GridBinder.DataView.Count
                                     lResults.Select(1)
                                     FindControl(Of Button)(pForm, "btnOK").PerformClick()
                                     Return True
                                 End Function
            Dim lFlats As New frmBuildings(BuildingTypeEnum.Flat)
            lFlats.Show()
            Dim lBinder As SharedLibrary.DataBinder = Member(Of SharedLibrary.DataBinder)(lFlats, "dbBuilding")
            Member(Of Button)(lBinder, "btnSearch").PerformClick()
            Assert.Equal({"Flat", "2"}, {lUnitLabel, CStr(lFound)})
            Assert.Equal({"Flat 3", "2"}, {FindControl(Of SharedLibrary.eTextBox)(lFlats, "txtNameA").Text, Member(Of Label)(lBinder, "lblPosition").Text})
            Assert.False(Member(Of Button)(lBinder, "btnNew").Enabled)

            ' Pressed again, the search lets every flat show.
            Member(Of Button)(lBinder, "btnSearch").PerformClick()
            Assert.Equal("3", Member(Of Label)(lBinder, "lblPosition").Text)
            lFlats.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RealtyBrowser_AChosenRealtyWithoutALandlordReachesTheForm()
        ' A flat without a landlord chosen for a new alienation: the browser reports it (its empty
        ' owner name threw before it did), so the form takes its id and name.
        Dim lFlat As Guid = Guid.NewGuid()
        Execute("INSERT INTO RCON0BLD (ID, Code, NameA, BType, BState) VALUES (?, ?, ?, ?, ?)", lFlat, "1", "Flat 7", 2, 1)
        Using lDriver As New DialogDriver
            lDriver.MessageAnswer = Function(pText) DialogResult.No
            Dim lForm As New frmAlienations(frmAlienations.OpenModeEnum.NewCard)
            lForm.Show()
            Dim lBrowser As RealtyBrowser = FindControl(Of RealtyBrowser)(lForm, "rbMain")
            lBrowser.BuildingID = lFlat
            Assert.Equal(New Object() {lFlat, "", "Flat 7"}, New Object() {FindControl(Of SharedLibrary.eGUIDBox)(lForm, "gidRCON0BLD_ID").Value, lBrowser.OwnerName, FindControl(Of Control)(lForm, "txtBuildingName").Text})
            lForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Tree_AFloorAddedBelowOrAboveShiftsOnlyItsOwnBuildingsFloors()
        Dim lTowerA As Guid = Guid.NewGuid()
        Dim lTowerB As Guid = Guid.NewGuid()
        For Each lTower As Object() In {New Object() {lTowerA, "1", "Tower A"}, New Object() {lTowerB, "2", "Tower B"}}
            Execute("INSERT INTO RCON0BLD (ID, Code, NameA, BType, BState, RCON0OWN_ID) VALUES (?, ?, ?, ?, ?, ?)", lTower(0), lTower(1), lTower(2), 1, 1, gOwnerID)
            For lLevel As Integer = 0 To 2
                Execute("INSERT INTO RCON0LVL (RCON0BLD_ID, Lvl, NameA) VALUES (?, ?, ?)", lTower(0), lLevel, lTower(2) & " " & lLevel)
            Next
        Next
        Dim lTree As New frmBuildingsTree
        lTree.Show()
        Dim lTreeView As TreeView = FindControl(Of TreeView)(lTree, "tvwMain")
        Using lDriver As New DialogDriver
            lDriver.FormAnswer = Function(pForm) Rename(pForm, "Mezzanine " & lTreeView.SelectedNode.Text)
            lTreeView.SelectedNode = Node(lTreeView, "Tower A", "Tower A 1")
            Click(lTree, "mnuAddLevelBelow")
            lTreeView.SelectedNode = Node(lTreeView, "Tower A", "Tower A 2")
            Click(lTree, "mnuAddLevelAbove")
            lTreeView.SelectedNode = Node(lTreeView, "Tower A", "Tower A 0")
            Click(lTree, "mnuAddLevelAbove")
            lTreeView.SelectedNode = Node(lTreeView, "Tower A", "Mezzanine Tower A 2")
            Click(lTree, "mnuAddLevelBelow")
        End Using
        ' Tower A: the new floor below floor 1 takes the ground level and pushes the ground floor
        ' down; the one above floor 2 goes on top. The one above the basement floor takes its
        ' level and pushes it down, and the one below the top floor takes its level and pushes it
        ' up. Tower B keeps its levels.
        Assert.Equal("-2:Tower A 0 -1:Mezzanine Tower A 0 0:Mezzanine Tower A 1 1:Tower A 1 2:Tower A 2 3:Mezzanine Mezzanine Tower A 2 4:Mezzanine Tower A 2", Levels(lTowerA))
        Assert.Equal("0:Tower B 0 1:Tower B 1 2:Tower B 2", Levels(lTowerB))
        Assert.Equal({"Mezzanine Tower A 2", "Mezzanine Mezzanine Tower A 2", "Tower A 2", "Tower A 1", "Mezzanine Tower A 1", "Mezzanine Tower A 0", "Tower A 0"}, Node(lTreeView, "Tower A").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        lTree.Close()
    End Sub

    Private Shared Function Levels(ByVal pBuildingID As Guid) As String
        Return String.Join(" ", DlookupTable("SELECT Lvl, NameA FROM RCON0LVL WHERE RCON0BLD_ID = " & PrepareValue(pBuildingID) & " ORDER BY Lvl").Rows.Cast(Of DataRow).Select(Function(r) r("Lvl") & ":" & r("NameA")))
    End Function

End Class
