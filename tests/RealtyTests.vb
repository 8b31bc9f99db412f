Imports System.Windows.Forms
Imports EvvaDor
Imports SharedLibrary.SharedLibraryData

''' <summary>
''' The realty jobs: the realty tree (frmBuildingsTree) and the buildings, lands, flats, shops and
''' offices forms (frmBuildings) with their data binder, pictures and search, on a fresh database
''' connected the way the program connects, logged in as the administrator.
''' </summary>
Public Class RealtyTests

    Private ReadOnly gOwnerID As Guid = Guid.NewGuid()

    Public Sub New()
        MRConstants.Initialize(False, Not SharedLibrary.SharedLibraryWibu.Dongle(False))
        Assert.Equal(SharedLibrary.SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum.Success, mdlShared.EstablishMainConnection(NewDatabaseFile(), OleConnectionOpenModesEnum.ShareDenyNone))
        MRConstants.UserName = "Admin"
        MRConstants.IsAdmin = True
        SharedLibrary.SLConstants.IsArabic = False
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination) VALUES (?, ?, ?, ?, ?)", gOwnerID, 1, "Owner One", True, False)
    End Sub

    Private Sub Execute(ByVal pSql As String, ByVal ParamArray pValues() As Object)
        Dim lCommand As New OleDb.OleDbCommand(pSql, SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection)
        For Each lValue As Object In pValues
            Dim lParameter As New OleDb.OleDbParameter
            lParameter.Value = lValue
            lCommand.Parameters.Add(lParameter)
        Next
        lCommand.ExecuteNonQuery()
    End Sub

    Private Shared Function Lookup(ByVal pSql As String) As Object
        Return DLookUp(pSql)
    End Function

    ''' <summary>
    ''' A Friend member of a form (a WithEvents menu item, a binder), read by name.
    ''' </summary>
    Private Shared Function Member(Of T)(ByVal pObject As Object, ByVal pName As String) As T
        Dim lFlags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Dim lProperty As Reflection.PropertyInfo = pObject.GetType().GetProperty(pName, lFlags)
        If lProperty IsNot Nothing Then Return CType(lProperty.GetValue(pObject, Nothing), T)
        Return CType(pObject.GetType().GetField(pName, lFlags).GetValue(pObject), T)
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
    Public Sub Tree_AddsABuildingAFlatAndAFloorRenamesFindsOpensAContractDeletesAndKeepsItsPlace()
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

            ' Rename the flat, then find it from the search box (F3).
            lTreeView.SelectedNode = Node(lTreeView, "Tower A", "floor 1", "Flat 1")
            lAnswers.Enqueue(Function(pForm) Rename(pForm, "Flat Blue"))
            Click(lTree, "mnuRename")
            Assert.Equal("Flat Blue", Lookup("SELECT NameA FROM RCON0BLD WHERE ID = " & PrepareValue(lFlatID)))
            lTreeView.SelectedNode = Nothing
            FindControl(Of TextBox)(lTree, "txtSearch").Text = "blue"
            PressKey(lTree, "txtSearch", Keys.F3)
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
            lTreeView.SelectedNode = Node(lTreeView, "Tower A", "floor 1", "Flat Blue")
            Click(lTree, "mnuDelete")
            Assert.Equal(0, Lookup("SELECT COUNT(*) FROM RCON0BLD WHERE ID = " & PrepareValue(lFlatID)))
            Assert.Empty(Node(lTreeView, "Tower A", "floor 1").Nodes.Cast(Of TreeNode))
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

End Class
