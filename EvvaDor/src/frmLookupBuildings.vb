' Provides a filter-and-browse dialog for one kind of property record (building, land, flat, shop
' or office). The kind is fixed by the constructor argument and kept in gBuildingType. The
' constructor picks the base query, rearranges the panels, fills the building combo and binds each
' filter control to a query column. Grid captions, the unit combo's contents and the report type
' all branch on that same type afterwards. Show and Preview both rebuild gSelectStatment from the
' base query plus the current criteria before loading the grid or opening the report, and the
' ShowDialog overload returns the criteria, row count and selected record ID.
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared

Partial Class frmLookupBuildings

#Region " Data Members "

    ''' <summary>
    ''' Base query with the current filter criteria appended; it starts equal to the base query and
    ''' is rebuilt by PrepareQueryStatment before every grid load or report.
    ''' </summary>
    Private gSelectStatment As String
    ''' <summary>
    ''' Unfiltered query for the chosen type, set once in the constructor, e.g. SELECT * FROM
    ''' Q_Flats for flats.
    ''' </summary>
    Private gBaseSelectStatment As String
    ''' <summary>
    ''' Set first in the constructor; layout, grid captions, unit-combo filling, criteria columns
    ''' and report type all branch on it.
    ''' </summary>
    Private gBuildingType As BuildingTypeEnum

#End Region

#Region " Control Events Handlers "

    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        ' Preview sends the same freshly rebuilt statement to a report that Show would load into
        ' the grid.
        OpenReport()
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Execute()
    End Sub

    Private Sub frmLookupBuildings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Results are view-only: the bound view rejects deletes, edits and new rows.
        With dgResults.GridBinder.DataView
            .AllowDelete = False
            .AllowEdit = False
            .AllowNew = False
        End With
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub dgResults_BeforeSetTableStyle(ByVal sender As Object, ByVal TableStyle As System.Windows.Forms.DataGridTableStyle) Handles dgResults.BeforeSetTableStyle
        ' Captions depend on gBuildingType, which the constructor sets before it initializes the
        ' grid binder.
        InitializeDataGrid()
    End Sub

    Private Sub InitializeData()
        Try
            ' The statement is assigned before clearing and loading so the reload uses the latest
            ' criteria, and clearing first leaves no rows from the previous search in the table.
            dgResults.DBRSelectStatment = gSelectStatment
            dgResults.GridBinder.DataTable.Clear()
            dgResults.GridBinder.LoadData()
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub InitializeDataGrid()
        Dim ex As Exception

        Try
            With Me.dgResults
                ' These three columns are hidden for every type; the rest of the method gives
                ' columns an Arabic and an English caption per type.
                .SetColumnsHidden(New String() {"BState", "OwnContractNo", "OwnContractDate"})
                .SetColumnCaption("BValue", "القيمة", "Value")
                .SetColumnCaption("Area", "المساحة", "Area")
                ' Land rows get none of the registration, meter, exchange or parking captions, and
                ' for land ParkNo is also hidden further down.
                If gBuildingType <> BuildingTypeEnum.Land Then
                    .SetColumnCaption("RegCode", "رقم التسجيل", "Reg. Code")
                    .SetColumnCaption("WaterGaugeNo", "رقم عداد الماء", "Water Gauge No.")
                    .SetColumnCaption("ElectricityGaugeNo", "رقم عداد الكهرباء", "Electricity Gauge No.")
                    .SetColumnCaption("PhoneExchangeNo", "رقم مقسم الهاتف", "Phone Exchange No.")
                    .SetColumnCaption("ParkNo", "رقم الموقف", "Station No.")
                End If

                ' Site and State show only for buildings and land; unit types hide them and
                ' caption their own status column instead.
                Select Case gBuildingType
                    Case BuildingTypeEnum.Building, BuildingTypeEnum.Land
                        .SetColumnCaption("Site", "الموقع", "Site")
                        .SetColumnCaption("State", "الحالة", "State")
                    Case Else
                        .SetColumnsHidden(New String() {"Site", "State"})
                End Select

                Select Case gBuildingType
                    Case BuildingTypeEnum.Building
                        .SetColumnCaption("Code", "رقم البناء", "Building Code")
                        .SetColumnCaption("NameA", "اسم البناء", "Building Name")
                        .SetColumnCaption("Address", "العنوان", "Address")
                        .SetColumnCaption("OwnerName", "اسم المالك", "Landlord Name")
                        .SetColumnsHidden(New String() {"TheView", "Remarks"})

                    Case BuildingTypeEnum.Land
                        .SetColumnCaption("Code", "رقم الأرض", "Building Code")
                        .SetColumnCaption("NameA", "اسم الأرض", "Building Name")
                        .SetColumnCaption("Address", "العنوان", "Address")
                        .SetColumnCaption("OwnerName", "اسم المالك", "Landlord Name")
                        .SetColumnsHidden(New String() {"TheView", "Remarks", "ParkNo"})

                    Case BuildingTypeEnum.Flat
                        .SetColumnCaption("Code", "رقم الشقة", "Flat Code")
                        .SetColumnCaption("NameA", "اسم الشقة", "Flat Name")
                        ' Unit types caption BuildingAddress rather than Address, plus the parent
                        ' building's name and the floor.
                        .SetColumnCaption("BuildingAddress", "العنوان", "Address")
                        .SetColumnCaption("ParkNo", "رقم الموقف", "Station No.")
                        .SetColumnCaption("OwnerName", "اسم المالك", "Landlord")
                        .SetColumnCaption("FlatStatus", "الحالة", "State")
                        .SetColumnCaption("BuildingName", "اسم البناء", "Building Name")
                        .SetColumnCaption("Floor", "الدور", "Floor")
                        ' Room-count columns are hidden only for flats.
                        .SetColumnsHidden(New String() {"TheView", "Remarks", "BalkonsNo", "KitchensNo", "BathsNo", "SeatsNo", "LivingRoomsNo", "BedRoomsNo"})

                    Case BuildingTypeEnum.Shop
                        .SetColumnCaption("Code", "رقم المحل", "Shop Code")
                        .SetColumnCaption("NameA", "اسم المحل", "Shop Name")
                        .SetColumnCaption("BuildingAddress", "العنوان", "Address")
                        .SetColumnCaption("ParkNo", "رقم الموقف", "Station No.")
                        .SetColumnCaption("OwnerName", "اسم المالك", "Landlord")
                        .SetColumnCaption("ShopStatus", "الحالة", "State")
                        .SetColumnCaption("BuildingName", "اسم البناء", "Building Name")
                        .SetColumnCaption("Floor", "الدور", "Floor")
                        .SetColumnsHidden(New String() {"TheView", "Remarks"})

                    Case BuildingTypeEnum.Office
                        .SetColumnCaption("Code", "رقم المكتب", "Office Code")
                        .SetColumnCaption("NameA", "اسم االمكتب", "Office Name")
                        .SetColumnCaption("BuildingAddress", "العنوان", "Address")
                        .SetColumnCaption("ParkNo", "رقم الموقف", "Station No.")
                        .SetColumnCaption("OwnerName", "اسم المالك", "Landlord")
                        .SetColumnCaption("OfficeStatus", "الحالة", "State")
                        .SetColumnCaption("BuidlingName", "اسم البناء", "Building Name")
                        .SetColumnCaption("Floor", "الدور", "Floor")
                        .SetColumnsHidden(New String() {"TheView", "Remarks"})
                End Select
            End With
        Catch ex
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the WHERE-style criteria that qymBuildings builds from the filter controls; if that
    ''' call throws, the error is shown and the function returns Nothing, the default for an
    ''' unassigned String result.
    ''' </summary>
    Private Function GetCriteria() As String
        Dim ex As Exception

        Try
            GetCriteria = qymBuildings.GetCriteria(SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere)
        Catch ex
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Private Sub PrepareQueryStatment()
        ' Always starts again from the unfiltered base query, so criteria from an earlier call do
        ' not pile up on the new ones.
        gSelectStatment = SharedLibraryData.AddCondition(gBaseSelectStatment, GetCriteria())
    End Sub

    Private Function Execute() As Boolean
        Dim ex As Exception

        Try
            ' The statement is rebuilt before the wait cursor is set and the data loaded; the
            ' Finally restores the default cursor even when preparing or loading fails.
            PrepareQueryStatment()
            Cursor = Cursors.WaitCursor
            InitializeData()
        Catch ex
            SharedLibraryShared.ErrorMessage(ex, True)
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    Private Sub OpenReport()
        Dim rptViewer As frmReportViewer
        Dim RptType As frmReportViewer.ReportTypeEnum
        Dim ex As Exception

        Try
            rptViewer = New frmReportViewer
            ' The viewer opens as a child window of MainForm.
            rptViewer.MdiParent = MainForm

            ' Maps each property type to its matching report type, e.g. Flat to Flats.
            Select Case gBuildingType
                Case BuildingTypeEnum.Building
                    RptType = frmReportViewer.ReportTypeEnum.Buildings
                Case BuildingTypeEnum.Flat : RptType = frmReportViewer.ReportTypeEnum.Flats
                Case BuildingTypeEnum.Shop : RptType = frmReportViewer.ReportTypeEnum.Shops
                Case BuildingTypeEnum.Office : RptType = frmReportViewer.ReportTypeEnum.Offices
                Case BuildingTypeEnum.Land : RptType = frmReportViewer.ReportTypeEnum.Lands
            End Select

            ' Rebuilding here makes the report follow the current filter even when Show has not
            ' been pressed since the filter changed.
            PrepareQueryStatment()
            rptViewer.Show(RptType, gSelectStatment, Nothing)
        Catch ex
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub cboBuildingName_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBuildingName.SelectionChangeCommitted
        ' For buildings the constructor hides the unit panel, so there is no unit list to fill.
        If gBuildingType = BuildingTypeEnum.Building Then Exit Sub

        ' Clearing the building selection empties and disables the unit combo and its label, so no
        ' stale unit stays selected.
        If IsNothing(cboBuildingName.Value) Then
            cboUnitName.RowSource = ""
            cboUnitName.Value = Nothing
            cboUnitName.Enabled = False
            lblUnitName.Enabled = False
        Else
            ' Lists units of the current type under the chosen building, ordered by name:
            ' CInt(gBuildingType) gives the numeric BType, and PrepareValue formats the building
            ' value for the ctMDB target.
            cboUnitName.RowSource = "SELECT ID, Code, NameA FROM RCON0BLD WHERE BType = " & CInt(gBuildingType) & " AND RCON0BLD_ID = " & SharedLibraryData.PrepareValue(cboBuildingName.Value, SharedLibraryData.ConditionTargetEnum.ctMDB) & " ORDER BY NameA"
            cboUnitName.Enabled = True
            lblUnitName.Enabled = True
        End If
    End Sub

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Public Sub New(ByVal pBuildingType As BuildingTypeEnum)
        ' MyClass.New runs the parameterless constructor first, so InitializeComponent has created
        ' every control before the code below rearranges them.
        MyClass.New()

        Dim SelTable As String
        Dim ex As Exception

        Try
            gBuildingType = pBuildingType

            ' Buildings and land hide the unit panel, move pnlBuilding up into its place and hide
            ' the state group; flats, shops and offices hide pnlBuilding and relabel the unit
            ' caption instead.
            Select Case gBuildingType
                Case BuildingTypeEnum.Building
                    gBaseSelectStatment = "SELECT * FROM Q_Buildings"
                    pnlUnit.Hide()
                    pnlBuilding.Top = pnlUnit.Top
                    grbBuildingState.Hide()
                    Me.Caption = New DualStrings("اختيار أبنية", "Building")
                    ' For buildings and land the building combo filters on the record's own ID
                    ' column.
                    cboBuildingName.CriteriaColumnName = "ID"

                Case BuildingTypeEnum.Land
                    gBaseSelectStatment = "SELECT * FROM Q_Lands"
                    pnlUnit.Hide()
                    pnlBuilding.Top = pnlUnit.Top
                    grbBuildingState.Hide()
                    Me.Caption = New DualStrings("اختيار أراضي", "Lands")
                    cboBuildingName.CriteriaColumnName = "ID"

                Case BuildingTypeEnum.Flat
                    gBaseSelectStatment = "SELECT * FROM Q_Flats"
                    lblUnitName.Caption = New DualStrings("الشقة", "Flat")
                    pnlBuilding.Hide()
                    Me.Caption = New DualStrings("اختيار شقق", "Flats")
                Case BuildingTypeEnum.Shop
                    gBaseSelectStatment = "SELECT * FROM Q_Shops"
                    lblUnitName.Caption = New DualStrings("المحل", "Shop")
                    pnlBuilding.Hide()
                    Me.Caption = New DualStrings("اختيار محلات", "Shops")
                Case BuildingTypeEnum.Office
                    gBaseSelectStatment = "SELECT * FROM Q_Offices"
                    lblUnitName.Caption = New DualStrings("المكتب", "Office")
                    pnlBuilding.Hide()
                    Me.Caption = New DualStrings("اختيار مكاتب", "Offices")
            End Select

            ' The building combo lists land records for land and building records for every other
            ' type.
            If gBuildingType = BuildingTypeEnum.Land Then
                SelTable = "Q_Lands"
            Else
                SelTable = "Q_Buildings"
            End If
            cboBuildingName.RowSource = "SELECT ID, Code, NameA FROM " & SelTable & " ORDER BY NameA"
            cboBuildingName.FillList()
            If gBuildingType = BuildingTypeEnum.Land Then
                Me.lblBuilding.Caption = New DualStrings("الأرض", "Land")
            End If

            ' Starting with the unfiltered statement gives the grid and the report a query before
            ' any criteria are applied.
            gSelectStatment = gBaseSelectStatment

            With dgResults.GridBinder
                .SelectStatment = gBaseSelectStatment
                .InitializeControl()
            End With

            ' Runs last, so for the types it handles it overrides the criteria column set on the
            ' building combo above.
            ChangeControlCriteriaColumns()
        Catch ex
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " Miscellaneous "

    Private Sub ChangeControlCriteriaColumns()
        Dim ex As Exception

        Try
            ' Land has no case here, so its building combo keeps the ID column the constructor
            ' gave it.
            Select Case gBuildingType
                Case BuildingTypeEnum.Building
                    SetControlCriteriaColumns("ID", "", "RCON0OWN_ID", "BState")
                Case BuildingTypeEnum.Flat, BuildingTypeEnum.Shop, BuildingTypeEnum.Office
                    ' Unit types filter by parent building through the building combo and by their
                    ' own ID through the unit combo, while buildings leave the unit column empty.
                    SetControlCriteriaColumns("ParentBuildingID", "ID", "RCON0OWN_ID", "BState")
            End Select
        Catch ex
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Binds each filter control to the query column it constrains; the arguments go in building,
    ''' unit, owner, state order.
    ''' </summary>
    Private Sub SetControlCriteriaColumns(ByVal pBuilding As String, ByVal pUnit As String, ByVal pOwner As String, ByVal pState As String)
        Dim ex As Exception

        Try
            cboBuildingName.CriteriaColumnName = pBuilding
            cboUnitName.CriteriaColumnName = pUnit
            cboOwnerName.CriteriaColumnName = pOwner
            grbBuildingState.CriteriaColumnName = pState
        Catch ex
            ErrorMessage(ex, True)
        End Try
    End Sub

    Public Overloads Function ShowDialog() As LookupBuildingReturnStructure
        ' Grid sizing and the button panel are set before MyBase.ShowDialog, which blocks until
        ' the form closes.
        dgResults.Height = 295
        pnlButtons.Show()
        ' Only an OK result fills the return fields; any other result leaves every field at its
        ' default value, with DialogResult equal to None.
        If MyBase.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ShowDialog.DialogResult = System.Windows.Forms.DialogResult.OK
            ' RowsCount counts rows in the bound view, and Criteria is rebuilt from the controls
            ' as they stand at close, not taken from the last Show.
            ShowDialog.RowsCount = dgResults.GridBinder.DataView.Count
            ShowDialog.Criteria = GetCriteria()
            ' Only the first selected row is used; when GetSelectedRow returns -1, BuildingID
            ' keeps its default.
            Dim RowNo As Integer = dgResults.GetSelectedRow(0)
            If RowNo > -1 Then
                ShowDialog.BuildingID = CType(dgResults.GridBinder.DataView.Item(RowNo)("ID"), System.Guid)
            End If
        End If
    End Function

    ''' <summary>
    ''' Result of the ShowDialog overload: the filter criteria, the chosen record's ID read from its
    ''' ID column, the number of rows shown and the dialog result.
    ''' </summary>
    Public Structure LookupBuildingReturnStructure
        Public Criteria As String
        Public BuildingID As System.Guid
        Public RowsCount As Integer
        Public DialogResult As DialogResult
    End Structure

#End Region
End Class
