' Shows realty records as a tree: each top-level building or land, its floors from RCON0LVL with
' the highest level first, and on each floor the flats, shops and offices whose RCON0LVL_ID points
' to it. The parameterless constructor gives a managing window with toolbar, search box and
' context menu to add records, open cards, delete, rename, insert floors and open contracts. The
' parameterized constructor turns on card mode: it hides those tools, shows OK/Cancel, and returns
' the chosen node's ID through the ShowDialog overload. Edits run SQL and then either patch the
' affected node or reload the table and rebuild the tree through RefreshTree. gBuildingsDataView
' is shared, so each method that searches or filters it sets its own Sort or RowFilter first.
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Class frmBuildingsTree

#Region "#Private Variables"
    Private gCurrentNode As BuildingTreeNode
    ''' <summary>
    ''' Holds the tree-client position of the last mouse-up that was not a right click. The
    ''' DoubleClick event carries no coordinates, so tvwMain_DoubleClick reads this point to find
    ''' the node under the pointer.
    ''' </summary>
    Private gLastMouseUpPosition As Point
    ''' <summary>
    ''' DefaultView of gBuildingsDataTable, replaced on every LoadData. BuildTree sorts it by NameA
    ''' and changes RowFilter while it builds; GetBuildingRowViewByID and GetBuildingType sort it by
    ''' ID before calling Find. BuildTree's Finally block clears RowFilter, so later lookups see
    ''' every row.
    ''' </summary>
    Private gBuildingsDataView As DataView 'to search in
    Private gBuildingsDataTable As DataTable
    ''' <summary>
    ''' Set only in btnOK_Click once ValidateSelection passes, and read by the ShowDialog overload
    ''' after the dialog closes.
    ''' </summary>
    Private gSelectedNode As BuildingTreeNode
    ''' <summary>
    ''' True only when the parameterized constructor ran. It suppresses the context menu, deletion
    ''' and the double-click card, and it stops form settings from being loaded or saved.
    ''' </summary>
    Private gCardMode As Boolean
    Private gContractMode As Boolean
    Private gCardBuildingID As Guid
    ''' <summary>
    ''' When True, ValidateSelection refuses a realty that still has an open contract in RDAT0CNT.
    ''' </summary>
    Private gOnlyNotHired As Boolean
    ''' <summary>
    ''' 1-based position in the node collection of the last search match; 0 means the next search
    ''' starts from the first node. txtSearch_TextChanged resets it only when the box is emptied, so
    ''' new text continues searching after the previous match.
    ''' </summary>
    Private gPreviousSearchPosition As Integer
    Private gReCollectAllNodes As Boolean = True
    Private gAllNodes As New Collection
    Private gIsAlienation As Boolean
    ''' <summary>
    ''' When False, ValidateSelection rejects Building and Land nodes with the "select a Realty"
    ''' message.
    ''' </summary>
    Private gIsBuildingSelectionAllowed As Boolean
    ''' <summary>
    ''' When False, ValidateSelection accepts only Building or Land nodes.
    ''' </summary>
    Private gIsUnitsSelectionAllowed As Boolean
    Private gNode() As BuildingTreeNode
    ''' <summary>
    ''' True between BeforeExpand and AfterExpand. The double-click that toggles a node's expansion
    ''' arrives while it is set, and tvwMain_DoubleClick then opens no card.
    ''' </summary>
    Private gExpanding As Boolean
#End Region

    ''' <summary>
    ''' Initializer runs inside this constructor, so the complete tree exists before the
    ''' parameterized constructor sets its card-mode fields and searches for the building to
    ''' preselect.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Initializer()

    End Sub

    ''' <summary>
    ''' Returns the first Q_BuildingInfo row for the given ID. If no row matches, or an error is
    ''' reported through ErrorMessage, the function ends without a Return and yields Nothing.
    ''' </summary>
    Public Shared Function GetBuildingInfo(ByVal pBuildingID As Guid) As System.Data.DataRow
        Try
            Dim mBuildingID As String = PrepareValue(pBuildingID, SharedLibraryData.ConditionTargetEnum.ctMDB)
            Dim mSql As String
            Dim mB As DataTable
            ' The ID is turned into a literal by PrepareValue and concatenated into the SQL text.
            mSql = "SELECT * FROM Q_BuildingInfo WHERE BuildingID = " & mBuildingID
            mB = DlookupTable(mSql)
            If mB.Rows.Count <> 0 Then
                Return mB.Rows(0)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Entry point for other forms. It opens the tree in card mode with pBuildingID preselected,
    ''' waits for the modal result, and looks up the full record for the chosen ID. A cancelled
    ''' dialog, or a failure, returns Nothing.
    ''' </summary>
    Public Shared Function ShowBuildingTree(ByVal pBuildingID As Guid, ByVal pOnlyNotHired As Boolean, ByVal pIsBuildingSelectionAllowed As Boolean, ByVal pIsUnitsSelectionAllowed As Boolean, ByVal pContractMode As Boolean) As DataRow
        Try
            Dim mBuildingTree As New frmBuildingsTree(pBuildingID, pOnlyNotHired, pIsBuildingSelectionAllowed, pIsUnitsSelectionAllowed, pContractMode)
            ' Calls the Guid-returning ShowDialog overload of this class, not Form.ShowDialog, so
            ' the result is the chosen node's ID rather than a DialogResult.
            Dim mBuildingID As Guid = mBuildingTree.ShowDialog
            If Not IsVoid(mBuildingID) Then
                Return GetBuildingInfo(mBuildingID)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Sub tvwMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwMain.MouseUp
        ' A right click first moves the selection to the node under the pointer, so the menu and
        ' its handlers act on that node. Over empty space GetNodeAt gives Nothing, the selection
        ' clears, and PrepareTreeContextMenu shows its no-node layout.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SetSelectedNode(e.X, e.Y)
            ShowTreeContextMenu(e.X, e.Y, False)
        Else
            gLastMouseUpPosition.X = e.X
            gLastMouseUpPosition.Y = e.Y
        End If
    End Sub

    ''' <summary>
    ''' Casts the tree's selected node to BuildingTreeNode. This works because BuildTree and
    ''' ManageInsertingNewLevel add only BuildingTreeNode instances.
    ''' </summary>
    Private ReadOnly Property SelectedNode() As BuildingTreeNode
        Get
            Return tvwMain.SelectedNode
        End Get
    End Property

    Private Sub mnuCard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCard.Click
        ManageBuildingCard(SelectedNode)
    End Sub

    Private Sub mnuAddBuilding_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddBuilding.Click
        ManageAddBuilding(SelectedNode, mdlBuildings.BuildingTypeEnum.Building)
    End Sub

    Private Sub mnuAddFlat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddFlat.Click
        ManageAddBuilding(SelectedNode, mdlBuildings.BuildingTypeEnum.Flat)
    End Sub

    Private Sub mnuAddShop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddShop.Click
        ManageAddBuilding(SelectedNode, mdlBuildings.BuildingTypeEnum.Shop)
    End Sub

    Private Sub tvwMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwMain.DoubleClick
        ' No card opens in card mode, and none opens while gExpanding is set by the expand that a
        ' double-click on a parent triggers.
        If Not gCardMode And Not gExpanding Then
            Dim mNode As BuildingTreeNode = tvwMain.GetNodeAt(gLastMouseUpPosition)
            If Not IsNothing(mNode) Then
                ' Buildings and floors are excluded because double-clicking them toggles
                ' expansion. Land and unit nodes do open their card.
                If mNode.Type <> mdlBuildings.BuildingTypeEnum.Building And mNode.Type <> mdlBuildings.BuildingTypeEnum.Floor Then
                    ManageBuildingCard(mNode)
                End If
            End If
        End If
    End Sub

    Private Sub mnuExpand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExpand.Click
        ' With nothing selected, the whole tree is expanded through ExpandAllNodes.
        If Not IsNothing(tvwMain.SelectedNode) Then
            ExpandNode(SelectedNode, True)
        Else
            ExpandAllNodes(True)
        End If
    End Sub

    Private Sub mnuCollapse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCollapse.Click
        If Not IsNothing(tvwMain.SelectedNode) Then
            ExpandNode(SelectedNode, False)
        Else
            ExpandAllNodes(False)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both the tree and the search box; ManageKeyStrokes tells them apart by
    ''' sender.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvwMain.KeyDown, txtSearch.KeyDown
        ManageKeyStrokes(sender, e)
    End Sub

    Private Sub mnuAddOffice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddOffice.Click
        ManageAddBuilding(SelectedNode, mdlBuildings.BuildingTypeEnum.Office)
    End Sub

#Region "Initializer and loader"
    Private Sub LoadData()
        Try
            ' The old table is emptied before a new one is fetched. Rows created earlier with
            ' NewRow therefore belong to a table that is no longer shown.
            If Not IsNothing(gBuildingsDataTable) Then gBuildingsDataTable.Clear()
            ' Every RCON0BLD row is loaded at once. BuildTree later splits them into buildings and
            ' floor units by filtering the view, not by issuing more building queries.
            gBuildingsDataTable = DlookupTable("SELECT * FROM RCON0BLD ORDER BY Code")
            ' Taking a fresh DefaultView drops any Sort or RowFilter left on the previous view.
            gBuildingsDataView = gBuildingsDataTable.DefaultView
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub Initializer()
        Try
            LoadData()
            ' Clearing first lets Initializer be called again without duplicating nodes.
            If tvwMain.Nodes.Count > 0 Then tvwMain.Nodes.Clear()
            BuildTree()
            'Load Caption
            tbbAddBuilding.ToolTipText = SwitchStrings("جديد", "New")
            tbbCard.ToolTipText = SwitchStrings("بطاقة العقار (F4)", "Realty Card (F4)")
            tbbDelete.ToolTipText = SwitchStrings("حذف (Del)", "Delete (Del)")
            tbbRefresh.ToolTipText = SwitchStrings("تحديث الشجرة (F5)", "Refresh Tree (F5)")
            tbbSearch.ToolTipText = SwitchStrings("بحث عن التالي (F3)", "Find Next(F3)")
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region

    Private Sub frmBuildingsTree_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Saved window settings are restored only in managing mode. The card-mode dialog keeps
            ' the CenterScreen position set by its constructor.
            If Not gCardMode Then
                SuspendLayout()
                LoadFormSettings(Me, MRConstants.RegistryRootKey)
                ResumeLayout(True)
            End If
            If RightToLeft = Windows.Forms.RightToLeft.Yes Then MakeControlRTL(tvwMain, True)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub tbEdit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbEdit.ButtonClick
        ' Each toolbar button maps to the same routine as its menu item or shortcut key, and focus
        ' is returned to the tree after any button.
        If e.Button Is tbbRefresh Then
            'Refresh Tree
            RefreshTree()
        ElseIf e.Button Is tbbSearch Then
            'Search
            ManageSearch()
        ElseIf e.Button Is tbbAddBuilding Then
            ' The add button opens the context menu at the bottom-right corner of the button's
            ' rectangle. pFromToolBar True makes ShowTreeContextMenu treat these as tbEdit
            ' coordinates and choose the toolbar menu layout.
            ShowTreeContextMenu(tbbAddBuilding.Rectangle.Right, tbbAddBuilding.Rectangle.Bottom, True)
        ElseIf e.Button Is tbbCard Then
            If Not IsNothing(tvwMain.SelectedNode) Then
                ' Floors have no RCON0BLD row and no card, so the card button does nothing for
                ' them.
                If CType(tvwMain.SelectedNode, BuildingTreeNode).Type <> mdlBuildings.BuildingTypeEnum.Floor Then ManageBuildingCard(SelectedNode)
            End If
        ElseIf e.Button Is tbbDelete Then
            ManageDeleteBuilding()
        End If
        tvwMain.Focus()
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        RefreshTree()
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ' The search button is usable only with text. F3 inside the tree still calls ManageSearch
        ' with an empty box.
        tbbSearch.Enabled = (txtSearch.Text <> "")
        ' Clearing the box makes the next search start again from the first node.
        If txtSearch.Text = "" Then gPreviousSearchPosition = 0
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        ManageDeleteBuilding()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub frmBuildingsTree_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Matches the Load handler: settings are written back only when they were also read,
        ' outside card mode.
        If Not gCardMode Then SaveFormSettings(Me, MRConstants.RegistryRootKey)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult to None keeps the dialog open after a failed validation. On success
        ' the node is stored for the ShowDialog overload to return.
        If Not ValidateSelection() Then Me.DialogResult = DialogResult.None Else gSelectedNode = CType(tvwMain.SelectedNode, BuildingTreeNode)
    End Sub

#Region "Call Cards"
    Public Sub New(ByVal pBuildingID As Guid, ByVal pOnlyNotHired As Boolean, ByVal pIsBuildingSelectionAllowed As Boolean, ByVal pIsUnitsSelectionAllowed As Boolean, ByVal pContractMode As Boolean)
        ' Me.New has already loaded the data and built the tree, so SearchNode below can find the
        ' preselected ID among building, floor and unit nodes.
        Me.New()
        Try
            gCardMode = True
            gCardBuildingID = pBuildingID
            gOnlyNotHired = pOnlyNotHired
            gIsBuildingSelectionAllowed = pIsBuildingSelectionAllowed
            gIsUnitsSelectionAllowed = pIsUnitsSelectionAllowed
            gContractMode = pContractMode

            If Not IsVoid(pBuildingID) Then
                Dim mNode As BuildingTreeNode
                ' pStop starts False; SearchNode sets it once found and leaves mNode as Nothing
                ' when the ID is absent.
                SearchNode(Nothing, pBuildingID, mNode, False)
                If Not IsNothing(mNode) Then
                    ' EnsureVisible expands the ancestors and scrolls, so a preselected unit is
                    ' shown inside its open floor.
                    mNode.EnsureVisible()
                    tvwMain.SelectedNode = mNode
                End If
            End If

            StartPosition = FormStartPosition.CenterScreen
            ' The editing tools are hidden in card mode; the tree keeps only selection plus the
            ' OK/Cancel panel shown below.
            tbEdit.Hide()
            lblToolBarSeparator.Hide()
            txtSearch.Hide()
            ' Moves the tree up into the space freed by the hidden toolbar and search box, using
            ' the same margin as its left edge.
            tvwMain.Top = tvwMain.Left
            pnlDialogButtons.Show()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region

#Region "Add Buildings"
    ''' <summary>
    ''' pParentFloorTreeNode is the selected node. For unit types it can be a floor node from the
    ''' tree menu, or a unit node from the toolbar menu. Both work, because BuildTree puts the
    ''' floor's ID in Floor for the floor node itself and for every unit under it.
    ''' </summary>
    Private Sub ManageAddBuilding(ByVal pParentFloorTreeNode As BuildingTreeNode, ByVal pBuildingType As mdlBuildings.BuildingTypeEnum)
        Dim mParentNode As BuildingTreeNode
        Try
            ' NewRow creates a detached row shaped like RCON0BLD. It is filled here and given to
            ' the card, and nothing here adds it to the table.
            Dim mBuildingDataRow As DataRow = gBuildingsDataTable.NewRow

            Select Case pBuildingType
                Case mdlBuildings.BuildingTypeEnum.Building, mdlBuildings.BuildingTypeEnum.Land
                    PrepareNewBuildingRow(mBuildingDataRow, Nothing, pBuildingType, Nothing)
                Case mdlBuildings.BuildingTypeEnum.Flat, mdlBuildings.BuildingTypeEnum.Shop, mdlBuildings.BuildingTypeEnum.Office
                    ' mParentNode is captured before the card opens so that the partial refresh
                    ' afterwards can rebuild just this building.
                    mParentNode = pParentFloorTreeNode.GetRootBuilding
                    ' The parent building's row supplies the owner, contract, parking,
                    ' registration and address values that PrepareNewBuildingRow copies into the
                    ' new unit.
                    Dim mParentBuildingRow As DataRow = GetBuildingRowViewByID(mParentNode.ID).Row
                    PrepareNewBuildingRow(mBuildingDataRow, mParentBuildingRow, pBuildingType, pParentFloorTreeNode.Floor)
            End Select

            ' The card opens in add mode. Only an OK result triggers a refresh; on cancel the tree
            ' is left untouched.
            Dim mDialogResult As frmBuildings.BuildingCardResult = ShowBuildingCard(mBuildingDataRow, mdlBuildings.OpenBuildingsFormModesEnum.CardAddNew)
            If mDialogResult.DialogResult = DialogResult.OK Then
                Select Case pBuildingType
                    Case mdlBuildings.BuildingTypeEnum.Building, mdlBuildings.BuildingTypeEnum.Land
                        ' A new top-level building or land changes the root list, so the whole
                        ' tree is rebuilt.
                        RefreshTree()
                    Case mdlBuildings.BuildingTypeEnum.Flat, mdlBuildings.BuildingTypeEnum.Shop, mdlBuildings.BuildingTypeEnum.Office
                        ' A new unit affects one building only. RefreshTree with both ID and node
                        ' makes BuildTree remove that building node and insert a rebuilt one at
                        ' the same index.
                        RefreshTree(mParentNode.ID, mParentNode)
                End Select
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a detached row with defaults for the chosen type. Building and Land rows get only ID,
    ''' type, Free state, floor, name and TheView; unit rows also inherit fields from
    ''' pParentBuildingRow. For buildings the caller passes Nothing for both the parent row and the
    ''' floor.
    ''' </summary>
    Private Sub PrepareNewBuildingRow(ByVal pNewRow As DataRow, ByVal pParentBuildingRow As DataRow, ByVal pBuildingType As mdlBuildings.BuildingTypeEnum, ByVal pFloor As Guid)
        Try
            ' A client-side Guid becomes the record's ID, so the new row has a key before the card
            ' saves it.
            Dim mNewBuildingID As Guid = Guid.NewGuid
            With pNewRow
                .Item("ID") = mNewBuildingID
                .Item("BType") = pBuildingType
                .Item("BState") = mdlBuildings.BuildingStateEnum.Free
                .Item("RCON0LVL_ID") = pFloor
                If pBuildingType = mdlBuildings.BuildingTypeEnum.Building Or pBuildingType = mdlBuildings.BuildingTypeEnum.Land Then
                    .Item("NameA") = mdlBuildings.BuildingTypeToString(pBuildingType)
                    .Item("TheView") = 3
                    ' Leaves before the parent-copy block, which would dereference the Nothing
                    ' parent row passed for buildings and lands.
                    Exit Sub
                End If

                ' RCON0BLD_ID links the unit to its building. BuildTree places units by
                ' RCON0LVL_ID, which is set above from pFloor.
                .Item("RCON0BLD_ID") = pParentBuildingRow.Item("ID")
                .Item("RCON0OWN_ID") = pParentBuildingRow.Item("RCON0OWN_ID")
                .Item("OwnContractDate") = pParentBuildingRow.Item("OwnContractDate")
                .Item("OwnContractNo") = pParentBuildingRow.Item("OwnContractNo")
                .Item("ParkNo") = pParentBuildingRow.Item("ParkNo")
                .Item("RegCode") = pParentBuildingRow.Item("RegCode")
                .Item("Address") = pParentBuildingRow.Item("Address")

                Select Case pBuildingType
                    Case mdlBuildings.BuildingTypeEnum.Flat
                        .Item("NameA") = mdlBuildings.BuildingTypeToString(mdlBuildings.BuildingTypeEnum.Flat)
                        ' A new flat starts with one of each room count; shops and offices get
                        ' only a name and a view value.
                        .Item("LivingRoomsNo") = 1
                        .Item("SeatsNo") = 1
                        .Item("BedRoomsNo") = 1
                        .Item("KitchensNo") = 1
                        .Item("BathsNo") = 1
                        .Item("BalkonsNo") = 1
                        .Item("TheView") = 2
                    Case mdlBuildings.BuildingTypeEnum.Shop
                        .Item("NameA") = mdlBuildings.BuildingTypeToString(mdlBuildings.BuildingTypeEnum.Shop)
                        .Item("TheView") = 1
                    Case mdlBuildings.BuildingTypeEnum.Office
                        .Item("NameA") = mdlBuildings.BuildingTypeToString(mdlBuildings.BuildingTypeEnum.Office)
                        .Item("TheView") = 1
                End Select
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region

#Region "#Building Card"
    ''' <summary>
    ''' Opens the card of an existing record and, on OK, shows its new name and reloads the tree.
    ''' The permission check uses the form mapped from the node type, so a missing Show right ends
    ''' the call silently.
    ''' </summary>
    Private Sub ManageBuildingCard(ByVal pBuildingTreeNode As BuildingTreeNode)
        If pBuildingTreeNode Is Nothing Then Exit Sub
        If Not mdlShared.IsActionAllowed(GetBuildingTypeForm(pBuildingTreeNode.Type), ActionEnum.Show) Then Exit Sub

        Try
            'Get the DataRow object
            Dim mBuildingViewItem As DataRowView = GetBuildingRowViewByID(pBuildingTreeNode.ID)
            Dim mBuildingDataRow As DataRow = mBuildingViewItem.Row

            Dim mNewRow As DataRow = gBuildingsDataTable.NewRow

            If Not IsNothing(mBuildingDataRow) Then
                ' mNewRow receives a copy of the current values, while the card below is given the
                ' live table row itself.
                mNewRow.ItemArray = mBuildingDataRow.ItemArray

                'Show the card
                Dim mDialogResult As frmBuildings.BuildingCardResult
                ' ShowBuildingCard returns a BuildingCardResult, which carries both the dialog
                ' result and the row the card produced.
                mDialogResult = ShowBuildingCard(mBuildingDataRow, mdlBuildings.OpenBuildingsFormModesEnum.CardExisting)

                'The User has clicked OK >>> Alter it
                If mDialogResult.DialogResult = DialogResult.OK Then

                    'Change the Caption in the TreeView
                    Dim mNewRowTemp As DataRow = mDialogResult.BuildingRow
                    If Not IsNothing(mNewRowTemp) Then
                        ' The caption is updated first, then RefreshTree reloads everything and
                        ' restores the selection by its caption path. The path of the current
                        ' selection is read after the caption change, so the renamed node can be
                        ' found again.
                        UpdateBuildingInTree(mNewRowTemp, pBuildingTreeNode)
                        RefreshTree()
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Function ShowBuildingCard(ByVal pBuildingDataRow As DataRow, ByVal pOpenReason As mdlBuildings.OpenBuildingsFormModesEnum) As frmBuildings.BuildingCardResult
        Try
            'Show the card
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim mBuildingCard As New frmBuildings(pBuildingDataRow, pOpenReason)
            Dim mResult As frmBuildings.BuildingCardResult = mBuildingCard.ShowDialog
            ' After the modal card closes, the selected node is scrolled back into view in case
            ' the tree moved.
            If Not IsNothing(tvwMain.SelectedNode) Then tvwMain.SelectedNode.EnsureVisible()
            Return mResult
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function GetBuildingRowViewByID(ByVal pBuildingID As Guid) As DataRowView
        Try
            ' DataView.Find searches the Sort column, so the sort must be ID here even though
            ' BuildTree left it on NameA.
            gBuildingsDataView.Sort = "ID"
            Dim mRowIndex As Integer = gBuildingsDataView.Find(pBuildingID)
            ' When Find returns -1 the function ends without a Return and gives Nothing.
            If mRowIndex <> -1 Then Return gBuildingsDataView.Item(mRowIndex)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Only the caption changes. State and icon are not touched here; a full RefreshTree refreshes
    ''' them.
    ''' </summary>
    Private Sub UpdateBuildingInTree(ByVal pBuidlingDataRow As DataRow, ByVal pBuildingNode As BuildingTreeNode)
        Try
            With pBuildingNode
                .Text = nvString(pBuidlingDataRow.Item("NameA"))
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region

#Region "#Prepare Context menu"
    ''' <summary>
    ''' Sets which context-menu items are visible for the node and its source, sets the contract
    ''' item's caption, and then enables items from the user's privileges. Returns False in card
    ''' mode so ShowTreeContextMenu shows nothing. Example: right-clicking a floor with units shows
    ''' Add Flat, Add Shop and Add Office, Delete, Expand and Collapse, the three add-level items
    ''' and Rename, but not Card or Contract.
    ''' </summary>
    Private Function PrepareTreeContextMenu(ByVal pActiveTreeNode As BuildingTreeNode, ByVal pFromToolBar As Boolean) As Boolean
        Try
            PrepareTreeContextMenu = True

            If gCardMode Then
                PrepareTreeContextMenu = False
                Exit Function
            End If

            ' Expand and Collapse are offered only for a building or floor that already has child
            ' nodes.
            Dim mHasChildren As Boolean 'If the active node is a Building >>> make the Expand\Collapse accessible
            Dim mActionType As ActionEnum
            If Not pFromToolBar Then
                If Not IsNothing(pActiveTreeNode) Then
                    If pActiveTreeNode.Type = mdlBuildings.BuildingTypeEnum.Building Or pActiveTreeNode.Type = mdlBuildings.BuildingTypeEnum.Floor Then
                        If pActiveTreeNode.Nodes.Count > 0 Then mHasChildren = True
                    End If

                    Select Case pActiveTreeNode.Type
                        Case mdlBuildings.BuildingTypeEnum.Flat, _
                             mdlBuildings.BuildingTypeEnum.Shop, _
                             mdlBuildings.BuildingTypeEnum.Office
                            ' A unit from the tree shows Card, Delete and Contract with their
                            ' separators; no add or expand items.
                            ShowTreeContextMenuItems(True, False, False, False, False, False, True, True, False, False, False, False, False, True, True, False, False, False)

                        Case mdlBuildings.BuildingTypeEnum.Building, mdlBuildings.BuildingTypeEnum.Land
                            ShowTreeContextMenuItems(True, False, False, False, False, False, True, True, mHasChildren, mHasChildren, mHasChildren, False, False, True, False, False, False, False)

                        Case mdlBuildings.BuildingTypeEnum.Floor
                            SetAddLevelMenuItemCaptions()
                            ShowTreeContextMenuItems(False, False, False, True, True, True, True, True, mHasChildren, mHasChildren, mHasChildren, False, False, False, False, True, True, True)
                    End Select

                Else 'No active node
                    ' A right click on empty space offers adding a building or land,
                    ' Expand/Collapse over all roots, and Refresh.
                    ShowTreeContextMenuItems(False, False, True, False, False, False, False, False, True, True, True, True, True, False, False, False, False, False)
                End If

            Else 'ToolBar
                If Not IsNothing(pActiveTreeNode) Then
                    ' From the toolbar, a unit offers the contract item only while it is not
                    ' Hired.
                    Dim mNodeIsNotHired As Boolean = (pActiveTreeNode.State <> mdlBuildings.BuildingStateEnum.Hired)

                    Select Case pActiveTreeNode.Type
                        Case mdlBuildings.BuildingTypeEnum.Building, mdlBuildings.BuildingTypeEnum.Land
                            ' Toolbar on a building or land: Add Building/Land and the contract
                            ' item.
                            ShowTreeContextMenuItems(False, False, True, False, False, False, False, False, False, False, False, False, False, True, False, False, False, False)

                        Case mdlBuildings.BuildingTypeEnum.Floor
                            ShowTreeContextMenuItems(False, False, False, True, True, True, True, True, False, False, False, False, False, False, False, True, True, True)
                            ' Here the captions are set after the visibility call; the tree branch
                            ' sets them before it. Both end with the same captions.
                            SetAddLevelMenuItemCaptions()

                        Case mdlBuildings.BuildingTypeEnum.Flat, mdlBuildings.BuildingTypeEnum.Shop, mdlBuildings.BuildingTypeEnum.Office
                            ' The add-unit flags are set for a unit node as well;
                            ' ManageAddBuilding takes the floor from the unit's Floor value.
                            ShowTreeContextMenuItems(False, False, False, True, True, True, False, False, False, False, False, False, False, mNodeIsNotHired, mNodeIsNotHired, False, False, False)
                    End Select
                Else
                    ShowTreeContextMenuItems(False, False, True, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False)
                End If
            End If

            ' The contract caption depends on state and type. A Hired building or land reads as
            ' its sell contract, a Hired unit as its lease, and otherwise as a new sell contract
            ' or new lease. Floors keep the earlier caption, but the contract item is hidden for
            ' them.
            If Not pActiveTreeNode Is Nothing Then
                If pActiveTreeNode.Type <> mdlBuildings.BuildingTypeEnum.Floor Then
                    If pActiveTreeNode.State = mdlBuildings.BuildingStateEnum.Hired Then
                        Select Case pActiveTreeNode.Type
                            Case mdlBuildings.BuildingTypeEnum.Building, mdlBuildings.BuildingTypeEnum.Land
                                mnuContract.Text = SwitchStrings("عقد البيع", "Sell Contract")
                            Case Else
                                mnuContract.Text = SwitchStrings("عقد الإيجار", "Lease")
                        End Select
                    Else
                        Select Case pActiveTreeNode.Type
                            Case mdlBuildings.BuildingTypeEnum.Building, mdlBuildings.BuildingTypeEnum.Land
                                mnuContract.Text = SwitchStrings("عقد بيع جديد", "New Sell Contract")
                            Case Else
                                mnuContract.Text = SwitchStrings("عقد إيجار جديد", "New Lease")
                        End Select
                    End If
                End If
            End If

            ' With no node, mFormType keeps its default value, so Card and Delete are checked
            ' against that default form.
            Dim mActionsDv As DataView = GetPrivilegesDataView()
            Dim mFormType As mdlShared.FormEnum
            If Not pActiveTreeNode Is Nothing Then mFormType = GetBuildingTypeForm(pActiveTreeNode.Type)

            '1-Check Show Action
            mnuCard.Enabled = mdlShared.IsActionAllowed(mActionsDv, mFormType, mdlShared.ActionEnum.Show)

            '2-Check Delete Action
            mnuDelete.Enabled = mdlShared.IsActionAllowed(mActionsDv, mFormType, mdlShared.ActionEnum.Delete)

            ' Each add item is enabled from the Add right of its own form, whatever node is
            ' selected.
            mnuAddBuilding.Enabled = mdlShared.IsActionAllowed(mActionsDv, mdlShared.FormEnum.Buildings, mdlShared.ActionEnum.Add)
            mnuAddFlat.Enabled = mdlShared.IsActionAllowed(mActionsDv, FormEnum.Flats, mdlShared.ActionEnum.Add)
            mnuAddLand.Enabled = mdlShared.IsActionAllowed(mActionsDv, mdlShared.FormEnum.Lands, mdlShared.ActionEnum.Add)
            mnuAddOffice.Enabled = mdlShared.IsActionAllowed(mActionsDv, mdlShared.FormEnum.Offices, mdlShared.ActionEnum.Add)
            mnuAddShop.Enabled = mdlShared.IsActionAllowed(mActionsDv, mdlShared.FormEnum.Shops, mdlShared.ActionEnum.Add)

            ' Adding a floor is governed by the Flats form's Add right, matching
            ' GetBuildingTypeForm, which maps floors to Flats.
            mnuAddLevel2.Enabled = mdlShared.IsActionAllowed(mActionsDv, mdlShared.FormEnum.Flats, mdlShared.ActionEnum.Add)

            ' For a building, land or unit, the form and action used for the contract item are
            ' replaced. A Hired node with an open contract uses Show on the open rent or buy
            ' contracts form, chosen by the contract's Type. A free node uses Add on BuyContracts
            ' for buildings and lands, or on RentContracts for units. A Hired node with no open
            ' contract keeps the node's own form and the default action.
            If Not pActiveTreeNode Is Nothing AndAlso (pActiveTreeNode.Type <> mdlBuildings.BuildingTypeEnum.None And pActiveTreeNode.Type <> mdlBuildings.BuildingTypeEnum.Floor) Then
                If pActiveTreeNode.State = mdlBuildings.BuildingStateEnum.Hired Then
                    Dim mContractID As Object = GetLastContractID(pActiveTreeNode.ID)
                    If Not IsVoid(mContractID) Then
                        ' Only the Type column of the open contract is read, to compare it with
                        ' ContractTypesEnum.Rent.
                        Dim mContractRow As DataRow = DLookUpRow("SELECT Type FROM RDAT0CNT WHERE ID = " & PrepareValue(mContractID))
                        If CInt(mContractRow.Item("Type")) = ContractTypesEnum.Rent Then
                            mActionType = ActionEnum.Show
                            mFormType = FormEnum.OpenRentContracts
                        Else
                            mActionType = ActionEnum.Show
                            mFormType = mdlShared.FormEnum.OpenBuyContracts
                        End If
                    End If
                Else
                    If pActiveTreeNode.Type = mdlBuildings.BuildingTypeEnum.Land Or pActiveTreeNode.Type = mdlBuildings.BuildingTypeEnum.Building Then
                        mActionType = mdlShared.ActionEnum.Add
                        mFormType = FormEnum.BuyContracts
                    Else
                        mActionType = mdlShared.ActionEnum.Add
                        mFormType = mdlShared.FormEnum.RentContracts
                    End If
                End If
            End If

            ' These three checks use mFormType as left by the block above. For buildings, lands
            ' and units, Delete and Rename are therefore read from the contracts form chosen
            ' there, replacing the Delete value set earlier from the node's form.
            mnuContract.Enabled = mdlShared.IsActionAllowed(mActionsDv, mFormType, mActionType)
            mnuDelete.Enabled = mdlShared.IsActionAllowed(mActionsDv, mFormType, ActionEnum.Delete)
            mnuRename.Enabled = mdlShared.IsActionAllowed(mActionsDv, mFormType, ActionEnum.Update)

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Maps a node type to the permissions form. Floors share the Flats form, and any type not
    ''' listed returns the enum's default.
    ''' </summary>
    Private Function GetBuildingTypeForm(ByVal pNodeType As mdlBuildings.BuildingTypeEnum) As mdlShared.FormEnum
        Select Case pNodeType
            Case mdlBuildings.BuildingTypeEnum.Building
                Return mdlShared.FormEnum.Buildings
            Case mdlBuildings.BuildingTypeEnum.Land
                Return mdlShared.FormEnum.Lands
            Case mdlBuildings.BuildingTypeEnum.Flat
                Return mdlShared.FormEnum.Flats
            Case mdlBuildings.BuildingTypeEnum.Floor
                Return mdlShared.FormEnum.Flats
            Case mdlBuildings.BuildingTypeEnum.Shop
                Return mdlShared.FormEnum.Shops
            Case mdlBuildings.BuildingTypeEnum.Office
                Return mdlShared.FormEnum.Offices
        End Select
    End Function

    Private Sub SetAddLevelMenuItemCaptions()
        ' With nothing selected the captions are not set.
        If IsNothing(tvwMain.SelectedNode) Then Exit Sub
        ' Captions are DualStrings pairs, so the menu can switch language with RightToLeft through
        ' ApplyMenuCaptions.
        mnuAddLevelAbove.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("فوق هذا الدور", "Above this Floor")
        mnuAddLevelBelow.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تحت هذا الدور", "Below this Floor")
    End Sub

    ''' <summary>
    ''' Sets the visibility of every context-menu item from one positional flag each; all default to
    ''' False, so any omitted item is hidden. pAddBuilding also drives Add Land, and pAddLevel
    ''' drives all three add-level items. Callers pass all eighteen flags in signature order, so
    ''' inserting a parameter shifts every existing call.
    ''' </summary>
    Private Sub ShowTreeContextMenuItems(Optional ByVal pCard As Boolean = False, Optional ByVal pSep1 As Boolean = False, _
                                         Optional ByVal pAddBuilding As Boolean = False, Optional ByVal pAddFlat As Boolean = False, _
                                         Optional ByVal pAddShop As Boolean = False, Optional ByVal pAddOffice As Boolean = False, _
                                         Optional ByVal pSep2 As Boolean = False, Optional ByVal pDelete As Boolean = False, _
                                         Optional ByVal pSep3 As Boolean = False, Optional ByVal pExpand As Boolean = False, _
                                         Optional ByVal pCollapse As Boolean = False, Optional ByVal pSep4 As Boolean = False, _
                                         Optional ByVal pRefresh As Boolean = False, Optional ByVal pContract As Boolean = False, _
                                         Optional ByVal pSep5 As Boolean = False, Optional ByVal pAddLevel As Boolean = False, _
                                         Optional ByVal pRename As Boolean = False, Optional ByVal pSep6 As Boolean = False)
        'All Menu items are hidden by default >>> Enable or Show Manually
        mnuCard.Visible = pCard
        mnuSep1.Visible = pSep1
        mnuAddBuilding.Visible = pAddBuilding
        ' Building and land creation share one flag: they always appear together.
        mnuAddLand.Visible = pAddBuilding
        mnuAddFlat.Visible = pAddFlat
        mnuAddShop.Visible = pAddShop
        mnuAddOffice.Visible = pAddOffice
        mnuSep2.Visible = pSep2
        mnuDelete.Visible = pDelete
        mnuSep3.Visible = pSep3
        mnuExpand.Visible = pExpand
        mnuCollapse.Visible = pCollapse
        mnuSep4.Visible = pSep4
        mnuRefresh.Visible = pRefresh
        mnuContract.Visible = pContract
        mnuSep5.Visible = pSep5
        mnuAddLevelAbove.Visible = pAddLevel
        ' Above, below and the third add-level item appear and disappear together; only
        ' mnuAddLevel2 gets its own enabled check.
        mnuAddLevelBelow.Visible = pAddLevel
        mnuAddLevel2.Visible = pAddLevel
        mnuRename.Visible = pRename
        mnuSep6.Visible = pSep6
    End Sub
#End Region

    ''' <summary>
    ''' Takes the ID as a string. An empty string returns None without touching the view; otherwise
    ''' the view is sorted by ID so Find can locate the row, and BType is read from it.
    ''' </summary>
    Private Function GetBuildingType(ByVal pBuidlingID As String) As mdlBuildings.BuildingTypeEnum
        Try
            If pBuidlingID <> "" Then
                'Sort the Dataview
                gBuildingsDataView.Sort = "ID"

                Return nvInteger(gBuildingsDataView.Item(gBuildingsDataView.Find(pBuidlingID)).Row("BType"), 0)
            Else
                Return BuildingTypeEnum.None
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Sub SetSelectedNode(ByVal pX As Integer, ByVal pY As Integer)
        Try
            ' GetNodeAt returns Nothing over empty space, which clears the selection.
            tvwMain.SelectedNode = tvwMain.GetNodeAt(pX, pY)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' pX and pY are tree-client coordinates for a tree click, or toolbar coordinates when
    ''' pFromToolBar is True. For the tree, the tree's offset is added to convert them into form
    ''' coordinates.
    ''' </summary>
    Private Sub ShowTreeContextMenu(ByVal pX As Integer, ByVal pY As Integer, ByVal pFromToolBar As Boolean)
        Try
            If PrepareTreeContextMenu(SelectedNode, pFromToolBar) Then
                'Display the ContextMenu
                If pFromToolBar Then
                    cmTree.Show(tbEdit, New Point(pX, pY))
                Else
                    If cmTree.RightToLeft = System.Windows.Forms.RightToLeft.Yes Then
                        ' In right-to-left layout the x position is mirrored within the tree.
                        ' Example: tree Left 8, Width 300, click at x 50 puts the menu at 8 + (300
                        ' − 50) = 258.
                        cmTree.Show(Me, New Point(tvwMain.Left + (tvwMain.Width - pX), pY + tvwMain.Top))
                    Else
                        cmTree.Show(Me, New Point(pX + tvwMain.Left, pY + tvwMain.Top))
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub ManageKeyStrokes(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If sender Is tvwMain Then
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Enter goes through the Card menu item's Click, so it reaches the same
                    ' ManageBuildingCard call as the menu.
                    mnuCard.PerformClick()
                Case Keys.F5
                    RefreshTree()
                Case Keys.F3
                    ManageSearch()
                Case Keys.Delete
                    ManageDeleteBuilding()
            End Select
        ElseIf (sender Is txtSearch) And e.KeyCode = Keys.F3 Then
            ManageSearch()
        End If
    End Sub

#Region "#Delete"
    ''' <summary>
    ''' Deletes the selected node after type-specific checks and a confirmation. Card mode and an
    ''' empty selection end it at once, as does a missing Delete right for the node's form.
    ''' </summary>
    Private Sub ManageDeleteBuilding()
        Try
            If gCardMode Then Exit Sub
            If tvwMain.SelectedNode Is Nothing Then Exit Sub

            Dim mNode As BuildingTreeNode = tvwMain.SelectedNode
            If Not mdlShared.IsActionAllowed(GetBuildingTypeForm(mNode.Type), mdlShared.ActionEnum.Delete) Then Exit Sub
            Dim mID As Guid = mNode.ID

            Select Case mNode.Type
                Case mdlBuildings.BuildingTypeEnum.Building
                    ' A building is deleted only when no RCON0BLD row names it as parent.
                    ' Otherwise the user is told to remove its units first.
                    If IsVoid(DLookUp("SELECT ID FROM RCON0BLD WHERE RCON0BLD_ID = " & PrepareValue(mID, SharedLibraryData.ConditionTargetEnum.ctMDB))) Then
                        If MsgBoxEx("هل تريد بالتأكيد حذف هذا البناء؟", "Do you want to delete this building ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) = MsgBoxResult.Yes Then
                            DeleteBuilding(mNode)
                        End If
                    Else
                        MsgBoxEx("هذا البناء يحتوي عقارات يجب حذفها أولاً لحذف البناء", "This building contains realities, you must delete them first", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
                        ' The building is expanded so the user sees the units that block deletion.
                        ExpandNode(mNode, True)
                    End If

                Case mdlBuildings.BuildingTypeEnum.Land
                    If MsgBoxEx("هل تريد بالتأكيد حذف هذه الأرض؟", "Do you want to delete this land?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) = MsgBoxResult.Yes Then
                        DeleteBuilding(mNode)
                    End If

                Case mdlBuildings.BuildingTypeEnum.Floor
                    ' A floor is checked against its child nodes in the tree, not against the
                    ' database. It can be deleted only when no unit node is listed under it.
                    If mNode.Nodes.Count = 0 Then
                        If MsgBoxEx("هل تريد بالتأكيد حذف هذا الدور؟", "Do you want to delete this floor?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                            ' Mono's root collection removes only the nodes it holds itself, so the
                            ' node removes itself from its building.
                            If DeleteFloor(mNode.ID) Then mNode.Remove()
                        End If
                    Else
                        MsgBoxEx("هذا الدور يحوي عقارات, يجب حذفها أولاً", "This floor contains realities, delete them first", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                    End If

                Case Else
                    If MsgBoxEx("هل تريد بالتأكيد حذف هذا العقار ؟", "Do you want to delete this Realty ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                        DeleteBuilding(mNode)
                    End If
            End Select

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one RCON0LVL row and returns True when RunSql reports a nonzero count. After a
    ''' reported exception it returns False, and the caller then keeps the node.
    ''' </summary>
    Private Function DeleteFloor(ByVal pFloorID As Guid) As Boolean
        Try
            Dim mSql As String = "DELETE FROM RCON0LVL WHERE ID  = " & PrepareValue(pFloorID, SharedLibraryData.ConditionTargetEnum.ctMDB)
            Return (RunSql(SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection, mSql) <> 0)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Removes a building, land or unit row. Only when exactly one row was deleted does it also
    ''' delete a building's floors and remove the node. Any other count is reported as the record
    ''' still having contracts.
    ''' </summary>
    Private Sub DeleteBuilding(ByVal pNode As BuildingTreeNode)
        Try
            Dim mSql As String = "DELETE FROM RCON0BLD WHERE ID  = " & PrepareValue(pNode.ID, SharedLibraryData.ConditionTargetEnum.ctMDB)
            Dim mSucceed As Integer = RunSql(SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection, mSql)

            If mSucceed = 1 Then
                If pNode.Type = mdlBuildings.BuildingTypeEnum.Building Then
                    ' Floors are removed only after their building row is gone; lands and units
                    ' have no floors of their own.
                    mSql = "DELETE FROM RCON0LVL WHERE RCON0BLD_ID  = " & PrepareValue(pNode.ID, SharedLibraryData.ConditionTargetEnum.ctMDB)
                    RunSql(SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection, mSql)
                End If
                ' Mono's root collection removes only the nodes it holds itself; a unit sits under
                ' its floor.
                pNode.Remove()
                ' Called with Nothing when the last root node disappears.
                If tvwMain.Nodes.Count = 0 Then ChangeEditToolBarBySelection(Nothing)
            Else
                MsgBoxEx("هذا العقار له عقد أو أكثر, ينبغي حذف جميع العقود التابعة لهذا العقار أولاً (سواء أكانت مفتوحة أو مغلقة )", "This Realty has one or more contracts , you must delete them first", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region

#Region "Refresh Tree"
    ''' <summary>
    ''' Full rebuild: both arguments are Nothing, so RefreshTree clears every node before BuildTree
    ''' runs.
    ''' </summary>
    Private Sub RefreshTree()
        RefreshTree(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' With only an ID, the tree is not cleared and BuildTree adds the rebuilt building as a new
    ''' root at the end, without removing any existing node.
    ''' </summary>
    Private Sub RefreshTree(ByVal pRootBuildingID As Guid)
        RefreshTree(pRootBuildingID, Nothing)
    End Sub

    ''' <summary>
    ''' Reloads the data, rebuilds all or one building, and reselects the previously selected node.
    ''' Nodes are recreated, so the selection is recovered through its caption path, not by object
    ''' reference.
    ''' </summary>
    Private Sub RefreshTree(ByVal pRootBuildingID As Guid, ByVal pRootNode As BuildingTreeNode)
        Try
            Cursor = Cursors.WaitCursor
            LoadData()
            Dim mPath As String
            ' FullPath joins the captions from the root with PathSeparator, for example a
            ' building, then a floor, then a flat.
            If Not IsNothing(tvwMain.SelectedNode) Then mPath = tvwMain.SelectedNode.FullPath
            ' The tree is cleared only for a full rebuild; a partial rebuild lets BuildTree
            ' replace just the one building node.
            If IsVoid(pRootBuildingID) And IsNothing(pRootNode) Then tvwMain.Nodes.Clear()
            BuildTree(pRootBuildingID, pRootNode)
            If mPath <> Nothing Then
                ' Sibling captions decide the result: with two nodes of the same text the first is
                ' selected, and a caption changed since the path was taken is not found.
                Dim mNeededNode As BuildingTreeNode = GetNodeByPath(mPath)
                tvwMain.SelectedNode = mNeededNode
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' The cursor is restored in Finally, so an error during the rebuild does not leave the
            ' wait cursor on.
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Search in Tree"
    Private Sub ManageSearch()
        Try
            ' Collects every node afresh on each search, so matches reflect the current tree after
            ' refreshes and edits.
            Dim mSearchCollection As New Collection
            GetAllNodes(Nothing, mSearchCollection)
            gReCollectAllNodes = False
            ' Starts after the last match. Example: with ten nodes and the last match at 4, the
            ' search covers 5 to 10. If nothing matches it returns 0, the selection stays, and the
            ' next F3 starts again at node 1.
            gPreviousSearchPosition = SearchNodeByText(mSearchCollection, txtSearch.Text, gPreviousSearchPosition + 1)
            ' Collection indexes are 1-based, and so is the position returned by SearchNodeByText.
            If gPreviousSearchPosition > 0 Then tvwMain.SelectedNode = mSearchCollection(gPreviousSearchPosition)
            tvwMain.Focus()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region

#Region "#BuildTree"
    'If this overload call, the tree will rebuilt from scratch
    Private Function BuildTree() As Boolean
        ' Both arguments Nothing: the view is filtered to rows with no parent building, giving
        ' every top-level building and land.
        Return BuildTree(Nothing, Nothing)
    End Function

    Private Function BuildTree(ByVal pNodeID As Guid) As Boolean
        Return BuildTree(pNodeID, Nothing)
    End Function

    'If this overload call, A new tree will be added to the existing one, AND IN CASE OF REFRESH TREE 
    'THIS SUB WILL BE ONLY CALLED FROM REFRESH TREE AND POSSIBLY NOT CALL FROM ANYWHERE ELSE >>>THE SUB WILL WORK CORRECTLY
    Private Function BuildTree(ByVal pBuildingID As Guid, ByVal pBuildingNode As BuildingTreeNode) As Boolean
        Dim i As Integer
        Dim mBuildingView As DataRowView
        Dim mNewNode As BuildingTreeNode
        Dim mFloorNode As BuildingTreeNode
        Dim mIndex As Integer

        Try
            SetRedraw(tvwMain, False)
            ' Sorting by NameA lists buildings, and the units on each floor, alphabetically.
            gBuildingsDataView.Sort = "NameA"

            If IsVoid(pBuildingID) Then
                gBuildingsDataView.RowFilter = "RCON0BLD_ID IS NULL"
            Else
                gBuildingsDataView.RowFilter = "ID = " & PrepareValue(pBuildingID, SharedLibraryData.ConditionTargetEnum.ctDataView)
                If Not IsNothing(pBuildingNode) Then
                    ' The old node's index is saved before removal so the rebuilt node can go back
                    ' to the same place.
                    mIndex = pBuildingNode.Index
                    tvwMain.Nodes.Remove(pBuildingNode)
                End If
            End If

            ' The count is taken once, under the top-level or single-ID filter, before the loop
            ' changes the filter.
            Dim cc As Integer = (gBuildingsDataView.Count) - 1

            Dim j As Integer
            Dim k As Integer
            Dim mFloorsInfo As DataTable
            For i = 0 To cc
                mBuildingView = gBuildingsDataView.Item(i)
                ' The state comes from BState; the next test overrides it to Other when
                ' RCON0BST_ID holds a value.
                Dim FState As mdlBuildings.BuildingStateEnum = GetBuildingState(mBuildingView)

                'Check if TheTree is dealing with Saled Buildings
                If mBuildingView("RCON0BST_ID") IsNot DBNull.Value Then
                    FState = mdlBuildings.BuildingStateEnum.Other
                End If

                mNewNode = New BuildingTreeNode(mBuildingView("ID"), nvString(mBuildingView("NameA"), ""), mBuildingView("BType"), Nothing, FState)
                Dim mBuildingID As Guid = (nz(mBuildingView("ID"), Nothing))

                ' One query per building fetches its floors. Ordering by Lvl from high to low puts
                ' upper floors first, which ManageInsertingNewLevel relies on when it inserts
                ' above or below.
                mFloorsInfo = DlookupTable("SELECT ID, NameA FROM RCON0LVL WHERE RCON0BLD_ID = " & PrepareValue(mBuildingID, SharedLibraryData.ConditionTargetEnum.ctMDB) & _
                                               " ORDER BY Lvl DESC")

                If mFloorsInfo.Rows.Count > 0 Then
                    mNewNode.Nodes.Clear()
                    Dim mFloorCount As Integer = mFloorsInfo.Rows.Count
                    For j = 0 To mFloorCount - 1
                        ' A floor node receives its own ID as its Floor value, as do its units
                        ' below. ManageAddBuilding reads that value from either kind of node.
                        mFloorNode = New BuildingTreeNode(mFloorsInfo.Rows(j)("ID"), _
                                                CType(mFloorsInfo.Rows(j)("NameA"), String), _
                                                mdlBuildings.BuildingTypeEnum.Floor, mFloorsInfo.Rows(j)("ID"), mdlBuildings.BuildingStateEnum.Free)
                        mNewNode.Nodes.Add(mFloorNode)

                        ' Re-filtering the shared view to the floor's units changes the rows the
                        ' outer loop indexes. Line-by-line, the top-level filter is put back after
                        ' each building.
                        gBuildingsDataView.RowFilter = "RCON0LVL_ID = " & PrepareValue(mFloorsInfo.Rows(j)("ID"), SharedLibraryData.ConditionTargetEnum.ctDataView)
                        Dim mItemIndex As Integer = (gBuildingsDataView.Count) - 1
                        For k = 0 To mItemIndex
                            mBuildingView = gBuildingsDataView.Item(k)
                            ' Units are matched to a floor only by RCON0LVL_ID, so a unit appears
                            ' under whichever floor it references.
                            mFloorNode.Nodes.Add(New BuildingTreeNode(nz(mBuildingView("ID"), Nothing), nvString(mBuildingView("NameA"), ""), nvInteger(mBuildingView("BType"), 0), mFloorNode.Floor, GetBuildingState(mBuildingView)))
                        Next
                    Next

                End If
                If IsNothing(pBuildingNode) Then
                    tvwMain.Nodes.Add(mNewNode)
                Else
                    ' Insert at the saved index keeps a partially rebuilt building in its previous
                    ' position among the roots.
                    tvwMain.Nodes.Insert(mIndex, mNewNode)
                End If
                ' Restores the filter so Item(i) in the next pass again refers to the top-level
                ' list. In single-ID mode the count was computed as 0, so the loop ends after this
                ' pass regardless.
                gBuildingsDataView.RowFilter = "RCON0BLD_ID IS NULL"
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' Clearing the filter leaves the view unfiltered for Find calls made after the build.
            gBuildingsDataView.RowFilter = ""
            SetRedraw(tvwMain, True)
        End Try
    End Function

#Region "###Getters###"
    Private Function GetBuildingState(ByVal pRowView As DataRowView) As mdlBuildings.BuildingStateEnum
        ' BState is read through nz with Nothing mapped to 0 and cast to the state enum.
        Dim mState As Integer = nz(pRowView("BState"), 0)
        Return CType(mState, mdlBuildings.BuildingStateEnum)
    End Function

    ''' <summary>
    ''' Picks an image-list index from type and state. Free and None use one set of indexes and
    ''' every other state uses a second set; floors get 1 in both. Example: a Free flat gets 2, a
    ''' Hired flat gets 6. A type not listed returns the default 0.
    ''' </summary>
    Friend Shared Function GetNodeImageIndex(ByVal pBuildingType As mdlBuildings.BuildingTypeEnum, ByVal pBuildingState As mdlBuildings.BuildingStateEnum) As Integer
        If pBuildingState = mdlBuildings.BuildingStateEnum.Free Or pBuildingState = mdlBuildings.BuildingStateEnum.None Then
            Select Case pBuildingType
                Case BuildingTypeEnum.Building
                    Return 0
                Case mdlBuildings.BuildingTypeEnum.Floor
                    Return 1
                Case mdlBuildings.BuildingTypeEnum.Flat
                    Return 2
                Case mdlBuildings.BuildingTypeEnum.Shop
                    Return 3
                Case mdlBuildings.BuildingTypeEnum.Office
                    Return 4
                Case mdlBuildings.BuildingTypeEnum.Land
                    Return 9
            End Select
        Else
            'Not Free
            Select Case pBuildingType
                Case BuildingTypeEnum.Building
                    Return 5
                Case mdlBuildings.BuildingTypeEnum.Floor
                    Return 1
                Case mdlBuildings.BuildingTypeEnum.Flat
                    Return 6
                Case mdlBuildings.BuildingTypeEnum.Shop
                    Return 7
                Case mdlBuildings.BuildingTypeEnum.Office
                    Return 8
                Case mdlBuildings.BuildingTypeEnum.Land
                    Return 10
            End Select
        End If
    End Function
#End Region


#End Region

#Region "ExpandNode"
    'Expand\Collapse when used from ContextMenu or if users click the Plus buttons
    Private Sub ExpandNode(ByVal pTreeNode As BuildingTreeNode, ByVal pExpand As Boolean)
        Try
            ' Redraw is switched off while whole subtrees change and restored in Finally, even
            ' after an error.
            SetRedraw(tvwMain, False)
            If pExpand Then
                ' ExpandAll opens every descendant, floors and units included.
                pTreeNode.ExpandAll()
                pTreeNode.Expand()
            Else
                Dim mFloorNode As BuildingTreeNode
                ' Collapsing each child before the node means a later expand shows the floors
                ' closed. Only this one level below the node is collapsed explicitly.
                For Each mFloorNode In pTreeNode.Nodes
                    mFloorNode.Collapse()
                Next
                pTreeNode.Collapse()
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            SetRedraw(tvwMain, True)
        End Try
    End Sub
#End Region

#Region "#Show Dialog"
    ''' <summary>
    ''' Shadows Form.ShowDialog with one that returns the ID of the node accepted in btnOK_Click. On
    ''' any other result, or after a reported error, no ID is returned.
    ''' </summary>
    Public Overloads Function ShowDialog() As Guid
        Try
            'Form used in Cards ( Not the Main Form )
            If MyBase.ShowDialog = DialogResult.OK Then
                ' The node kept on OK: Mono clears the tree's selection when the dialog closes.
                Return gSelectedNode.ID
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
#End Region

#Region "#Search In tree"
#Region "search Node"
    ''' <summary>
    ''' Depth-first search by ID from the given parent, or from the roots when pParentNode is
    ''' Nothing. pResult and pStop are ByRef so a match deep in the recursion is visible to every
    ''' level. After a match, parent loops keep walking their remaining siblings, but further
    ''' recursive calls return at once because pStop is True.
    ''' </summary>
    Private Sub SearchNode(ByVal pParentNode As BuildingTreeNode, ByVal pNodeID As Guid, ByRef pResult As BuildingTreeNode, ByRef pStop As Boolean)
        Try
            If Not pStop Then
                If IsNothing(pParentNode) Then
                    Dim mNode As BuildingTreeNode
                    For Each mNode In tvwMain.Nodes
                        If pNodeID = mNode.ID Then
                            pResult = mNode
                            pStop = True
                            Exit Sub
                        End If
                        If mNode.Nodes.Count > 0 Then
                            SearchNode(mNode, pNodeID, pResult, pStop)
                        End If
                    Next
                Else
                    Dim mNode As BuildingTreeNode
                    For Each mNode In pParentNode.Nodes
                        If pNodeID = mNode.ID Then
                            pResult = mNode
                            pStop = True
                            Exit Sub
                        End If
                        If mNode.Nodes.Count > 0 Then
                            SearchNode(mNode, pNodeID, pResult, pStop)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the 1-based index of the first node from pStartFrom onward whose caption contains
    ''' pNodeText, ignoring case through UCase on both sides. It returns 0 when pStartFrom is past
    ''' the end or nothing matches. With empty text it returns pStartFrom unchanged, so F3 on an
    ''' empty box selects the next node in order.
    ''' </summary>
    Private Function SearchNodeByText(ByVal pNodesCollection As Collection, ByVal pNodeText As String, Optional ByVal pStartFrom As Integer = 1) As Integer
        Try
            If pNodeText = "" Then Return pStartFrom
            Dim mCount As Integer = pNodesCollection.Count
            If pStartFrom > mCount Then Return 0
            Dim i As Integer
            Dim mNode As TreeNode
            For i = pStartFrom To mCount
                mNode = pNodesCollection.Item(i)
                ' The text goes into a Like pattern between asterisks, so characters such as ?, #
                ' and [ in the search text act as Like wildcards, not literal characters.
                If UCase(mNode.Text) Like "*" & UCase(pNodeText) & "*" Then
                    Return i
                End If
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Adds nodes in pre-order: each node comes before its children, so search order follows the
    ''' tree from top to bottom. Starting from Nothing walks every root.
    ''' </summary>
    Private Sub GetAllNodes(ByVal pParentNode As BuildingTreeNode, ByRef pNodesCollection As Collection)
        'Collect all the nodes For the first time
        If IsNothing(pParentNode) Then
            Dim mNode As BuildingTreeNode
            For Each mNode In tvwMain.Nodes
                pNodesCollection.Add(mNode)
                If mNode.Nodes.Count > 0 Then
                    GetAllNodes(mNode, pNodesCollection)
                End If
            Next
        Else
            Dim mNode As BuildingTreeNode
            For Each mNode In pParentNode.Nodes
                pNodesCollection.Add(mNode)
                If mNode.Nodes.Count > 0 Then
                    GetAllNodes(mNode, pNodesCollection)
                End If
            Next
        End If
    End Sub


    Private Sub ExpandAllNodes(ByVal pExpand As Boolean)
        Dim mNode As BuildingTreeNode
        For Each mNode In tvwMain.Nodes
            ' Only the roots are passed, because ExpandNode expands or collapses everything
            ' beneath each one.
            ExpandNode(mNode, pExpand)
        Next
    End Sub

#End Region
#End Region

#Region "Other Functions"
    ''' <summary>
    ''' Returns True only when every check passes; each failure shows a message, refocuses the tree
    ''' and returns False. The first check rejects no selection, a floor, or a building or land when
    ''' building selection is off. The second rejects units when unit selection is off. Then come
    ''' the contract checks. Example: with both selection flags False, a building fails the first
    ''' check and a flat fails the second, so nothing can be accepted.
    ''' </summary>
    Private Function ValidateSelection() As Boolean
        Try
            ValidateSelection = True
            If IsNothing(tvwMain.SelectedNode) OrElse CType(tvwMain.SelectedNode, BuildingTreeNode).Type = BuildingTypeEnum.Floor OrElse _
                ((Not gIsBuildingSelectionAllowed) AndAlso (CType(tvwMain.SelectedNode, BuildingTreeNode).Type = mdlBuildings.BuildingTypeEnum.Building Or CType(tvwMain.SelectedNode, BuildingTreeNode).Type = mdlBuildings.BuildingTypeEnum.Land)) Then
                MsgBoxEx("يجب أن تختار عقاراً", "Please select a Realty", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                tvwMain.Focus()
                Return False
            End If


            ' Passes whenever unit selection is allowed. When it is not, only a Building or a Land
            ' gets through.
            If IsNothing(tvwMain.SelectedNode) OrElse ((Not (gIsUnitsSelectionAllowed OrElse CType(tvwMain.SelectedNode, BuildingTreeNode).Type = mdlBuildings.BuildingTypeEnum.Building)) And Not (CType(tvwMain.SelectedNode, BuildingTreeNode).Type = mdlBuildings.BuildingTypeEnum.Land)) Then
                MsgBoxEx("يجب أن تختار بناء", "Please select a building", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                tvwMain.Focus()
                Return False
            End If

            Dim mBuildingID As Guid = CType(tvwMain.SelectedNode, BuildingTreeNode).ID

            ' Counts the open contracts, those with IsClosed = 0, for the chosen realty. This is
            ' used by the not-hired check.
            Dim mBuildingContracts As DataTable = DlookupTable("SELECT ID FROM RDAT0CNT WHERE IsClosed = 0 AND RCON0BLD_ID = " & PrepareValue(mBuildingID))

            If gOnlyNotHired AndAlso Not (mBuildingContracts Is Nothing) AndAlso mBuildingContracts.Rows.Count <> 0 Then
                ' The number shown comes from the row DLookUpRow returns for this realty; that
                ' query has no IsClosed filter.
                Dim mContractNo As Integer = CInt(DLookUpRow("SELECT ContractNo FROM RDAT0CNT WHERE RCON0BLD_ID = " & PrepareValue(mBuildingID, SharedLibraryData.ConditionTargetEnum.ctMDB))("ContractNo"))
                MsgBoxEx(SwitchStrings("العقار", "The Realty:") & " ( " & tvwMain.SelectedNode.Text & " ) " & SwitchStrings("له عقد مفتوح يحمل الرقم", "has an open contract with number") & " " & mContractNo, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
                tvwMain.Focus()
                Return False
            End If

            If gContractMode Then
                ' In contract mode the realty needs a row with Type 0 that is still open, or any
                ' row with Type 1.
                mBuildingContracts = DlookupTable("SELECT ID FROM RDAT0CNT WHERE ((Type = 0 AND IsClosed = 0) OR Type = 1) AND RCON0BLD_ID = " & PrepareValue(mBuildingID))

                If mBuildingContracts Is Nothing OrElse mBuildingContracts.Rows.Count = 0 Then
                    MsgBoxEx(SwitchStrings("العقار", "The Realty:") & " ( " & tvwMain.SelectedNode.Text & " ) " & SwitchStrings("ليس له عقود مفتوحة", "has no open contracts"), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
                    tvwMain.Focus()
                    Return False
                End If
            End If


        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

#Region "###Contracts"

    ''' <summary>
    ''' Opens the realty's newest open contract if one exists, otherwise a new contract form for
    ''' this realty and type. After OK it re-reads BState from RCON0BLD, with 1 passed to nvInteger
    ''' as fallback, so the caller can update the node. A cancelled form returns None, which the
    ''' caller treats as no change.
    ''' </summary>
    Private Function ShowContract(ByVal pBuildingID As Guid, ByVal pContractType As mdlShared.ContractTypesEnum) As BuildingStateEnum
        Try
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' GetLastContractID returns an Object, which is passed through nz before it is stored
            ' as a Guid.
            Dim mContractID As Guid = nz(GetLastContractID(pBuildingID), Nothing)
            Dim mContractsForm As frmContracts
            If Not IsVoid(mContractID) Then
                mContractsForm = New frmContracts(mContractID)
            Else
                mContractsForm = New frmContracts(True, pBuildingID, pContractType)
            End If

            Dim mDialogResult As DialogResult = mContractsForm.ShowDialog

            If mDialogResult = DialogResult.OK Then
                Return nvInteger(DLookUp("SELECT BState FROM RCON0BLD WHERE ID = " & _
                                                 PrepareValue(pBuildingID, SharedLibraryData.ConditionTargetEnum.ctMDB)), 1)
            Else
                Return BuildingStateEnum.None
            End If
        
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Picks the open contract with the latest FromDate for the realty. The result is the raw
    ''' DLookUp value, returned as Object.
    ''' </summary>
    Private Function GetLastContractID(ByVal pRealtyID As Guid) As Object
        Return DLookUp("SELECT TOP 1 ID FROM RDAT0CNT WHERE IsClosed = 0 AND RCON0BLD_ID =  " & PrepareValue(pRealtyID, SharedLibraryData.ConditionTargetEnum.ctMDB) & " ORDER BY FromDate DESC")
    End Function
#End Region

    Private Sub mnuContract_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContract.Click
        Try
            Dim mNode As BuildingTreeNode = SelectedNode
            If IsNothing(mNode) Then Exit Sub
            Dim mNewState As BuildingStateEnum
            Dim mContractType As ContractTypesEnum
            ' Buildings and lands get sell contracts and units get lease contracts, matching the
            ' captions set in PrepareTreeContextMenu.
            Select Case mNode.Type
                Case mdlBuildings.BuildingTypeEnum.Building, mdlBuildings.BuildingTypeEnum.Land
                    mContractType = ContractTypesEnum.Sell
                Case Else
                    mContractType = ContractTypesEnum.Rent
            End Select
            mNewState = ShowContract(mNode.ID, mContractType)
            If mNewState <> BuildingStateEnum.None Then
                ' State and icon are updated in place, so the tree shows the contract result
                ' without reloading. SelectedImageIndex is kept equal to ImageIndex so the icon
                ' does not change on selection.
                mNode.State = mNewState
                mNode.ImageIndex = GetNodeImageIndex(mNode.Type, mNode.State)
                mNode.SelectedImageIndex = mNode.ImageIndex
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region "#WndProc"
    ''' <summary>
    ''' Intercepts WM_GETMINMAXINFO to enforce the form's MinimumSize as the smallest size the
    ''' window can be dragged to. The structure is read from LParam, changed, and written back
    ''' before the base handler runs.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_GETMINMAXINFO As Integer = &H24
        Select Case m.Msg
            Case WM_GETMINMAXINFO
                'Set Minimum limits of form size
                Dim mMinMaxInfo As SharedLibraryAPI.MINMAXINFO
                mMinMaxInfo = m.GetLParam(GetType(SharedLibraryAPI.MINMAXINFO))
                mMinMaxInfo.ptMinTrackSize.x = Me.MinimumSize.Width
                mMinMaxInfo.ptMinTrackSize.y = Me.MinimumSize.Height
                ' StructureToPtr writes the edited structure back into the buffer Windows
                ' supplied; without it the change to the local copy would have no effect.
                System.Runtime.InteropServices.Marshal.StructureToPtr(mMinMaxInfo, m.LParam, True)
        End Select

        MyBase.WndProc(m) 'Default handler
    End Sub
#End Region

#Region "OnException Occurs>>>Get the error Description"
    ''' <summary>
    ''' Reacts only to referential-integrity violations and picks the message from the related
    ''' table: contracts in RDAT0CNT, or alienations in RDAT0ALN.
    ''' </summary>
    Private Sub dbBuildings_DataExceptionOccured(ByVal DataException As System.Exception, ByVal DataOperation As SharedLibraryData.DataOperationsEnum, ByRef ShowDefaultMessage As Boolean)
        If SharedLibrary.DataExceptionServer.GetExceptionType(DataException) = SharedLibrary.DataExceptionServer.DataExceptionTypesEnum.ReferentialIntegrityViolation Then
            Dim mTableName As String = SharedLibrary.DataExceptionServer.GetRelatedTableName(DataException)
            Dim mErrorString As String
            Select Case mTableName
                Case "RDAT0CNT"
                    mErrorString = SwitchStrings("هذا العقار له عقود , ينبغي حذفها أولاً ( سواء أكانت مفتوحة أو مغلقة )", "This Realty has contracts, you must delete them first")
                Case "RDAT0ALN"
                    mErrorString = SwitchStrings("يجب حذف التنازلات المرتبطة بهذا العقار أولاً", "This Realty has alienations, you must delete them first")
            End Select
            MsgBoxEx(mErrorString, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
        End If
    End Sub
#End Region

#Region "SearchNodeByFullPath"
    ''' <summary>
    ''' Rebuilds a node reference from a FullPath string. The path is split by the tree's separator
    ''' and descended one level at a time by exact caption. When a segment is not found the result
    ''' becomes Nothing, and the next segment is looked up among the root nodes again.
    ''' </summary>
    Private Function GetNodeByPath(ByVal pFullPath As String) As BuildingTreeNode
        Try
            If pFullPath = Nothing Then Return Nothing
            Dim mSplittedPath() As String = pFullPath.Split(tvwMain.PathSeparator)
            If mSplittedPath Is Nothing Then Return Nothing
            Dim i As Integer
            Dim mParentNode As BuildingTreeNode
            For i = 0 To mSplittedPath.Length - 1
                mParentNode = SearchNodeByText(mSplittedPath(i), mParentNode)
            Next
            Return mParentNode
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Exact, case-sensitive caption match among the children of pParentNode, or among the roots
    ''' when it is Nothing. Returns the first match, or Nothing.
    ''' </summary>
    Private Function SearchNodeByText(ByVal pText As String, Optional ByVal pParentNode As BuildingTreeNode = Nothing) As BuildingTreeNode
        Try
            Dim mNodeCollection As TreeNodeCollection
            If pParentNode Is Nothing Then
                mNodeCollection = tvwMain.Nodes
            Else
                mNodeCollection = pParentNode.Nodes
            End If
            Dim i As Integer
            For i = 0 To mNodeCollection.Count - 1
                If mNodeCollection(i).Text = pText Then
                    Return mNodeCollection(i)
                End If
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Enables the toolbar's Card and Delete buttons from the selected node's form rights. Card
    ''' stays disabled for floors, which have no card. With Nothing the buttons keep their current
    ''' state.
    ''' </summary>
    Private Sub ChangeEditToolBarBySelection(ByVal pNode As TreeNode)
        Dim mNode As BuildingTreeNode = pNode
        If mNode Is Nothing Then Exit Sub
        Dim mFormEnum As mdlShared.FormEnum = GetBuildingTypeForm(mNode.Type)
        tbbCard.Enabled = IsActionAllowed(mFormEnum, mdlShared.ActionEnum.Show) AndAlso mNode.Type <> BuildingTypeEnum.Floor
        tbbDelete.Enabled = IsActionAllowed(mFormEnum, mdlShared.ActionEnum.Delete)
    End Sub
#End Region

    Private Sub tvwMain_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwMain.AfterSelect
        ChangeEditToolBarBySelection(e.Node)
    End Sub

    Private Sub mnuAddLevelAbove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddLevelAbove.Click
        ManageInsertingNewLevel(True)
    End Sub

    ''' <summary>
    ''' Adds a floor next to the selected one, both in the database and in the tree. Non-floor
    ''' selections and an empty name end it at once.
    ''' </summary>
    Private Sub ManageInsertingNewLevel(ByVal pInsertAbove As Boolean)
        Try
            If tvwMain.SelectedNode Is Nothing Then Exit Sub
            Dim mSelectedFloor As BuildingTreeNode = tvwMain.SelectedNode
            If mSelectedFloor.Type <> mdlBuildings.BuildingTypeEnum.Floor Then Exit Sub

            Dim mFloorName As String = ShowRenameDialog(True)
            If mFloorName = Nothing Then Exit Sub

            ' Name uniqueness is checked over every RCON0LVL row, across all buildings, comparing
            ' upper-cased names.
            If nvInteger(DLookUp("SELECT COUNT(*) FROM RCON0LVL WHERE UCase(NameA) = " & PrepareValue(mFloorName.ToUpper, SharedLibraryShared.DataTypeEnum.dtString)), 0) <> 0 Then
                MsgBoxEx("اسم الدور " & mFloorName & " موجود حالياً, اختر اسماً آخر", "Floor name " & mFloorName & " already exists, specify another name", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' A missing Lvl counts as 0. InsertNewLevel moves up the floors at and above a
            ' positive level and moves down the others at and below it. Where that would move
            ' the neighbour on the new floor's side and not the selected floor (above a basement
            ' floor, or below a floor higher than 1), the new floor takes the selected floor's level.
            Dim mLevel As Integer = nvInteger(DLookUp("SELECT Lvl FROM RCON0LVL WHERE ID = " & PrepareValue(mSelectedFloor.ID, SharedLibraryData.ConditionTargetEnum.ctMDB)), 0)
            ' Further examples: below a floor at Lvl 0 gives −1, so floors at −1 and lower move
            ' down and the new floor takes −1. Below a floor at Lvl 3 keeps 3, so that floor moves
            ' to 4 and the new floor takes 3 beneath it. Above a floor at −2 keeps −2, so that
            ' floor moves to −3 and the new floor sits above it.
            If pInsertAbove And mLevel >= 0 Then
                mLevel += 1
            ElseIf Not pInsertAbove And mLevel <= 1 Then
                mLevel -= 1
            End If

            ' A floor's parent node is its building, whose ID is needed to shift only that
            ' building's floors.
            Dim mParentBuildingNode As BuildingTreeNode = mSelectedFloor.Parent

            ' InsertNewLevel returns the new row's ID only when the insert reported rows;
            ' otherwise the tree is left unchanged.
            Dim mNewRowID As Guid = InsertNewLevel(mFloorName, mParentBuildingNode.ID, mLevel)

            If Not IsVoid(mNewRowID) Then
                ' The new floor node, like those from BuildTree, carries its own ID as its Floor
                ' value, so units can be added to it at once.
                Dim mNewTreeNode As BuildingTreeNode = New BuildingTreeNode(mNewRowID, mFloorName, mdlBuildings.BuildingTypeEnum.Floor, mNewRowID, mdlBuildings.BuildingStateEnum.None)
                ' Floors are listed from high to low, so a floor above takes the selected floor's
                ' index and a floor below takes the index after it.
                mParentBuildingNode.Nodes.Insert(mSelectedFloor.Index + IIf(pInsertAbove, 0, 1), mNewTreeNode)
                tvwMain.SelectedNode = mNewTreeNode
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Function InsertNewLevel(ByVal pLevelName As String, ByVal pBuildingID As Guid, ByVal pLevel As Integer) As Guid
        Try
            ' The building's existing floors are pushed away from zero to open a gap at pLevel;
            ' other buildings' floors stay where they are. For a positive level, every Lvl at or
            ' above it moves up by one. Otherwise, zero included, every Lvl at or below it moves
            ' down by one. Example: adding above a floor with Lvl 2 gives pLevel 3, floors 3 and 4
            ' become 4 and 5, and the new floor takes 3.
            Dim mSql As String = "UPDATE RCON0LVL SET Lvl = Lvl @Operator1@ 1 WHERE Lvl @Operator2@ " & pLevel & " AND RCON0BLD_ID = " & PrepareValue(pBuildingID, SharedLibraryData.ConditionTargetEnum.ctMDB)
            ' Shift direction and comparison depend on the sign of pLevel. Zero takes the downward
            ' branch.
            Dim mSign1 As String
            Dim mSign2 As String
            If pLevel > 0 Then
                mSign1 = "+"
                mSign2 = ">="
            Else
                mSign1 = "-"
                mSign2 = "<="
            End If

            ' The placeholders are replaced after the text is built; each occurs once in the
            ' template.
            mSql = mSql.Replace("@Operator1@", mSign1)
            mSql = mSql.Replace("@Operator2@", mSign2)

            RunSql(SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection, mSql)

            Dim mNewRowID As Guid
            mNewRowID = Guid.NewGuid
            mSql = "INSERT INTO RCON0LVL (ID, RCON0BLD_ID, NameA, Lvl) VALUES (" & PrepareValue(mNewRowID, SharedLibraryData.ConditionTargetEnum.ctMDB) & " , " & _
                        PrepareValue(pBuildingID, SharedLibraryData.ConditionTargetEnum.ctMDB) & " , " & _
                        PrepareValue(pLevelName, SharedLibraryShared.DataTypeEnum.dtString) & " , " & _
                        PrepareValue(pLevel, SharedLibraryShared.DataTypeEnum.dtNumeric) & ")"
            ' The new ID is returned only when the insert affected at least one row.
            If RunSql(SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection, mSql) > 0 Then
                Return mNewRowID
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Renames the selected building, unit or floor through the rename dialog. The caption changes
    ''' only when RenameItem reports success; otherwise the duplicate-name message is shown. An
    ''' empty answer from the dialog does nothing.
    ''' </summary>
    Private Sub ManageRenamingItem()
        If tvwMain.SelectedNode Is Nothing Then Exit Sub
        Dim mOldName As String = tvwMain.SelectedNode.Text
        Dim mNewName As String = ShowRenameDialog(False)
        If mNewName <> Nothing Then
            If RenameItem(mNewName) Then
                tvwMain.SelectedNode.Text = mNewName
            Else
                MsgBoxEx("لا يمكن إعادة تسمية " & mOldName & " إلى " & mNewName & " لأن هذا هذا الاسم موجود حالياً, اختر اسماً آخر ", "You cannot rename " & mOldName & " to " & mNewName & " because ther is already a floor with the same name, specify another name", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one UPDATE and picks the table from the node type, RCON0LVL for floors and RCON0BLD
    ''' otherwise. Returns True when RunSql reports at least one changed row, and False otherwise or
    ''' after a reported error.
    ''' </summary>
    Private Function RenameItem(ByVal pNewName As String) As Boolean
        Try
            Dim mSql As String = "UPDATE @TableName@ SET NameA = " & PrepareValue(pNewName, SharedLibraryShared.DataTypeEnum.dtString) & " WHERE ID = " & PrepareValue(CType(tvwMain.SelectedNode, BuildingTreeNode).ID, SharedLibraryData.ConditionTargetEnum.ctMDB)
            Dim mTableName As String
            If CType(tvwMain.SelectedNode, BuildingTreeNode).Type = mdlBuildings.BuildingTypeEnum.Floor Then
                mTableName = "RCON0LVL"
            Else
                mTableName = "RCON0BLD"
            End If
            mSql = mSql.Replace("@TableName@", mTableName)
            If RunSql(SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection, mSql) > 0 Then Return True
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' For a new item the dialog starts with no text; for a rename it starts with the current
    ''' caption. Returns the string produced by frmRenameTreeItem's ShowDialog.
    ''' </summary>
    Private Function ShowRenameDialog(ByVal pNewItem As Boolean) As String
        Dim mRenameDialog As New frmRenameTreeItem(IIf(Not pNewItem, tvwMain.SelectedNode.Text, Nothing))
        Return mRenameDialog.ShowDialog
    End Function

    Private Sub mnuRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRename.Click
        ManageRenamingItem()
    End Sub

    Private Sub mnuAddLevelBelow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddLevelBelow.Click
        ManageInsertingNewLevel(False)
    End Sub

    Protected Overrides Sub OnRightToLeftChanged(ByVal e As System.EventArgs)
        ' Menu captions are reapplied before the base handler runs, so the context menu follows
        ' the new language direction.
        ApplyMenuCaptions(cmTree)
        MyBase.OnRightToLeftChanged(e)
    End Sub

#Region "###detecting Double click to not card"
    Private Sub tvwMain_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvwMain.BeforeExpand
        ' Set before the expansion starts, so the DoubleClick that caused it sees gExpanding True
        ' and opens no card. Collapse does not touch this flag.
        gExpanding = True
    End Sub

    Private Sub tvwMain_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwMain.AfterExpand
        gExpanding = False
    End Sub
#End Region

    Private Sub mnuAddLand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddLand.Click
        ManageAddBuilding(SelectedNode, mdlBuildings.BuildingTypeEnum.Land)
    End Sub

    Protected Overrides ReadOnly Property IsFixedLayout() As Boolean
        Get
            Return True
        End Get
    End Property

End Class
