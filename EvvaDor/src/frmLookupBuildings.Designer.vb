Partial Class frmLookupBuildings
    Inherits SharedLibrary.eForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCancel As EvvaDor.MRButton
    Friend WithEvents EControlLabel4 As SharedLibrary.eControlLabel
    Friend WithEvents btnOK As EvvaDor.MRButton
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents txtWaterGaugeNo As SharedLibrary.eTextBox
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents rdoAll As SharedLibrary.eRadioButton
    Friend WithEvents BuildingStatesComboBox1 As EvvaDor.BuildingStatesComboBox
    Friend WithEvents cboBuildingName As SharedLibrary.eComboBox
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents cboOwnerName As SharedLibrary.eComboBox
    Friend WithEvents grbBuildingState As SharedLibrary.eGroupBox
    Friend WithEvents rdoHired As SharedLibrary.eRadioButton
    Friend WithEvents BuildingSitesComboBox1 As EvvaDor.BuildingSitesComboBox
    Friend WithEvents rdoEmpty As SharedLibrary.eRadioButton
    Friend WithEvents lblUnitName As SharedLibrary.eControlLabel
    Friend WithEvents cboUnitName As SharedLibrary.eComboBox
    Friend WithEvents pnlUnit As System.Windows.Forms.Panel
    Friend WithEvents qymBuildings As SharedLibrary.QueryManager
    Friend WithEvents txtFromValue As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel1 As SharedLibrary.eControlLabel
    Friend WithEvents pnlBuilding As System.Windows.Forms.Panel
    Friend WithEvents lblBuilding As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel2 As SharedLibrary.eControlLabel
    Friend WithEvents txtRegCode As SharedLibrary.eTextBox
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents ETextBox3 As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel3 As SharedLibrary.eControlLabel
    Friend WithEvents ETextBox4 As SharedLibrary.eTextBox
    Friend WithEvents btnPreview As EvvaDor.MRButton
    Friend WithEvents dgResults As SharedLibrary.eDataGrid
    Friend WithEvents btnShow As EvvaDor.MRButton
    Friend WithEvents ETextBox1 As SharedLibrary.eTextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.qymBuildings = New SharedLibrary.QueryManager(Me.components)
        Me.cboOwnerName = New SharedLibrary.eComboBox()
        Me.Label10 = New SharedLibrary.eControlLabel()
        Me.dgResults = New SharedLibrary.eDataGrid()
        Me.btnPreview = New EvvaDor.MRButton()
        Me.btnShow = New EvvaDor.MRButton()
        Me.grbBuildingState = New SharedLibrary.eGroupBox()
        Me.rdoAll = New SharedLibrary.eRadioButton()
        Me.rdoHired = New SharedLibrary.eRadioButton()
        Me.rdoEmpty = New SharedLibrary.eRadioButton()
        Me.cboBuildingName = New SharedLibrary.eComboBox()
        Me.lblBuilding = New SharedLibrary.eControlLabel()
        Me.pnlUnit = New System.Windows.Forms.Panel()
        Me.lblUnitName = New SharedLibrary.eControlLabel()
        Me.cboUnitName = New SharedLibrary.eComboBox()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnCancel = New EvvaDor.MRButton()
        Me.btnOK = New EvvaDor.MRButton()
        Me.txtFromValue = New SharedLibrary.eTextBox()
        Me.ETextBox1 = New SharedLibrary.eTextBox()
        Me.Label1 = New SharedLibrary.eControlLabel()
        Me.Label2 = New SharedLibrary.eControlLabel()
        Me.pnlBuilding = New System.Windows.Forms.Panel()
        Me.BuildingStatesComboBox1 = New EvvaDor.BuildingStatesComboBox()
        Me.BuildingSitesComboBox1 = New EvvaDor.BuildingSitesComboBox()
        Me.Label3 = New SharedLibrary.eControlLabel()
        Me.Label4 = New SharedLibrary.eControlLabel()
        Me.txtRegCode = New SharedLibrary.eTextBox()
        Me.EControlLabel1 = New SharedLibrary.eControlLabel()
        Me.txtWaterGaugeNo = New SharedLibrary.eTextBox()
        Me.EControlLabel2 = New SharedLibrary.eControlLabel()
        Me.ETextBox3 = New SharedLibrary.eTextBox()
        Me.EControlLabel3 = New SharedLibrary.eControlLabel()
        Me.ETextBox4 = New SharedLibrary.eTextBox()
        Me.EControlLabel4 = New SharedLibrary.eControlLabel()
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbBuildingState.SuspendLayout()
        Me.pnlUnit.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.pnlBuilding.SuspendLayout()
        Me.SuspendLayout()
        '
        'qymBuildings
        '
        Me.qymBuildings.CriteriaTarget = SharedLibrary.SharedLibraryData.ConditionTargetEnum.ctMDB
        Me.qymBuildings.ParentForm = Me
        '
        'cboOwnerName
        '
        Me.cboOwnerName.AddEmptyRow = True
        Me.cboOwnerName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboOwnerName.ColumnWidths = "0;30;200"
        Me.cboOwnerName.CriteriaColumnName = ""
        Me.cboOwnerName.DisplayMember = "NameA"
        Me.cboOwnerName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboOwnerName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOwnerName.ItemsIndexOffset = 0
        Me.cboOwnerName.Location = New System.Drawing.Point(384, 10)
        Me.cboOwnerName.Name = "cboOwnerName"
        Me.cboOwnerName.QueryManager = Me.qymBuildings
        Me.cboOwnerName.RaiseNotInList = False
        Me.cboOwnerName.RowSource = "SELECT ID, Code, NameA FROM RCON0AGN WHERE IsOwner <> 0 AND IsSpendDestination =" & _
            " 0 Order By NameA"
        Me.cboOwnerName.Size = New System.Drawing.Size(184, 22)
        Me.cboOwnerName.TabIndex = 5
        Me.cboOwnerName.ValueMember = "ID"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اسم المالك", "Landlord")
        Me.Label10.Location = New System.Drawing.Point(576, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 4
        '
        'dgResults
        '
        Me.dgResults.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.dgResults.BackColor = System.Drawing.Color.LightSteelBlue
        Me.dgResults.CaptionVisible = False
        Me.dgResults.ChildCombos = New SharedLibrary.eComboBox() {Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.ChildCombosCount = 5
        Me.dgResults.ComboColumns = New String() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.CriteriaImageList = Nothing
        Me.dgResults.DataMember = ""
        Me.dgResults.DBRAutoFill = False
        Me.dgResults.DBRReadOnly = True
        Me.dgResults.DBRSelectStatment = "SELECT * FROM QR_Contracts"
        Me.dgResults.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResults.IsSerialized = False
        Me.dgResults.KeyColumns = New String() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.Location = New System.Drawing.Point(8, 133)
        Me.dgResults.Name = "dgResults"
        Me.dgResults.QueryManager = Nothing
        Me.dgResults.RowHaederNumbersFont = New System.Drawing.Font("Arial", 9.0!)
        Me.dgResults.RowHeaderNumbersColor = System.Drawing.Color.Black
        Me.dgResults.RowHeadersVisible = False
        Me.dgResults.Size = New System.Drawing.Size(632, 315)
        Me.dgResults.TabIndex = 84
        Me.dgResults.TabStop = False
        '
        'btnPreview
        '
        Me.btnPreview.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معاينة", "Preview")
        Me.btnPreview.Location = New System.Drawing.Point(480, 100)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.TabIndex = 88
        '
        'btnShow
        '
        Me.btnShow.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عرض", "View")
        Me.btnShow.Location = New System.Drawing.Point(560, 100)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.TabIndex = 89
        '
        'grbBuildingState
        '
        Me.grbBuildingState.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حالة العقار", "Realty state")
        Me.grbBuildingState.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoAll, Me.rdoHired, Me.rdoEmpty})
        Me.grbBuildingState.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.grbBuildingState.CriteriaColumnName = ""
        Me.grbBuildingState.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.grbBuildingState.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grbBuildingState.Location = New System.Drawing.Point(384, 34)
        Me.grbBuildingState.Name = "grbBuildingState"
        Me.grbBuildingState.NoCriteriaValue = CType(100, Short)
        Me.grbBuildingState.QueryManager = Me.qymBuildings
        Me.grbBuildingState.Size = New System.Drawing.Size(90, 90)
        Me.grbBuildingState.TabIndex = 90
        Me.grbBuildingState.TabStop = False
        '
        'rdoAll
        '
        Me.rdoAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdoAll.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الكل", "All")
        Me.rdoAll.Checked = True
        Me.rdoAll.CriteriaColumnName = Nothing
        Me.rdoAll.Location = New System.Drawing.Point(8, 68)
        Me.rdoAll.Name = "rdoAll"
        Me.rdoAll.OptionValue = CType(100, Short)
        Me.rdoAll.Size = New System.Drawing.Size(72, 16)
        Me.rdoAll.TabIndex = 2
        Me.rdoAll.TabStop = True
        '
        'rdoHired
        '
        Me.rdoHired.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdoHired.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مؤجر", "Leased")
        Me.rdoHired.CriteriaColumnName = Nothing
        Me.rdoHired.Location = New System.Drawing.Point(8, 44)
        Me.rdoHired.Name = "rdoHired"
        Me.rdoHired.OptionValue = CType(2, Short)
        Me.rdoHired.Size = New System.Drawing.Size(72, 16)
        Me.rdoHired.TabIndex = 1
        '
        'rdoEmpty
        '
        Me.rdoEmpty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdoEmpty.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("خالي", "Unoccupied")
        Me.rdoEmpty.CriteriaColumnName = Nothing
        Me.rdoEmpty.Location = New System.Drawing.Point(8, 20)
        Me.rdoEmpty.Name = "rdoEmpty"
        Me.rdoEmpty.OptionValue = CType(1, Short)
        Me.rdoEmpty.Size = New System.Drawing.Size(72, 17)
        Me.rdoEmpty.TabIndex = 0
        '
        'cboBuildingName
        '
        Me.cboBuildingName.AddEmptyRow = True
        Me.cboBuildingName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboBuildingName.ColumnWidths = "0;30;200"
        Me.cboBuildingName.CriteriaColumnName = ""
        Me.cboBuildingName.DisplayMember = "NameA"
        Me.cboBuildingName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboBuildingName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBuildingName.ItemsIndexOffset = 0
        Me.cboBuildingName.Location = New System.Drawing.Point(200, 8)
        Me.cboBuildingName.Name = "cboBuildingName"
        Me.cboBuildingName.QueryManager = Me.qymBuildings
        Me.cboBuildingName.RaiseNotInList = False
        Me.cboBuildingName.RowSource = ""
        Me.cboBuildingName.Size = New System.Drawing.Size(120, 22)
        Me.cboBuildingName.TabIndex = 91
        Me.cboBuildingName.ValueMember = "ID"
        '
        'lblBuilding
        '
        Me.lblBuilding.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBuilding.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البناء", "Building")
        Me.lblBuilding.Location = New System.Drawing.Point(320, 12)
        Me.lblBuilding.Name = "lblBuilding"
        Me.lblBuilding.Size = New System.Drawing.Size(56, 16)
        Me.lblBuilding.TabIndex = 94
        '
        'pnlUnit
        '
        Me.pnlUnit.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblUnitName, Me.cboUnitName})
        Me.pnlUnit.Location = New System.Drawing.Point(200, 40)
        Me.pnlUnit.Name = "pnlUnit"
        Me.pnlUnit.Size = New System.Drawing.Size(176, 24)
        Me.pnlUnit.TabIndex = 98
        '
        'lblUnitName
        '
        Me.lblUnitName.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المكتب", "Office")
        Me.lblUnitName.Enabled = False
        Me.lblUnitName.Location = New System.Drawing.Point(120, 4)
        Me.lblUnitName.Name = "lblUnitName"
        Me.lblUnitName.Size = New System.Drawing.Size(50, 16)
        Me.lblUnitName.TabIndex = 95
        '
        'cboUnitName
        '
        Me.cboUnitName.AddEmptyRow = True
        Me.cboUnitName.ColumnWidths = "0;30;200"
        Me.cboUnitName.CriteriaColumnName = ""
        Me.cboUnitName.DisplayMember = "NameA"
        Me.cboUnitName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboUnitName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnitName.Enabled = False
        Me.cboUnitName.ItemsIndexOffset = 0
        Me.cboUnitName.Name = "cboUnitName"
        Me.cboUnitName.QueryManager = Me.qymBuildings
        Me.cboUnitName.RaiseNotInList = False
        Me.cboUnitName.RowSource = "SELECT ID, Code, NameA FROM RCON0BLD"
        Me.cboUnitName.Size = New System.Drawing.Size(120, 22)
        Me.cboUnitName.TabIndex = 94
        Me.cboUnitName.ValueMember = "ID"
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnCancel, Me.btnOK})
        Me.pnlButtons.Location = New System.Drawing.Point(0, 426)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(180, 28)
        Me.pnlButtons.TabIndex = 99
        Me.pnlButtons.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(10, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 95
        '
        'btnOK
        '
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(96, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 95
        '
        'txtFromValue
        '
        Me.txtFromValue.CriteriaColumnName = "BValue"
        Me.txtFromValue.CriteriaExtra = "OR BValue IS NULL"
        Me.txtFromValue.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
        Me.txtFromValue.Location = New System.Drawing.Point(480, 40)
        Me.txtFromValue.Name = "txtFromValue"
        Me.txtFromValue.QueryManager = Me.qymBuildings
        Me.txtFromValue.Size = New System.Drawing.Size(88, 21)
        Me.txtFromValue.TabIndex = 100
        Me.txtFromValue.Text = ""
        '
        'ETextBox1
        '
        Me.ETextBox1.CriteriaColumnName = "BValue"
        Me.ETextBox1.CriteriaExtra = "OR BValue IS NULL"
        Me.ETextBox1.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
        Me.ETextBox1.Location = New System.Drawing.Point(480, 70)
        Me.ETextBox1.Name = "ETextBox1"
        Me.ETextBox1.QueryManager = Me.qymBuildings
        Me.ETextBox1.Size = New System.Drawing.Size(88, 21)
        Me.ETextBox1.TabIndex = 100
        Me.ETextBox1.Text = ""
        '
        'Label1
        '
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("من قيمة", "From value")
        Me.Label1.Location = New System.Drawing.Point(576, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 18)
        Me.Label1.TabIndex = 101
        '
        'Label2
        '
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلى قيمة", "To value")
        Me.Label2.Location = New System.Drawing.Point(576, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 18)
        Me.Label2.TabIndex = 101
        '
        'pnlBuilding
        '
        Me.pnlBuilding.Controls.AddRange(New System.Windows.Forms.Control() {Me.BuildingStatesComboBox1, Me.BuildingSitesComboBox1, Me.Label3, Me.Label4})
        Me.pnlBuilding.Location = New System.Drawing.Point(200, 64)
        Me.pnlBuilding.Name = "pnlBuilding"
        Me.pnlBuilding.Size = New System.Drawing.Size(176, 61)
        Me.pnlBuilding.TabIndex = 102
        '
        'BuildingStatesComboBox1
        '
        Me.BuildingStatesComboBox1.AddEmptyRow = True
        Me.BuildingStatesComboBox1.ColumnWidths = "0;200"
        Me.BuildingStatesComboBox1.CriteriaColumnName = "RCON0BST_ID"
        Me.BuildingStatesComboBox1.DisplayMember = "NameA"
        Me.BuildingStatesComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.BuildingStatesComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BuildingStatesComboBox1.Location = New System.Drawing.Point(0, 8)
        Me.BuildingStatesComboBox1.Name = "BuildingStatesComboBox1"
        Me.BuildingStatesComboBox1.QueryManager = Me.qymBuildings
        Me.BuildingStatesComboBox1.RowSource = "SELECT ID, NameA FROM RCON0BST"
        Me.BuildingStatesComboBox1.Size = New System.Drawing.Size(120, 22)
        Me.BuildingStatesComboBox1.TabIndex = 2
        Me.BuildingStatesComboBox1.ValueMember = "ID"
        '
        'BuildingSitesComboBox1
        '
        Me.BuildingSitesComboBox1.AddEmptyRow = True
        Me.BuildingSitesComboBox1.ColumnWidths = "0;200"
        Me.BuildingSitesComboBox1.CriteriaColumnName = "RCON0SIT_ID"
        Me.BuildingSitesComboBox1.DisplayMember = "NameA"
        Me.BuildingSitesComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.BuildingSitesComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BuildingSitesComboBox1.Location = New System.Drawing.Point(0, 40)
        Me.BuildingSitesComboBox1.Name = "BuildingSitesComboBox1"
        Me.BuildingSitesComboBox1.QueryManager = Me.qymBuildings
        Me.BuildingSitesComboBox1.RowSource = "SELECT ID, NameA FROM RCON0SIT"
        Me.BuildingSitesComboBox1.Size = New System.Drawing.Size(120, 22)
        Me.BuildingSitesComboBox1.TabIndex = 1
        Me.BuildingSitesComboBox1.ValueMember = "ID"
        '
        'Label3
        '
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحالة", "State")
        Me.Label3.Location = New System.Drawing.Point(120, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 16)
        Me.Label3.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الموقع", "Site")
        Me.Label4.Location = New System.Drawing.Point(120, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 18)
        Me.Label4.TabIndex = 0
        '
        'txtRegCode
        '
        Me.txtRegCode.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.txtRegCode.CriteriaColumnName = "RegCode"
        Me.txtRegCode.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.txtRegCode.Location = New System.Drawing.Point(8, 8)
        Me.txtRegCode.Name = "txtRegCode"
        Me.txtRegCode.QueryManager = Me.qymBuildings
        Me.txtRegCode.Size = New System.Drawing.Size(80, 21)
        Me.txtRegCode.TabIndex = 103
        Me.txtRegCode.Text = ""
        '
        'EControlLabel1
        '
        Me.EControlLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم التسجيل", "Reg. Code")
        Me.EControlLabel1.Location = New System.Drawing.Point(96, 8)
        Me.EControlLabel1.Name = "EControlLabel1"
        Me.EControlLabel1.Size = New System.Drawing.Size(88, 16)
        Me.EControlLabel1.TabIndex = 94
        '
        'txtWaterGaugeNo
        '
        Me.txtWaterGaugeNo.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.txtWaterGaugeNo.CriteriaColumnName = "WaterGaugeNo"
        Me.txtWaterGaugeNo.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.txtWaterGaugeNo.Location = New System.Drawing.Point(8, 40)
        Me.txtWaterGaugeNo.Name = "txtWaterGaugeNo"
        Me.txtWaterGaugeNo.QueryManager = Me.qymBuildings
        Me.txtWaterGaugeNo.Size = New System.Drawing.Size(80, 21)
        Me.txtWaterGaugeNo.TabIndex = 103
        Me.txtWaterGaugeNo.Text = ""
        '
        'EControlLabel2
        '
        Me.EControlLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم عداد الماء", "Water gauge No.")
        Me.EControlLabel2.Location = New System.Drawing.Point(96, 40)
        Me.EControlLabel2.Name = "EControlLabel2"
        Me.EControlLabel2.Size = New System.Drawing.Size(88, 16)
        Me.EControlLabel2.TabIndex = 94
        '
        'ETextBox3
        '
        Me.ETextBox3.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.ETextBox3.CriteriaColumnName = "ElectricityGaugeNo"
        Me.ETextBox3.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.ETextBox3.Location = New System.Drawing.Point(8, 72)
        Me.ETextBox3.Name = "ETextBox3"
        Me.ETextBox3.QueryManager = Me.qymBuildings
        Me.ETextBox3.Size = New System.Drawing.Size(80, 21)
        Me.ETextBox3.TabIndex = 103
        Me.ETextBox3.Text = ""
        '
        'EControlLabel3
        '
        Me.EControlLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم عداد الكهرباء", "Electricity gauge No.")
        Me.EControlLabel3.Location = New System.Drawing.Point(96, 72)
        Me.EControlLabel3.Name = "EControlLabel3"
        Me.EControlLabel3.Size = New System.Drawing.Size(88, 16)
        Me.EControlLabel3.TabIndex = 94
        '
        'ETextBox4
        '
        Me.ETextBox4.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.ETextBox4.CriteriaColumnName = "PhoneExchangeNo"
        Me.ETextBox4.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.ETextBox4.Location = New System.Drawing.Point(8, 104)
        Me.ETextBox4.Name = "ETextBox4"
        Me.ETextBox4.QueryManager = Me.qymBuildings
        Me.ETextBox4.Size = New System.Drawing.Size(80, 21)
        Me.ETextBox4.TabIndex = 103
        Me.ETextBox4.Text = ""
        '
        'EControlLabel4
        '
        Me.EControlLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم مقسم الهاتف", "Phone change No.")
        Me.EControlLabel4.Location = New System.Drawing.Point(96, 104)
        Me.EControlLabel4.Name = "EControlLabel4"
        Me.EControlLabel4.Size = New System.Drawing.Size(88, 16)
        Me.EControlLabel4.TabIndex = 94
        '
        'frmLookupBuildings
        '
        Me.AcceptButton = Me.btnShow
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اختيار عقارات", "Realty Lookup")
        Me.ClientSize = New System.Drawing.Size(650, 457)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtRegCode, Me.pnlBuilding, Me.Label1, Me.txtFromValue, Me.pnlButtons, Me.lblBuilding, Me.cboBuildingName, Me.cboOwnerName, Me.grbBuildingState, Me.btnShow, Me.btnPreview, Me.dgResults, Me.Label10, Me.pnlUnit, Me.ETextBox1, Me.Label2, Me.EControlLabel1, Me.txtWaterGaugeNo, Me.EControlLabel2, Me.ETextBox3, Me.EControlLabel3, Me.ETextBox4, Me.EControlLabel4})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(376, 482)
        Me.Name = "frmLookupBuildings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbBuildingState.ResumeLayout(False)
        Me.pnlUnit.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlBuilding.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
