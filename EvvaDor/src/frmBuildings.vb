' Edits realty records (buildings, lands, flats, shops and offices) stored in RCON0BLD through the
' dbBuilding binder. It works either as a list filtered by type or as a single-record card opened
' from another form. The constructor picks the mode, ChangeFormLayout sets the panels and height
' for the type, BeforeInsertRow fills defaults and a new code, and saving runs ValidateEntries and
' then composes the display name. For buildings, the floor, basement and ground-floor controls are
' not bound to the row. ReadFloorsDataIntoControls fills them by counting RCON0LVL rows whose Lvl
' is above, below or equal to zero, and after a commit ManageAddingAndDeletingFloors inserts or
' deletes level rows to match those counts. Flats, shops and offices pick a parent building and a
' floor from that building's levels.
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibrarySharedComponents
Imports SharedLibrary.SharedLibraryShared

Public Class frmBuildings

#Region " Private Constants "

    Private Const cStatndardHeight As Integer = 270
    Private Const cDistanceBetweenPanels As Integer = 15
    ''' <summary>
    ''' Name stems passed in Arabic/English pairs to SwitchStrings by FormatLevelName when it names
    ''' a level row; the floor and basement stems get the level number appended.
    ''' </summary>
    Private Shared cArabicOvergroundFloorName As String = "الدور"
    Private Shared cEnglishOvergroundFloorName As String = "floor"
    Private Shared cArabicUndergroundFloorName As String = "السرداب"
    Private Shared cEnglishUndergroundFloorName As String = "basement"
    Private Shared cArabicGroundFloorName As String = "الدور الأرضي"
    Private Shared cEnglishGroundFloorName As String = "ground floor"

#End Region

#Region " Private Types Definitions "

    ''' <summary>
    ''' Form heights per building type. The Flat and Shop pairs differ by whether the
    ''' parent-building and floor panel (pnlUnits) is shown: Normal when it is, Card when it is
    ''' hidden.
    ''' </summary>
    Private Enum FormHeightsEnum
        BuildingHeight = 423
        FlatHeightNormal = 508
        FlatHeightCard = 465
        ShopHeightNormal = 410
        ShopHeightCard = 380
        LandHeight = 390
    End Enum

    ''' <summary>
    ''' Level categories used when counting, selecting and deleting RCON0LVL rows: Floor means Lvl
    ''' &gt; 0, GroundFloor means Lvl = 0 and UndergroundFloor means Lvl &lt; 0.
    ''' </summary>
    Private Enum FloorTypesEnum
        Floor = 1
        GroundFloor = 2
        UndergroundFloor = 3
    End Enum

    ''' <summary>
    ''' Returned by the shadowed ShowDialog. BuildingRow is set only when the result is OK.
    ''' </summary>
    Public Structure BuildingCardResult
        Public DialogResult As DialogResult
        Public BuildingRow As DataRow
    End Structure

#End Region

#Region " Private Mebers "

    ''' <summary>
    ''' In card modes this is the caller's row: its values seed a CardAddNew row and receive the
    ''' edited values on OK. In Normal mode dbBuilding_Current repoints it at each current record.
    ''' </summary>
    Private gBuildingRow As DataRow
    ''' <summary>
    ''' Set only when the card's row already names a parent building. While it is set,
    ''' DisplayFloorPanel returns False, so the parent and floor pickers are hidden and not
    ''' validated.
    ''' </summary>
    Private gParentBuildingRow As DataRow
    Private gBuildingView As DataView
    Private gBuildingType As BuildingTypeEnum
    Private gGridTableStyle As DataGridTableStyle
    ''' <summary>
    ''' Normal is the browsable list. The card modes (CardAddNew, CardExisting) work on a single row
    ''' behind the OK/Cancel buttons.
    ''' </summary>
    Private gOpenMode As OpenBuildingsFormModesEnum = OpenBuildingsFormModesEnum.Normal

    ''' <summary>
    ''' Raised while ReadFloorsDataIntoControls writes counts into the floor controls, so their
    ''' change handlers can tell loading by code apart from user edits.
    ''' </summary>
    Private gChngedByMe As Boolean
    ''' <summary>
    ''' The deleted building's ID, captured in BeforeDeleteRow so that AfterDeleteRow can remove its
    ''' level rows once the row itself is gone.
    ''' </summary>
    Private gDeletedBuildingID As Guid
    Private PreCopyButtonEnabled As Boolean
    Private PrePasteButtonEnabled As Boolean

#End Region

#Region " Constructors "

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Card constructor for a row supplied by the caller. The building type comes from the row's
    ''' BType column, read as 0 when it is null.
    ''' </summary>
    Public Sub New(ByVal pBuildingDataRow As DataRow, ByVal pOpenMode As OpenBuildingsFormModesEnum)
        Me.New()
        Try
            Me.gOpenMode = pOpenMode
            Me.gBuildingRow = pBuildingDataRow

            Me.gBuildingType = CType(nvInteger(pBuildingDataRow("BType"), 0), BuildingTypeEnum)
            ' A row that already carries RCON0BLD_ID belongs to a known building. Loading that
            ' parent makes DisplayFloorPanel False, which hides the floor pickers.
            If Not IsNull(Me.gBuildingRow("RCON0BLD_ID")) Then
                Me.gParentBuildingRow = DLookUpRow("SELECT * FROM RCON0BLD WHERE ID = " & PrepareValue(Me.gBuildingRow("RCON0BLD_ID"), ConditionTargetEnum.ctMDB))
            End If

            ' The card saves only through btnOK_Click, so the binder is told not to commit on its
            ' own and not to run its close actions.
            Me.dbBuilding.IsInstantCommit = False
            Me.dbBuilding.PerformCloseActions = False

            'In case of Building type the fields will be explicitly bound.
            If Me.gBuildingType = BuildingTypeEnum.Building Then
                ' Only Building is detached here. The type-based constructor also detaches Land.
                Me.UnBindFloorFields()
            End If

            ' Must run before the DataView and layout setup. It either filters the binder to the
            ' existing row or switches it to data entry for a new one.
            Me.InitializeDataBinder()

            Me.gBuildingView = New DataView(Me.dbBuilding.DataTable)

            'Hide Unwanted Controls
            dbBuilding.Hide()
            Me.pnlButtons.Show()
            Me.ChangeFormLayout()
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    Public Sub New(ByVal pBuildingType As BuildingTypeEnum)
        Me.New(pBuildingType, OpenBuildingsFormModesEnum.Normal)
    End Sub

    ''' <summary>
    ''' List or new-card constructor for one building type. The WhereClause limits the binder to
    ''' rows of that BType.
    ''' </summary>
    Public Sub New(ByVal pBuildingType As BuildingTypeEnum, ByVal pOpenMode As OpenBuildingsFormModesEnum)
        Me.New()
        Try
            Me.gBuildingType = pBuildingType
            Me.gOpenMode = pOpenMode

            ' Any card mode turns off the binder's close actions, because btnOK_Click handles
            ' saving and closing.
            If Me.gOpenMode <> OpenBuildingsFormModesEnum.Normal Then
                Me.dbBuilding.PerformCloseActions = False
            End If

            Me.dbBuilding.WhereClause = "BType = " & pBuildingType

            'In case of Building type the fields will be explicitly bound.
            If Me.gBuildingType = BuildingTypeEnum.Building Or Me.gBuildingType = BuildingTypeEnum.Land Then
                Me.UnBindFloorFields()
            End If

            Me.gBuildingView = New DataView(Me.dbBuilding.DataTable)

            ' CardAddNew opens straight into data entry behind OK/Cancel. Every other mode shows
            ' the binder for browsing.
            Select Case Me.gOpenMode
                Case OpenBuildingsFormModesEnum.CardAddNew
                    Me.dbBuilding.Hide()
                    Me.pnlButtons.Show()
                    Me.dbBuilding.DataEntry = True
                Case Else
                    'Hide Unwanted Controls
                    Me.pnlButtons.Hide()
                    Me.dbBuilding.Show()
            End Select
            Me.ChangeFormLayout()

            ' ChangeFormLayout has already set a caption. These assignments overwrite it for the
            ' four listed types, while Land keeps the caption ChangeFormLayout gave it.
            If Me.gOpenMode = OpenBuildingsFormModesEnum.CardAddNew Then
                Select Case gBuildingType
                    Case BuildingTypeEnum.Building
                        Me.Caption = New DualStrings("بناء جديد", "New Building")
                    Case BuildingTypeEnum.Flat
                        Me.Caption = New DualStrings("شقة جديدة", "New Flat")
                    Case BuildingTypeEnum.Shop
                        Me.Caption = New DualStrings("محل جديد", "New Shop")
                    Case BuildingTypeEnum.Office
                        Me.Caption = New DualStrings("مكتب جديد", "New Office")
                End Select
            Else
                Select Case gBuildingType
                    Case BuildingTypeEnum.Building
                        Me.Caption = New DualStrings("الأبنية", "Buildings")
                    Case BuildingTypeEnum.Flat
                        Me.Caption = New DualStrings("الشقق", "Flats")
                    Case BuildingTypeEnum.Shop
                        Me.Caption = New DualStrings("المحلات", "Shops")
                    Case BuildingTypeEnum.Office
                        Me.Caption = New DualStrings("المكاتب", "Offices")
                End Select
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region


#Region " Private Procedures & Functions "

    'Generate the new code for the building row.
    Private Sub GenerateNewCode(ByVal pNewRow As System.Data.DataRowView)
        ' Builds the filter that scopes the Max+1 code. In Normal mode codes are counted across
        ' all rows of the type. In card modes a row with a parent is numbered only among that
        ' building's units. For example, if the flats of building X have codes 1, 2 and 7, the new
        ' flat of X gets 8.
        Try
            Dim lFilter As String

            'Build the filter.
            lFilter = " BType = " & CType(Me.gBuildingType, Integer)
            If Me.gOpenMode <> OpenBuildingsFormModesEnum.Normal Then
                ' A new row without a parent keeps the type-wide filter.
                If Not IsDBNull(pNewRow("RCON0BLD_ID")) Then
                    GatherConditions(lFilter, " RCON0BLD_ID = " & PrepareValue(pNewRow("RCON0BLD_ID"), DataTypeEnum.dtGUID), LogicalOperators.opAND)
                End If
            End If

            'Get the Max+1 number for the new code.
            pNewRow("Code") = GetMaxPlusOne("RCON0BLD", "Code", lFilter, True)

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    'Unbind the floor's fields and clear the combo box.
    Private Sub UnBindFloorFields()
        ' Buildings and lands have no parent building or floor, so these combos are cut loose from
        ' the binder and no longer tied to the row's parent and floor columns.
        Me.cboParentBuilding.DataBinder = Nothing
        Me.cboFloor.DataBinder = Nothing
    End Sub

    'Fill the main data binder with the right data.
    Private Sub InitializeDataBinder()
        Try
            With Me.dbBuilding
                ' CardExisting loads just the caller's row by its ID. The other modes open the
                ' binder ready to add a new row.
                If Me.gOpenMode = OpenBuildingsFormModesEnum.CardExisting Then
                    .WhereClause = "ID = " & PrepareValue(Me.gBuildingRow("ID"), ConditionTargetEnum.ctMDB)
                Else
                    .DataEntry = True
                End If
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    'Show the form as a card and return the result with the edited row.
    Public Shadows Function ShowDialog() As BuildingCardResult
        ' Shadows Form.ShowDialog so that card callers get both the result and the edited row.
        Dim lResult As BuildingCardResult
        Try
            ' On OK, the saved values of the binder's single row are copied into the caller's
            ' DataRow by ItemArray. The caller's reference then holds the edits, and this relies
            ' on both tables having the same column order.
            If MyBase.ShowDialog() = DialogResult.OK Then
                gBuildingRow.ItemArray = Me.dbBuilding.DataTable.Rows(0).ItemArray
                lResult.BuildingRow = gBuildingRow
                lResult.DialogResult = DialogResult.OK
            Else
                lResult.DialogResult = DialogResult.Cancel
            End If
            ' If an exception is raised first, the function returns the default structure, whose
            ' DialogResult is None and whose BuildingRow is Nothing.
            ShowDialog = lResult
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    'Handle special layout changings.
    Private Sub ChangeFormLayout()
        ' The outer Try/Finally makes ResumeLayout run even when the inner handler has reported an
        ' error.
        Try
            Dim lHasFloorsPanel As Boolean

            Try
                ' Read once up front, because both the per-type heights and the pnlUnits
                ' visibility at the end depend on it.
                lHasFloorsPanel = Me.DisplayFloorPanel()

                Me.SuspendLayout()

                Select Case gBuildingType
                    Case BuildingTypeEnum.Building
                        'Display only needed panels.
                        Me.ShowPanels(True, True, False, True)
                        Me.Height = FormHeightsEnum.BuildingHeight

                        'Change the form Caption
                        If Me.gOpenMode = OpenBuildingsFormModesEnum.CardAddNew Then
                            Me.Caption = New DualStrings("بناء جديد", "New Building")
                        Else
                            Me.Caption = New DualStrings("الأبنية", "Buildings")
                        End If
                    Case BuildingTypeEnum.Land
                        'Display only needed panels.
                        Me.ShowPanels(True, False, False, True)
                        Me.Height = FormHeightsEnum.LandHeight

                        'Change the form Caption
                        If Me.gOpenMode = OpenBuildingsFormModesEnum.CardAddNew Then
                            Me.Caption = New DualStrings("أرض جديدة", "New Land")
                        Else
                            Me.Caption = New DualStrings("الأراضي", "Lands")
                        End If

                        ' Lands reuse the code field as a unit number, so its label is renamed.
                        Me.lblCode.Caption = New DualStrings("رقم الوحدة", "Unit No")

                    Case BuildingTypeEnum.Flat
                        'Display only needed panels.
                        Me.ShowPanels(False, False, True, True)
                        ' pnlBuilding2 is hidden for flats, so the flat panel moves into its slot.
                        ' pnlUnits is placed 10 pixels below the flat panel only when it will be
                        ' visible.
                        Me.pnlFlat.Top = Me.pnlBuilding2.Top
                        If lHasFloorsPanel Then
                            Me.pnlUnits.Top = Me.pnlFlat.Bottom + 10
                            Me.Height = FormHeightsEnum.FlatHeightNormal
                        Else
                            Me.Height = FormHeightsEnum.FlatHeightCard
                        End If

                        'Change the form Caption
                        If Me.gOpenMode = OpenBuildingsFormModesEnum.CardAddNew Then
                            Me.Caption = New DualStrings("شقة جديدة", "New Flat")
                        Else
                            Me.Caption = New DualStrings("الشقق", "Flats")
                        End If

                    Case BuildingTypeEnum.Shop, BuildingTypeEnum.Office
                        'Display only needed panels.
                        Me.ShowPanels(False, False, False, True)

                        'Change the form Caption
                        If Me.gBuildingType = BuildingTypeEnum.Shop Then
                            If Me.gOpenMode = OpenBuildingsFormModesEnum.CardAddNew Then
                                Me.Caption = New DualStrings("محل جديد", "New Shop")
                            Else
                                Me.Caption = New DualStrings("المحلات", "Shops")
                            End If
                        Else
                            If Me.gOpenMode = OpenBuildingsFormModesEnum.CardAddNew Then
                                Me.Caption = New DualStrings("مكتب جديد", "New Office")
                            Else
                                Me.Caption = New DualStrings("المكاتب", "Offices")
                            End If
                        End If
                        ' Shops and offices show neither building panel, so pnlUnits moves up into
                        ' the pnlBuilding2 slot and the form takes the taller Normal height.
                        If lHasFloorsPanel Then
                            Me.pnlUnits.Top = Me.pnlBuilding2.Top
                            Me.Height = FormHeightsEnum.ShopHeightNormal
                        Else
                            Me.Height = FormHeightsEnum.ShopHeightCard
                        End If

                        Me.lblRemarksSeparator.Hide()
                End Select

                ' pnlUnits is visible only for flats, shops and offices opened without a known
                ' parent.
                Me.pnlUnits.Visible = lHasFloorsPanel
            Catch ex As Exception
                ErrorMessage(ex, True)
            End Try
        Finally
            Me.ResumeLayout()
        End Try
    End Sub

    'Show &/ Hide the required panels according to the specifed parameters.
    Private Sub ShowPanels(ByVal pBuildingPanel1 As Boolean, _
                    ByVal pBuildingPanel2 As Boolean, _
                    ByVal pFlatPanel As Boolean, _
                    ByVal pGaugesPanel As Boolean)

        ' Each flag sets one panel's visibility directly. Hiding a panel does not move the others;
        ' ChangeFormLayout does any repositioning.
        Me.pnlBuilding1.Visible = pBuildingPanel1
        Me.pnlBuilding2.Visible = pBuildingPanel2
        Me.pnlFlat.Visible = pFlatPanel
        Me.pnlGauges.Visible = pGaugesPanel

    End Sub

    'Validate the entered data.
    Private Function ValidateEntries() As Boolean
        ' Checks run in a fixed order. The first failure shows a message, focuses the field at
        ' fault and returns False, so the user sees one problem at a time.
        Try
            'Initialize variables.
            ValidateEntries = True


            'Validating code field
            If Me.txtCode.Text = "" Then
                MsgBoxEx("يجب إعطاء رقم للعقار", "Please enter a code for the Realty", MsgBoxStyle.Exclamation)
                Me.txtCode.Focus()
                ValidateEntries = False
                Exit Function
            End If

            'Validating the landlord.
            If Me.cboRCON0OWN_ID.SelectedIndex = -1 Then
                MsgBoxEx("يجب تحديد مالك العقار", "Please specify owner", MsgBoxStyle.Exclamation)
                Me.cboRCON0OWN_ID.Focus()
                ValidateEntries = False
                Exit Function
            End If

            'Validating the floors no. (in case of building).
            If gBuildingType = BuildingTypeEnum.Building Then
                ' OrElse stops CInt from running on empty text. Text that is not a number throws,
                ' and the Catch then returns False.
                If Me.txtFloorNo.Text = "" OrElse CInt(Me.txtFloorNo.Text) < 1 Then
                    MsgBoxEx("يجب تحديد عدد أدوار المبنى", "Please enter floors count", MsgBoxStyle.Exclamation)
                    Me.txtFloorNo.Focus()
                    ValidateEntries = False
                    Exit Function
                End If
            End If
            If gBuildingType = BuildingTypeEnum.Building Then
                ' Upper bounds for a building: 200 floors and 50 basements. For example, entering
                ' 201 floors is refused before any level rows are touched.
                If CInt(nv(Me.txtFloorNo.Value, 0)) > 200 Then
                    MsgBoxEx("عدد كبير جداً من الأدوار!", "Too much floors!", MsgBoxStyle.Exclamation)
                    ValidateEntries = False
                    Exit Function
                End If
            End If
            If gBuildingType = BuildingTypeEnum.Building Then
                If CInt(nv(Me.txtUndergroundFloorNo.Text, 0)) > 50 Then
                    MsgBoxEx("عدد كبير جداً من السراديب!", "Too much undergroud floors!", MsgBoxStyle.Exclamation)
                    ValidateEntries = False
                    Exit Function
                End If
            End If

            'Validating the parent building and floor (in case of a flat).
            If Me.DisplayFloorPanel = True Then
                If Me.cboParentBuilding.SelectedIndex = -1 Then
                    MsgBoxEx("يجب تحديد البناء الذي يحوي هذا العقار", "Please specify the building that this Realty belongs to", MsgBoxStyle.Exclamation)
                    Me.cboParentBuilding.Focus()
                    ValidateEntries = False
                    Exit Function
                End If
                If Me.cboFloor.SelectedIndex = -1 Then
                    MsgBoxEx("يجب تحديد الدور الذي يحوي العقار", "Please specify the floor", MsgBoxStyle.Exclamation)
                    Me.cboFloor.Focus()
                    ValidateEntries = False
                    Exit Function
                End If
            End If

            ' Runs last. It blocks saving a building whose reduced floor or basement count would
            ' remove levels that still hold units.
            If Not ManageValidatingDeletingLevels() Then
                ValidateEntries = False
                Exit Function
            End If


        Catch ex As Exception
            ErrorMessage(ex, True)
            ValidateEntries = False
        End Try
    End Function 'ValidateEntries

    ''' <summary>
    ''' Lists the selected parent's levels with the highest Lvl first: upper floors, then the ground
    ''' floor, then basements (for example 3, 2, 1, 0, -1). With no parent the list is emptied.
    ''' </summary>
    Private Sub FillFloorsCombo()
        Try
            Dim lParentBuildingID As Guid

            If Me.cboParentBuilding.SelectedIndex <> -1 Then
                lParentBuildingID = CType(CType(Me.cboParentBuilding.Items(Math.Max(Me.cboParentBuilding.SelectedIndex, 0)), DataRowView)("ID"), Guid)
                Me.cboFloor.RowSource = "SELECT ID, NameA FROM RCON0LVL WHERE RCON0BLD_ID = " & PrepareValue(lParentBuildingID, ConditionTargetEnum.ctMDB) & " ORDER BY Lvl DESC"
                Me.cboFloor.FillList()
                Me.cboFloor.ValueMember = "ID"
                Me.cboFloor.DisplayMember = "NameA"
            Else
                Me.cboFloor.DataSource = Nothing
                Me.cboFloor.Items.Clear()
            End If
            ' The selection is always cleared afterwards, so a floor must be picked again after
            ' the parent changes.
            Me.cboFloor.SelectedIndex = -1
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub


    'Fill the defaults for new building row clearing unwanted fields
    ' Based on the building type. 
    Private Sub SetNewBuildingRowDefaults(ByVal pNewRow As DataRow, _
                                          ByVal pBuildingType As BuildingTypeEnum)
        ' Defaults for Normal-mode new rows: the type, a Free state, the type's own name as a
        ' placeholder NameA, and a view that depends on the type.
        With pNewRow
            .Item("BType") = pBuildingType
            .Item("BState") = BuildingStateEnum.Free
            ' Buildings and lands default to ThreeStreets. Flats default to TwoStreets with one of
            ' each room kind, and shops and offices default to OneStreet.
            If pBuildingType = BuildingTypeEnum.Building Or pBuildingType = BuildingTypeEnum.Land Then
                .Item("NameA") = BuildingTypeToString(pBuildingType)
                .Item("TheView") = BuildingViewEnum.ThreeStreets
            Else
                Select Case pBuildingType
                    Case BuildingTypeEnum.Flat
                        .Item("NameA") = BuildingTypeToString(BuildingTypeEnum.Flat)
                        .Item("LivingRoomsNo") = 1
                        .Item("SeatsNo") = 1
                        .Item("BedRoomsNo") = 1
                        .Item("KitchensNo") = 1
                        .Item("BathsNo") = 1
                        .Item("BalkonsNo") = 1
                        .Item("TheView") = BuildingViewEnum.TwoStreets
                    Case BuildingTypeEnum.Shop, BuildingTypeEnum.Office
                        If pBuildingType = BuildingTypeEnum.Shop Then
                            .Item("NameA") = BuildingTypeToString(BuildingTypeEnum.Shop)
                        Else
                            .Item("NameA") = BuildingTypeToString(BuildingTypeEnum.Office)
                        End If
                        .Item("TheView") = BuildingViewEnum.OneStreet
                End Select
            End If
        End With
    End Sub

    Private Function GetBuildingName(ByVal pBuildingRow As DataRow, _
                    Optional ByVal pNameSeparator As String = " ") As String
        Try
            Dim lBuildingName As String
            Dim lBuildingCode As String
            Dim lBuildingType As BuildingTypeEnum

            ' A null code is shown as "0" and a null type as 0.
            lBuildingType = CType(nvInteger(pBuildingRow("BType"), 0), BuildingTypeEnum)
            lBuildingName = Trim(nvString(pBuildingRow("NameA"), ""))
            lBuildingCode = nvString(pBuildingRow("Code"), "0")

            ' And binds tighter than Or in VB, so each pair of lines is a single test: this type,
            ' with a name that is empty or is just the type's own name. Such placeholder names are
            ' replaced by the type name plus the code, for example the flat type name followed by
            ' " 12".
            If lBuildingType = BuildingTypeEnum.Building And (lBuildingName = BuildingTypeToString(BuildingTypeEnum.Building) Or _
                lBuildingName = "") Or _
                lBuildingType = BuildingTypeEnum.Flat And (lBuildingName = BuildingTypeToString(BuildingTypeEnum.Flat) Or _
                lBuildingName = "") Or _
                lBuildingType = BuildingTypeEnum.Office And (lBuildingName = BuildingTypeToString(BuildingTypeEnum.Office) Or _
                lBuildingName = "") Or _
                lBuildingType = BuildingTypeEnum.Shop And (lBuildingName = BuildingTypeToString(BuildingTypeEnum.Shop) Or _
                lBuildingName = "") Or _
                lBuildingType = BuildingTypeEnum.Land And (lBuildingName = BuildingTypeToString(BuildingTypeEnum.Land) Or _
                lBuildingName = "") Then
                If lBuildingName = "" Then lBuildingName = BuildingTypeToString(lBuildingType)
                GetBuildingName = lBuildingName & " " & lBuildingCode
            Else
                ' A name the user typed is kept as stored. Once the composed name has been saved,
                ' it no longer equals the bare type string, so later saves leave it alone.
                GetBuildingName = nvString(pBuildingRow("NameA"))
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    'Check if the Floor panel and combo box need to be displayed.
    Private Function DisplayFloorPanel() As Boolean
        ' The parent and floor pickers apply only to flats, shops and offices, and only when no
        ' parent row came with the card.
        Return (Me.gParentBuildingRow Is Nothing) And Me.gBuildingType <> BuildingTypeEnum.Building And Me.gBuildingType <> BuildingTypeEnum.Land
    End Function

    'Search for a parent building and related floor (in case of a flat).
    Private Function LookupBuilding(ByRef pFilter As String, ByRef pBuildingID As System.Guid) As Boolean
        Try
            Dim lLookupBuildingsForm As frmLookupBuildings
            Dim lLookupBuildingResult As frmLookupBuildings.LookupBuildingReturnStructure

            Cursor.Current = Cursors.WaitCursor

            ' Opens the lookup dialog for the current building type. Only an OK with at least one
            ' matching row writes the criteria and key back through the ByRef arguments.
            lLookupBuildingsForm = New frmLookupBuildings(gBuildingType)
            lLookupBuildingResult = lLookupBuildingsForm.ShowDialog

            'Set the new filter value.
            If lLookupBuildingResult.DialogResult = DialogResult.OK And lLookupBuildingResult.RowsCount > 0 Then
                pFilter = lLookupBuildingResult.Criteria
                pBuildingID = lLookupBuildingResult.BuildingID
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region " Data Binder "

    Private Sub dbBuilding_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbBuilding.BeforeInsertRow
        'Set the new row defaults for all building types
        ' except buildings.
        Select Case gOpenMode

            ' Normal-mode rows get type-based defaults. CardAddNew rows instead copy every value
            ' of the caller's row, which carries the parent and lookup fields, and then clear
            ' RCON0BST_ID.
            Case OpenBuildingsFormModesEnum.Normal
                SetNewBuildingRowDefaults(Row.Row, gBuildingType)
            Case OpenBuildingsFormModesEnum.CardAddNew
                'Copy the parent building's lookupfields values.
                If Not gBuildingRow Is Nothing Then
                    Row.Row.ItemArray = gBuildingRow.ItemArray
                    Try
                    Catch ex As Exception
                        ErrorMessage(ex, True)
                    End Try
                Else
                    ' With no caller row, only the type is set.
                    Row("BType") = gBuildingType
                End If
                Row("RCON0BST_ID") = DBNull.Value
        End Select
        'Generate a new code.
        Me.GenerateNewCode(Row)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' A DialogResult of None keeps the modal card open, both when validation fails and
            ' when the commit fails.
            If Not Me.ValidateEntries() Then
                Me.DialogResult = DialogResult.None
            Else
                ' The display name is composed before the commit so that it is saved with the row.
                Me.dbBuilding.CurrentRowView("NameA") = Me.GetBuildingName(Me.dbBuilding.CurrentRowView.Row)

                If Me.dbBuilding.CommitChanges() Then
                    Me.Close()
                Else
                    Me.DialogResult = DialogResult.None
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' In Normal mode, gBuildingRow follows the current record. The floor list already follows
    ''' the row's parent (cboParentBuilding_SelectedIndexChanged runs while the binder reads the
    ''' row, before the floor), so it is not refilled here: a refill clears the row's floor and
    ''' every later save of the unit asked for its floor again.
    ''' </summary>
    Private Sub dbBuilding_Current(ByVal Row As System.Data.DataRowView) Handles dbBuilding.Current
        If Me.gOpenMode = OpenBuildingsFormModesEnum.Normal Then
            gBuildingRow = Row.Row
        Else
            ' Outside Normal mode, the binder's dirty flag is cleared so that loading the single
            ' card row does not count as an edit.
            Me.dbBuilding.SetDirty(False)
        End If

        ' Only buildings keep the floor counts, and those counts live in RCON0LVL rather than in
        ' the row, so they are reread for each record shown.
        If Me.gBuildingType = BuildingTypeEnum.Building Then
            ReadFloorsDataIntoControls()
        End If
    End Sub

    Private Sub dbBuilding_BeforeUpdateRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbBuilding.BeforeUpdateRow
        ' Only Normal mode validates here, and a failure cancels the update. Card modes validate
        ' in btnOK_Click instead.
        If Me.gOpenMode = OpenBuildingsFormModesEnum.Normal Then
            If Me.ValidateEntries Then
                Row("NameA") = Me.GetBuildingName(Row.Row)
            Else
                Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after a commit. It compares the stored level counts with the three controls and inserts
    ''' or deletes RCON0LVL rows until they match. The building's own ID from gidID is used as the
    ''' parent of its levels.
    ''' </summary>
    Private Sub ManageAddingAndDeletingFloors()
        If gBuildingType <> BuildingTypeEnum.Building Then Exit Sub
        Try
            Dim lFloorsCount As Integer
            Dim lUndergoundFloorsCount As Integer
            Dim lHasGroundFloor As Boolean
            Dim lNewUndergoundFloorsCount As Integer
            Dim lBldID As String = PrepareValue(Me.gidID.Value, ConditionTargetEnum.ctMDB)
            Dim lParentBuildingID As Guid

            If gBuildingType = BuildingTypeEnum.Building Then
                lParentBuildingID = CType(Me.gidID.Value, Guid)
            Else
                lParentBuildingID = CType(nz(DLookUp("SELECT RCON0BLD_ID FROM RCON0BLD WHERE ID = " & PrepareValue(Me.gidID.Value, ConditionTargetEnum.ctMDB))), Guid)
            End If
            lFloorsCount = GetFloorsCount(lParentBuildingID)
            lUndergoundFloorsCount = GetUndergroundFloorsCount(lParentBuildingID)
            lHasGroundFloor = GetHasGroundFloor(lParentBuildingID)

            'Get the selected level to see wether we should add
            ' or delete levels.
            Dim lNewFloorsCount As Integer
            Dim lIsNewHasGroundFloor As Boolean
            lNewFloorsCount = CInt(Me.txtFloorNo.Text)
            lNewUndergoundFloorsCount = nv(Me.txtUndergroundFloorNo.Text, 0)
            lIsNewHasGroundFloor = Me.chkHasGroundFloor.Checked

            'Validate the added &/ deleted levels.
            If lNewFloorsCount <> lFloorsCount Then
                If lNewFloorsCount > lFloorsCount Then
                    'Add the new levels.
                    GenerateLevels(lParentBuildingID, lFloorsCount + 1, lNewFloorsCount - lFloorsCount)

                Else
                    'Delete the levels.
                    DeleteLevels(lParentBuildingID, lFloorsCount - lNewFloorsCount, FloorTypesEnum.Floor)
                End If
            End If
            ' Basements count downward. With 2 stored (-1 and -2), entering 4 starts at -3 and
            ' adds -3 and -4. Entering 1 deletes the deepest one, -2.
            If lNewUndergoundFloorsCount <> lUndergoundFloorsCount Then
                If lNewUndergoundFloorsCount > lUndergoundFloorsCount Then
                    'Add the new levels.
                    GenerateLevels(lParentBuildingID, -lUndergoundFloorsCount - 1, lNewUndergoundFloorsCount - lUndergoundFloorsCount)
                Else
                    'Delete the levels.
                    DeleteLevels(lParentBuildingID, lUndergoundFloorsCount - lNewUndergoundFloorsCount, FloorTypesEnum.UndergroundFloor)
                End If
            End If

            ' The check box adds or removes the single Lvl 0 row.
            If (Not lHasGroundFloor) And lIsNewHasGroundFloor Then
                GenerateLevels(lParentBuildingID, 0, 1)
            ElseIf lHasGroundFloor And Not lIsNewHasGroundFloor Then
                DeleteLevels(lParentBuildingID, 0, FloorTypesEnum.GroundFloor)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Function GetFloorsCount(ByVal pParentBuildingID As Guid) As Integer
        Try
            Return nvInteger(DLookUp("SELECT COUNT (*) FROM RCON0LVL WHERE RCON0BLD_ID = " & PrepareValue(pParentBuildingID, ConditionTargetEnum.ctMDB) & " AND Lvl > 0"), 0)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function GetUndergroundFloorsCount(ByVal pParentBuildingID As Guid) As Integer
        Try
            Return nvInteger(DLookUp("SELECT COUNT (*) FROM RCON0LVL WHERE RCON0BLD_ID = " & PrepareValue(pParentBuildingID, ConditionTargetEnum.ctMDB) & " AND Lvl < 0"), 0)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function GetHasGroundFloor(ByVal pParentBuildingID As Guid) As Boolean
        Try
            ' The count is turned into a Boolean, so no Lvl 0 row reads as False.
            Return nvBoolean(DLookUp("SELECT COUNT (*) FROM RCON0LVL WHERE RCON0BLD_ID = " & PrepareValue(pParentBuildingID, ConditionTargetEnum.ctMDB) & " AND Lvl = 0"), False)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Sub GenerateLevels(ByVal pParentBuildingID As Guid, ByVal pStartFrom As Integer, ByVal pLevelsCount As Integer)
        Try
            Dim lEndTo As Integer
            Dim lStep As Integer
            Dim lCurrentLevel As Integer

            'Calculate the end point and step.
            If pStartFrom > 0 Then
                lEndTo = pStartFrom + pLevelsCount - 1
                lStep = 1
            ElseIf pStartFrom = 0 Then
                lEndTo = 0
                lStep = 1
            Else
                lEndTo = pStartFrom - pLevelsCount + 1
                lStep = -1
            End If

            For lCurrentLevel = pStartFrom To lEndTo Step lStep
                Me.AddLevel(pParentBuildingID, lCurrentLevel)
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs during validation, before anything is saved. It checks only the reductions that
    ''' ManageAddingAndDeletingFloors would later carry out, and returns True for every type except
    ''' Building.
    ''' </summary>
    Private Function ManageValidatingDeletingLevels() As Boolean
        ManageValidatingDeletingLevels = True
        If gBuildingType <> BuildingTypeEnum.Building Then Exit Function
        Try
            Dim lFloorsCount As Integer
            Dim lUndergoundFloorsCount As Integer
            Dim lHasGroundFloor As Boolean
            Dim lNewFloorsCount As Integer
            Dim lNewUndergoundFloorsCount As Integer
            Dim lNewHasGroundFloor As Boolean
            Dim lBldID As String = PrepareValue(Me.gidID.Value, ConditionTargetEnum.ctMDB)
            Dim lParentBuildingID As Guid

            'Get the upper parent building ID.
            If gBuildingType = BuildingTypeEnum.Building Then
                lParentBuildingID = CType(Me.gidID.Value, Guid)
            Else
                lParentBuildingID = CType(nz(DLookUp("SELECT RCON0BLD_ID FROM RCON0BLD WHERE ID = " & PrepareValue(Me.gidID.Value, ConditionTargetEnum.ctMDB))), Guid)
            End If
            lFloorsCount = GetFloorsCount(lParentBuildingID)
            lUndergoundFloorsCount = GetUndergroundFloorsCount(lParentBuildingID)
            lHasGroundFloor = GetHasGroundFloor(lParentBuildingID)

            'Get the selected level to see wether we should add
            ' or delete levels.
            lNewFloorsCount = CInt(Me.txtFloorNo.Text)
            lNewUndergoundFloorsCount = nv(Me.txtUndergroundFloorNo.Text, 0)
            lNewHasGroundFloor = Me.chkHasGroundFloor.Checked


            'Check if any deletions occured after the count change... if not commit the new levels.
            If lNewFloorsCount < lFloorsCount Then
                If Not ValidateDeletingLevels(lParentBuildingID, lFloorsCount - lNewFloorsCount, FloorTypesEnum.Floor) Then
                    ManageValidatingDeletingLevels = False
                    Exit Function
                End If
            End If
            If lNewUndergoundFloorsCount < lUndergoundFloorsCount Then
                If Not ValidateDeletingLevels(lParentBuildingID, lUndergoundFloorsCount - lNewUndergoundFloorsCount, FloorTypesEnum.UndergroundFloor) Then
                    ManageValidatingDeletingLevels = False
                    Exit Function
                End If
            End If
            If lHasGroundFloor And Not lNewHasGroundFloor Then
                If Not ValidateDeletingLevels(lParentBuildingID, 0, FloorTypesEnum.GroundFloor) Then
                    ManageValidatingDeletingLevels = False
                    Exit Function
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function GetLevelsQueryStatment(ByVal pParentBuildingID As Guid, _
                            ByVal pLevelsCount As Integer, _
                            ByVal pLevelType As FloorTypesEnum) As String
        ' Builds a subquery for the IDs of the levels to remove. Floors take the TOP N by
        ' descending Lvl, which gives the highest floors. Basements take the TOP N by ascending
        ' Lvl, which gives the deepest. Because N is at most the stored count of that kind, these
        ' picks never cross into the other kind.
        GetLevelsQueryStatment = "SELECT TOP @LevelsCount@ ID FROM RCON0LVL WHERE RCON0BLD_ID = @BuildingID@ ORDER BY Lvl @OrderDirection@"
        GetLevelsQueryStatment = GetLevelsQueryStatment.Replace("@LevelsCount@", pLevelsCount)
        GetLevelsQueryStatment = GetLevelsQueryStatment.Replace("@BuildingID@", PrepareValue(pParentBuildingID, ConditionTargetEnum.ctMDB))

        Select Case pLevelType
            Case FloorTypesEnum.Floor
                GetLevelsQueryStatment = GetLevelsQueryStatment.Replace("@OrderDirection@", "DESC")
            Case FloorTypesEnum.GroundFloor
                ' The ground floor ignores the count and always selects only the Lvl 0 row.
                GetLevelsQueryStatment = "SELECT ID FROM RCON0LVL WHERE RCON0BLD_ID = " & PrepareValue(pParentBuildingID, ConditionTargetEnum.ctMDB) & " AND Lvl = 0"
            Case FloorTypesEnum.UndergroundFloor
                GetLevelsQueryStatment = GetLevelsQueryStatment.Replace("@OrderDirection@", "ASC")
        End Select
    End Function

    Private Function ValidateDeletingLevels(ByVal pParentBuildingID As Guid, _
                    ByVal pDeletedLevelsCount As Integer, _
                    ByVal pLevelType As FloorTypesEnum) As Boolean
        Try
            Dim lBuildingsFound As Boolean
            Dim lSQLStatment As String
            ' Counts units (RCON0BLD rows) whose RCON0LVL_ID is one of the levels that would be
            ' removed. Any count other than zero blocks the change, and the message quotes the
            ' number the user entered.
            If pDeletedLevelsCount > 0 Or pLevelType = FloorTypesEnum.GroundFloor Then
                lSQLStatment = "SELECT COUNT(*) FROM RCON0BLD WHERE RCON0LVL_ID IN (" & GetLevelsQueryStatment(pParentBuildingID, pDeletedLevelsCount, pLevelType) & ")"
            Else
                lSQLStatment = "SELECT COUNT(*) FROM RCON0BLD WHERE RCON0LVL_ID IS NULL"
            End If

            lBuildingsFound = (nvInteger(DLookUp(lSQLStatment), 0) <> 0)
            If lBuildingsFound Then
                Select Case pLevelType
                    Case FloorTypesEnum.Floor
                        MsgBoxEx("لا يمكنك أن تقلل عدد الأدوار إلى " & nv(Me.txtFloorNo.Text, "0") & ", لأن هناك بعض العقارات في الطوابق الأعلى", "You cannot decrement floors to " & nv(Me.txtFloorNo.Text, "0") & ", there are realties in upper floors", MsgBoxStyle.Exclamation)
                    Case FloorTypesEnum.GroundFloor
                        MsgBoxEx("لا يمكنك إزالة الدور الأرضي لأن فيه عقارات", "You cannot remove ground floor because it has realties", MsgBoxStyle.Exclamation)
                    Case FloorTypesEnum.UndergroundFloor
                        MsgBoxEx("لا يمكنك أن تقلل عدد السراديب إلى " & nv(Me.txtUndergroundFloorNo.Text, "0") & ", هناك عقارات فيها", "You cannot decrement uderground floors to " & nv(Me.txtUndergroundFloorNo.Text, "0") & ", there are realities there", MsgBoxStyle.Exclamation)
                End Select
            End If
            Return Not lBuildingsFound
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Sub AddLevel(ByVal pParentBuildingID As Guid, ByVal pLevel As Integer)
        Dim lSqlText As String
        ' Inserts one level row for the parent building. Its NameA is formatted from the level
        ' number at insert time.
        lSqlText = "INSERT INTO RCON0LVL (RCON0BLD_ID, Lvl, NameA) VALUES (" _
                & PrepareValue(pParentBuildingID, DataTypeEnum.dtGUID) & " , " _
                & pLevel & " , " _
                & PrepareValue(FormatLevelName(pLevel), DataTypeEnum.dtString) & ")"
        RunSql(SharedLibraryResourcesManager.OleMainConnection, lSqlText)
    End Sub

    ''' <summary>
    ''' Builds a level's display name. For example, 3 gives the floor stem followed by " 3", 0 gives
    ''' the ground-floor name alone, and -2 gives the basement stem followed by " -2", keeping the
    ''' minus sign.
    ''' </summary>
    Public Shared Function FormatLevelName(ByVal pLevel As Integer) As String
        Select Case pLevel
            Case Is > 0
                Return SwitchStrings(cArabicOvergroundFloorName, cEnglishOvergroundFloorName) & " " & pLevel
            Case 0
                Return SwitchStrings(cArabicGroundFloorName, cEnglishGroundFloorName)
            Case Else
                Return SwitchStrings(cArabicUndergroundFloorName, cEnglishUndergroundFloorName) & " " & pLevel
        End Select
    End Function

    Private Sub DeleteLevels(ByVal pParentBuildingID As Guid, ByVal pDeletedLevelsCount As Integer, ByVal pLevelType As FloorTypesEnum)
        Dim lSqlText As String
        ' Deletes the same levels that ValidateDeletingLevels checked, using the same subquery.
        lSqlText = "DELETE FROM RCON0LVL WHERE ID IN (" & GetLevelsQueryStatment(pParentBuildingID, pDeletedLevelsCount, pLevelType) & ")"
        RunSql(SharedLibraryResourcesManager.OleMainConnection, lSqlText)
    End Sub

    Private Sub dbBuilding_DataExceptionOccured(ByVal DataException As System.Exception, ByVal DataOperation As SharedLibrary.SharedLibraryData.DataOperationsEnum, ByRef ShowDefaultMessage As Boolean) Handles dbBuilding.DataExceptionOccured
        Try
            Dim lExceptionType As SharedLibrary.DataExceptionServer.DataExceptionTypesEnum
            Dim lStructName As String
            Dim lMessage As String

            ' Keeps a modal card open after a failed save.
            Me.DialogResult = DialogResult.None

            lExceptionType = SharedLibrary.DataExceptionServer.GetExceptionType(DataException)
            lStructName = BuildingTypeToString(gBuildingType)

            ' Referential violations are explained by the related table: units in the building,
            ' contracts, or alienations. A unique violation means a duplicate code and name, and
            ' it moves focus to the code field.
            Select Case lExceptionType
                Case SharedLibrary.DataExceptionServer.DataExceptionTypesEnum.ReferentialIntegrityViolation
                    Dim lRelatedTableName As String

                    lRelatedTableName = SharedLibrary.DataExceptionServer.GetRelatedTableName(DataException)
                    Select Case lRelatedTableName
                        Case "RCON0BLD"
                            lMessage = SwitchStrings("هذا البناء يحتوي شقق أو محلات ومكاتب" & ", " & _
                                                    "حذف هذا البناء يتطلب حذف جميع توابعه", _
                                                    "This building contains realities" & ", " & _
                                                    "you must delete them first")
                        Case "RDAT0CNT"
                            lMessage = SwitchStrings("هذا العقار له عقود " & ", " & _
                                                                    "ينبغي حذفها أولاً" & " " & _
                                                                    "( سواء أكانت مفتوحة أو مغلقة )", _
                                                                    "This Realty has contracts" & ", " & _
                                                                    "you must delete them first" & " " & _
                                                                    "(even if they are closed)")
                        Case "RDAT0ALN"
                            lMessage = SwitchStrings("يجب حذف التنازلات المرتبطة بهذا العقار أولاً", _
                                                     "This Realty has alienations" & ", " & _
                                                     "you must delete them first")
                    End Select
                Case SharedLibrary.DataExceptionServer.DataExceptionTypesEnum.UniqueConstraintViolation
                    lMessage = SwitchStrings("هناك عقار بهذا الرقم والاسم", _
                                                                    "There is already a Realty eith the same code and name")
                    Me.txtCode.Focus()
            End Select

            ' A string compared with Nothing in VB also matches an empty string, so exception
            ' types without a message here show nothing from this handler.
            If lMessage <> Nothing Then
                MsgBoxEx(lMessage, MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub dbBuilding_SearchRequested(ByVal sender As System.Object, ByRef Filter As String, ByRef KeyValue As System.Guid) Handles dbBuilding.SearchRequested
        ' The binder's search uses the lookup dialog, and the filter and key come back through the
        ' ByRef arguments.
        Me.LookupBuilding(Filter, KeyValue)
    End Sub

    ''' <summary>
    ''' Fills the three unbound floor controls from RCON0LVL counts for the building. The
    ''' gChngedByMe guard keeps their change handlers from treating this as a user edit.
    ''' </summary>
    Private Sub ReadFloorsDataIntoControls()
        Dim lCriteria As String
        Dim lParentBuildingID As Guid


        'Get the upper parent building ID.
        If gBuildingType = BuildingTypeEnum.Building Then
            lParentBuildingID = CType(Me.gidID.Value, Guid)
        Else
            lParentBuildingID = CType(nz(DLookUp("SELECT ID FROM RCON0BLD WHERE RCON0BLD_ID = " & PrepareValue(Me.gidID.Value, ConditionTargetEnum.ctMDB))), Guid)
        End If

        lCriteria = "RCON0BLD_ID  = " & PrepareValue(lParentBuildingID, ConditionTargetEnum.ctMDB)
        Me.gChngedByMe = True
        Me.txtFloorNo.Text = nvString(DLookUp("COUNT(*)", "RCON0LVL", lCriteria & " AND Lvl > 0"), "")
        Me.txtUndergroundFloorNo.Text = nvString(DLookUp("COUNT(*)", "RCON0LVL", lCriteria & " AND Lvl < 0"), "")
        ' The Lvl 0 count becomes the check box state, so a count of zero leaves it unchecked.
        Me.chkHasGroundFloor.Checked = nvBoolean(DLookUp("COUNT(*)", "RCON0LVL", lCriteria & " AND Lvl = 0"), False)
        Me.gChngedByMe = False
    End Sub

    Private Sub txtFloorNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFloorNo.TextChanged
        ' The floor controls are unbound, so a user edit is routed to the bound ID control by
        ' assigning it its own value. This is skipped while ReadFloorsDataIntoControls is loading
        ' counts.
        If Not Me.gChngedByMe Then
            Me.gidID.Value = Me.gidID.Value
        End If
    End Sub

    Private Sub txtUndergroundFloorNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUndergroundFloorNo.TextChanged
        If Not Me.gChngedByMe Then
            Me.gidID.Value = Me.gidID.Value
        End If
    End Sub

    Private Sub chkHasGroundFloor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHasGroundFloor.CheckedChanged
        If Not Me.gChngedByMe Then
            Me.gidID.Value = Me.gidID.Value
        End If
    End Sub

    Private Sub dbBuilding_AfterDeleteRow(ByVal Row As System.Data.DataRow) Handles dbBuilding.AfterDeleteRow
        ' The building row has already been deleted by this point, so its levels are removed using
        ' the ID captured in BeforeDeleteRow.
        Me.ManageDeletingFloors()
    End Sub

    Private Sub ManageDeletingFloors()
        'Delete the related floors
        If gBuildingType = BuildingTypeEnum.Building Then
            ' Removes every level of the deleted building, whatever its Lvl.
            RunSql(SharedLibraryResourcesManager.OleMainConnection, "DELETE FROM RCON0LVL WHERE RCON0BLD_ID = " & PrepareValue(Me.gDeletedBuildingID, ConditionTargetEnum.ctMDB))
        End If
    End Sub

    Private Sub dbBuilding_BeforeDeleteRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbBuilding.BeforeDeleteRow
        If gBuildingType = BuildingTypeEnum.Building Then
            ' Captured before the delete, because AfterDeleteRow receives a row that is already
            ' deleted.
            Me.gDeletedBuildingID = nz(Row("ID"))
        End If
    End Sub

    Private Sub dbBuilding_AfterCommit(ByVal sender As Object) Handles dbBuilding.AfterCommit
        ' Levels are synchronised only after the building row has been committed, and
        ' ValidateEntries has already refused any reduction that would remove occupied levels.
        Me.ManageAddingAndDeletingFloors()
    End Sub

    Private Sub dbBuilding_AfterUndo(ByVal sender As Object, ByVal RowAfterUndo As System.Data.DataRowView) Handles dbBuilding.AfterUndo
        ' Undo restores the row's bound fields, so the unbound floor controls are reloaded from
        ' the stored levels, which discards any unsaved count edits.
        Me.ReadFloorsDataIntoControls()
    End Sub

#End Region

#Region " Other Event Handlers "

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cboParentBuilding_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboParentBuilding.SelectedIndexChanged
        Me.FillFloorsCombo()
    End Sub

#End Region

#Region " Form Load And Unload "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        ' New cards start with no parent building and no floor selected, so ValidateEntries makes
        ' the user choose both.
        If Me.gOpenMode = OpenBuildingsFormModesEnum.CardAddNew Then
            Me.cboParentBuilding.SelectedIndex = -1
            Me.cboFloor.SelectedIndex = -1
        End If

        ' The floor controls are not bound, so when the binder does not allow updates they are
        ' disabled here by hand.
        If Not Me.dbBuilding.IsUpdatingAllowed Then
            Me.txtFloorNo.Enabled = False
            Me.txtUndergroundFloorNo.Enabled = False
            Me.chkHasGroundFloor.Enabled = False
        End If


    End Sub

#End Region

#Region " MRForm Overrides "

    Protected Overrides ReadOnly Property MasterDataBinder() As SharedLibrary.DataBinder
        Get
            Return Me.dbBuilding
        End Get
    End Property

    Protected Overrides ReadOnly Property FormType() As mdlShared.FormEnum
        Get
            ' Maps each building type to its form identifier, so that one form class serves five
            ' form entries.
            Select Case gBuildingType
                Case BuildingTypeEnum.Building
                    Return mdlShared.FormEnum.Buildings
                Case BuildingTypeEnum.Flat
                    Return mdlShared.FormEnum.Flats
                Case BuildingTypeEnum.Land
                    Return mdlShared.FormEnum.Lands
                Case BuildingTypeEnum.Office
                    Return mdlShared.FormEnum.Offices
                Case BuildingTypeEnum.Shop
                    Return mdlShared.FormEnum.Shops
            End Select
        End Get
    End Property
#End Region

End Class
