Partial Class frmBuildings
    Inherits EvvaDor.MRForm

#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtNameA As SharedLibrary.eTextBox
    Friend WithEvents ilEdit As System.Windows.Forms.ImageList
    Friend WithEvents lblName As SharedLibrary.eControlLabel
    Friend WithEvents lblCode As SharedLibrary.eControlLabel
    Friend WithEvents dbBuilding As SharedLibrary.DataBinder
    Friend WithEvents lblBedRoomsNo As SharedLibrary.eControlLabel
    Friend WithEvents txtAddress As SharedLibrary.eTextBox
    Friend WithEvents ETextBox2 As SharedLibrary.eTextBox
    Friend WithEvents pnlFlat As System.Windows.Forms.Panel
    Friend WithEvents ETextBox1 As SharedLibrary.eTextBox
    Friend WithEvents lblSeatsNo As SharedLibrary.eControlLabel
    Friend WithEvents lblKitchensNo As SharedLibrary.eControlLabel
    Friend WithEvents lblBuildingState As SharedLibrary.eControlLabel
    Friend WithEvents cboBuildingState As EvvaDor.BuildingStatesComboBox
    Friend WithEvents pnlGauges As System.Windows.Forms.Panel
    Friend WithEvents txtElectricityGaugeNo As SharedLibrary.eTextBox
    Friend WithEvents txtWaterGaugeNo As SharedLibrary.eTextBox
    Friend WithEvents txtLandNo As SharedLibrary.eTextBox
    Friend WithEvents PictureManager1 As EvvaDor.PictureManager
    Friend WithEvents tpImage As SharedLibrary.eTabPage
    Friend WithEvents Label5 As SharedLibrary.eControlLabel
    Friend WithEvents lblBathsNo As SharedLibrary.eControlLabel
    Friend WithEvents tpGeneral As SharedLibrary.eTabPage
    Friend WithEvents EControlLabel2 As SharedLibrary.eControlLabel
    Friend WithEvents tcMain As System.Windows.Forms.TabControl
    Friend WithEvents EControlLabel1 As SharedLibrary.eControlLabel
    Friend WithEvents pnlBuilding1 As System.Windows.Forms.Panel
    Friend WithEvents pnlBuilding2 As System.Windows.Forms.Panel
    Friend WithEvents BuildingStatesComboBox1 As EvvaDor.BuildingStatesComboBox
    Friend WithEvents BuildingSitesComboBox1 As EvvaDor.BuildingSitesComboBox
    Friend WithEvents lblRemarksSeparator As SharedLibrary.eControlLabel
    Friend WithEvents txtArea As SharedLibrary.eTextBox
    Friend WithEvents btnCancel As EvvaDor.MRButton
    Friend WithEvents txtOwnContractDate As EvvaDor.DateBox
    Friend WithEvents txtOwnContractNo As SharedLibrary.eTextBox
    Friend WithEvents gidID As SharedLibrary.eGUIDBox
    Friend WithEvents txtBValue As SharedLibrary.eTextBox
    Friend WithEvents cboTheView As SharedLibrary.eComboBox
    Friend WithEvents txtUndergroundFloorNo As SharedLibrary.eTextBox
    Friend WithEvents txtFloorNo As SharedLibrary.eTextBox
    Friend WithEvents Label8 As SharedLibrary.eControlLabel
    Friend WithEvents chkHasGroundFloor As SharedLibrary.eCheckBox
    Friend WithEvents Label7 As SharedLibrary.eControlLabel
    Friend WithEvents txtBalkonsNo As SharedLibrary.eTextBox
    Friend WithEvents txtBathsNo As SharedLibrary.eTextBox
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents txtKitchensNo As SharedLibrary.eTextBox
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents txtBedRoomsNo As SharedLibrary.eTextBox
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents txtLivingRoomsNo As SharedLibrary.eTextBox
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents txtSeatsNo As SharedLibrary.eTextBox
    Friend WithEvents btnOK As EvvaDor.MRButton
    Friend WithEvents txtParkNo As SharedLibrary.eTextBox
    Friend WithEvents cboFloor As SharedLibrary.eComboBox
    Friend WithEvents cboParentBuilding As SharedLibrary.eComboBox
    Friend WithEvents pnlUnits As System.Windows.Forms.Panel
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As SharedLibrary.eGroupBox
    Friend WithEvents lblBalkonsNo As SharedLibrary.eControlLabel
    Friend WithEvents cboRCON0OWN_ID As SharedLibrary.eComboBox
    Friend WithEvents lblRCON0OWN_ID As SharedLibrary.eControlLabel
    Friend WithEvents lblFloors As SharedLibrary.eControlLabel
    Friend WithEvents lblArea As SharedLibrary.eControlLabel
    Friend WithEvents txtCode As SharedLibrary.eTextBox
    Friend WithEvents lblOwnContractDate As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel4 As SharedLibrary.eControlLabel
    Friend WithEvents lblContractNo As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel3 As SharedLibrary.eControlLabel
    Friend WithEvents lblLivingRoomsNo As SharedLibrary.eControlLabel
    Friend WithEvents lblBValue As SharedLibrary.eControlLabel
    Friend WithEvents lblUnderground As SharedLibrary.eControlLabel
    Friend WithEvents lblTheView As SharedLibrary.eControlLabel

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmBuildings))
        Me.btnOK = New MRButton
        Me.btnCancel = New MRButton
        Me.dbBuilding = New SharedLibrary.DataBinder
        Me.ilEdit = New System.Windows.Forms.ImageList(Me.components)
        Me.lblName = New SharedLibrary.eControlLabel
        Me.txtNameA = New SharedLibrary.eTextBox
        Me.lblCode = New SharedLibrary.eControlLabel
        Me.txtCode = New SharedLibrary.eTextBox
        Me.pnlFlat = New System.Windows.Forms.Panel
        Me.lblSeatsNo = New SharedLibrary.eControlLabel
        Me.txtSeatsNo = New SharedLibrary.eTextBox
        Me.txtLivingRoomsNo = New SharedLibrary.eTextBox
        Me.lblLivingRoomsNo = New SharedLibrary.eControlLabel
        Me.lblBedRoomsNo = New SharedLibrary.eControlLabel
        Me.txtBedRoomsNo = New SharedLibrary.eTextBox
        Me.txtKitchensNo = New SharedLibrary.eTextBox
        Me.lblKitchensNo = New SharedLibrary.eControlLabel
        Me.txtBathsNo = New SharedLibrary.eTextBox
        Me.lblBathsNo = New SharedLibrary.eControlLabel
        Me.txtBalkonsNo = New SharedLibrary.eTextBox
        Me.lblBalkonsNo = New SharedLibrary.eControlLabel
        Me.pnlBuilding2 = New System.Windows.Forms.Panel
        Me.chkHasGroundFloor = New SharedLibrary.eCheckBox
        Me.txtFloorNo = New SharedLibrary.eTextBox
        Me.lblFloors = New SharedLibrary.eControlLabel
        Me.txtUndergroundFloorNo = New SharedLibrary.eTextBox
        Me.lblUnderground = New SharedLibrary.eControlLabel
        Me.cboTheView = New SharedLibrary.eComboBox
        Me.lblTheView = New SharedLibrary.eControlLabel
        Me.lblBValue = New SharedLibrary.eControlLabel
        Me.txtBValue = New SharedLibrary.eTextBox
        Me.lblContractNo = New SharedLibrary.eControlLabel
        Me.txtOwnContractNo = New SharedLibrary.eTextBox
        Me.txtOwnContractDate = New DateBox
        Me.lblOwnContractDate = New SharedLibrary.eControlLabel
        Me.lblArea = New SharedLibrary.eControlLabel
        Me.txtArea = New SharedLibrary.eTextBox
        Me.lblRCON0OWN_ID = New SharedLibrary.eControlLabel
        Me.cboRCON0OWN_ID = New SharedLibrary.eComboBox
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.GroupBox1 = New SharedLibrary.eGroupBox
        Me.gidID = New SharedLibrary.eGUIDBox
        Me.pnlUnits = New System.Windows.Forms.Panel
        Me.cboParentBuilding = New SharedLibrary.eComboBox
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.cboFloor = New SharedLibrary.eComboBox
        Me.Label4 = New SharedLibrary.eControlLabel
        Me.txtParkNo = New SharedLibrary.eTextBox
        Me.txtAddress = New SharedLibrary.eTextBox
        Me.Label5 = New SharedLibrary.eControlLabel
        Me.lblRemarksSeparator = New SharedLibrary.eControlLabel
        Me.ETextBox1 = New SharedLibrary.eTextBox
        Me.Label7 = New SharedLibrary.eControlLabel
        Me.BuildingSitesComboBox1 = New BuildingSitesComboBox
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.BuildingStatesComboBox1 = New BuildingStatesComboBox
        Me.Label8 = New SharedLibrary.eControlLabel
        Me.pnlBuilding1 = New System.Windows.Forms.Panel
        Me.tcMain = New System.Windows.Forms.TabControl
        Me.tpGeneral = New SharedLibrary.eTabPage
        Me.pnlGauges = New System.Windows.Forms.Panel
        Me.cboBuildingState = New BuildingStatesComboBox
        Me.txtWaterGaugeNo = New SharedLibrary.eTextBox
        Me.txtElectricityGaugeNo = New SharedLibrary.eTextBox
        Me.ETextBox2 = New SharedLibrary.eTextBox
        Me.EControlLabel2 = New SharedLibrary.eControlLabel
        Me.EControlLabel3 = New SharedLibrary.eControlLabel
        Me.EControlLabel4 = New SharedLibrary.eControlLabel
        Me.lblBuildingState = New SharedLibrary.eControlLabel
        Me.EControlLabel1 = New SharedLibrary.eControlLabel
        Me.txtLandNo = New SharedLibrary.eTextBox
        Me.tpImage = New SharedLibrary.eTabPage
        Me.PictureManager1 = New PictureManager
        Me.pnlFlat.SuspendLayout()
        Me.pnlBuilding2.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlUnits.SuspendLayout()
        Me.pnlBuilding1.SuspendLayout()
        Me.tcMain.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        Me.pnlGauges.SuspendLayout()
        Me.tpImage.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "Ok")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(99, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(12, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 1
        '
        'dbBuilding
        '
        Me.dbBuilding.ContainerForm = Me
        Me.dbBuilding.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbBuilding.Location = New System.Drawing.Point(0, 471)
        Me.dbBuilding.Name = "dbBuilding"
        Me.dbBuilding.SelectStatment = "SELECT * FROM RCON0BLD ORDER BY LEN(Code), Code"
        Me.dbBuilding.Size = New System.Drawing.Size(442, 30)
        Me.dbBuilding.TabIndex = 3
        Me.dbBuilding.TabStop = False
        Me.dbBuilding.Visible = False
        '
        'ilEdit
        '
        Me.ilEdit.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilEdit.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilEdit.ImageStream = CType(resources.GetObject("ilEdit.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilEdit.TransparentColor = System.Drawing.Color.Transparent
        '
        'lblName
        '
        Me.lblName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblName.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الاسم", "Name")
        Me.lblName.Location = New System.Drawing.Point(106, 11)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(89, 14)
        Me.lblName.TabIndex = 18
        '
        'txtNameA
        '
        Me.txtNameA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNameA.BoundColumnName = "NameA"
        Me.txtNameA.DataBinder = Me.dbBuilding
        Me.txtNameA.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtNameA.Location = New System.Drawing.Point(13, 9)
        Me.txtNameA.Name = "txtNameA"
        Me.txtNameA.Size = New System.Drawing.Size(91, 21)
        Me.txtNameA.TabIndex = 1
        Me.txtNameA.Text = ""
        '
        'lblCode
        '
        Me.lblCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCode.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الرمز", "Code")
        Me.lblCode.Location = New System.Drawing.Point(342, 14)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(66, 14)
        Me.lblCode.TabIndex = 19
        '
        'txtCode
        '
        Me.txtCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCode.BoundColumnName = "Code"
        Me.txtCode.DataBinder = Me.dbBuilding
        Me.txtCode.ExtraDisAllowedChars = "+-"
        Me.txtCode.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtCode.Location = New System.Drawing.Point(280, 9)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(60, 21)
        Me.txtCode.TabIndex = 0
        Me.txtCode.Text = ""
        '
        'pnlFlat
        '
        Me.pnlFlat.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlFlat.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblSeatsNo, Me.txtSeatsNo, Me.txtLivingRoomsNo, Me.lblLivingRoomsNo, Me.lblBedRoomsNo, Me.txtBedRoomsNo, Me.txtKitchensNo, Me.lblKitchensNo, Me.txtBathsNo, Me.lblBathsNo, Me.txtBalkonsNo, Me.lblBalkonsNo})
        Me.pnlFlat.Location = New System.Drawing.Point(5, 277)
        Me.pnlFlat.Name = "pnlFlat"
        Me.pnlFlat.Size = New System.Drawing.Size(408, 82)
        Me.pnlFlat.TabIndex = 10
        '
        'lblSeatsNo
        '
        Me.lblSeatsNo.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المجالس", "Guest rooms")
        Me.lblSeatsNo.Location = New System.Drawing.Point(126, 9)
        Me.lblSeatsNo.Name = "lblSeatsNo"
        Me.lblSeatsNo.Size = New System.Drawing.Size(67, 14)
        Me.lblSeatsNo.TabIndex = 2
        '
        'txtSeatsNo
        '
        Me.txtSeatsNo.BoundColumnName = "SeatsNo"
        Me.txtSeatsNo.DataBinder = Me.dbBuilding
        Me.txtSeatsNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSeatsNo.Location = New System.Drawing.Point(10, 5)
        Me.txtSeatsNo.Name = "txtSeatsNo"
        Me.txtSeatsNo.SelectAllOnEnter = True
        Me.txtSeatsNo.Size = New System.Drawing.Size(116, 21)
        Me.txtSeatsNo.TabIndex = 1
        Me.txtSeatsNo.Text = ""
        Me.txtSeatsNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'txtLivingRoomsNo
        '
        Me.txtLivingRoomsNo.BoundColumnName = "LivingRoomsNo"
        Me.txtLivingRoomsNo.DataBinder = Me.dbBuilding
        Me.txtLivingRoomsNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtLivingRoomsNo.Location = New System.Drawing.Point(220, 6)
        Me.txtLivingRoomsNo.Name = "txtLivingRoomsNo"
        Me.txtLivingRoomsNo.SelectAllOnEnter = True
        Me.txtLivingRoomsNo.Size = New System.Drawing.Size(116, 21)
        Me.txtLivingRoomsNo.TabIndex = 0
        Me.txtLivingRoomsNo.Text = ""
        Me.txtLivingRoomsNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'lblLivingRoomsNo
        '
        Me.lblLivingRoomsNo.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("غرف المعيشة", "Living rooms")
        Me.lblLivingRoomsNo.Location = New System.Drawing.Point(342, 4)
        Me.lblLivingRoomsNo.Name = "lblLivingRoomsNo"
        Me.lblLivingRoomsNo.Size = New System.Drawing.Size(58, 27)
        Me.lblLivingRoomsNo.TabIndex = 2
        '
        'lblBedRoomsNo
        '
        Me.lblBedRoomsNo.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("غرف النوم", "Bedrooms")
        Me.lblBedRoomsNo.Location = New System.Drawing.Point(132, 35)
        Me.lblBedRoomsNo.Name = "lblBedRoomsNo"
        Me.lblBedRoomsNo.Size = New System.Drawing.Size(61, 14)
        Me.lblBedRoomsNo.TabIndex = 2
        '
        'txtBedRoomsNo
        '
        Me.txtBedRoomsNo.BoundColumnName = "BedRoomsNo"
        Me.txtBedRoomsNo.DataBinder = Me.dbBuilding
        Me.txtBedRoomsNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtBedRoomsNo.Location = New System.Drawing.Point(10, 32)
        Me.txtBedRoomsNo.Name = "txtBedRoomsNo"
        Me.txtBedRoomsNo.SelectAllOnEnter = True
        Me.txtBedRoomsNo.Size = New System.Drawing.Size(116, 21)
        Me.txtBedRoomsNo.TabIndex = 3
        Me.txtBedRoomsNo.Text = ""
        Me.txtBedRoomsNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'txtKitchensNo
        '
        Me.txtKitchensNo.BoundColumnName = "KitchensNo"
        Me.txtKitchensNo.DataBinder = Me.dbBuilding
        Me.txtKitchensNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtKitchensNo.Location = New System.Drawing.Point(220, 31)
        Me.txtKitchensNo.Name = "txtKitchensNo"
        Me.txtKitchensNo.SelectAllOnEnter = True
        Me.txtKitchensNo.Size = New System.Drawing.Size(116, 21)
        Me.txtKitchensNo.TabIndex = 2
        Me.txtKitchensNo.Text = ""
        Me.txtKitchensNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'lblKitchensNo
        '
        Me.lblKitchensNo.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المطابخ", "Kitchens")
        Me.lblKitchensNo.Location = New System.Drawing.Point(339, 35)
        Me.lblKitchensNo.Name = "lblKitchensNo"
        Me.lblKitchensNo.Size = New System.Drawing.Size(62, 14)
        Me.lblKitchensNo.TabIndex = 2
        '
        'txtBathsNo
        '
        Me.txtBathsNo.BoundColumnName = "BathsNo"
        Me.txtBathsNo.DataBinder = Me.dbBuilding
        Me.txtBathsNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtBathsNo.Location = New System.Drawing.Point(10, 58)
        Me.txtBathsNo.Name = "txtBathsNo"
        Me.txtBathsNo.SelectAllOnEnter = True
        Me.txtBathsNo.Size = New System.Drawing.Size(117, 21)
        Me.txtBathsNo.TabIndex = 5
        Me.txtBathsNo.Text = ""
        Me.txtBathsNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'lblBathsNo
        '
        Me.lblBathsNo.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحمامات", "Bathrooms")
        Me.lblBathsNo.Location = New System.Drawing.Point(129, 62)
        Me.lblBathsNo.Name = "lblBathsNo"
        Me.lblBathsNo.Size = New System.Drawing.Size(64, 14)
        Me.lblBathsNo.TabIndex = 2
        '
        'txtBalkonsNo
        '
        Me.txtBalkonsNo.BoundColumnName = "BalkonsNo"
        Me.txtBalkonsNo.DataBinder = Me.dbBuilding
        Me.txtBalkonsNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtBalkonsNo.Location = New System.Drawing.Point(220, 56)
        Me.txtBalkonsNo.Name = "txtBalkonsNo"
        Me.txtBalkonsNo.SelectAllOnEnter = True
        Me.txtBalkonsNo.Size = New System.Drawing.Size(116, 21)
        Me.txtBalkonsNo.TabIndex = 4
        Me.txtBalkonsNo.Text = ""
        Me.txtBalkonsNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'lblBalkonsNo
        '
        Me.lblBalkonsNo.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البلكونات", "Balconies")
        Me.lblBalkonsNo.Location = New System.Drawing.Point(334, 62)
        Me.lblBalkonsNo.Name = "lblBalkonsNo"
        Me.lblBalkonsNo.Size = New System.Drawing.Size(68, 14)
        Me.lblBalkonsNo.TabIndex = 2
        '
        'pnlBuilding2
        '
        Me.pnlBuilding2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlBuilding2.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkHasGroundFloor, Me.txtFloorNo, Me.lblFloors, Me.txtUndergroundFloorNo, Me.lblUnderground})
        Me.pnlBuilding2.Location = New System.Drawing.Point(-5, 240)
        Me.pnlBuilding2.Name = "pnlBuilding2"
        Me.pnlBuilding2.Size = New System.Drawing.Size(420, 35)
        Me.pnlBuilding2.TabIndex = 9
        '
        'chkHasGroundFloor
        '
        Me.chkHasGroundFloor.BoundColumnName = ""
        Me.chkHasGroundFloor.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("يوجد دور أرضي", "Has a ground floor")
        Me.chkHasGroundFloor.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.chkHasGroundFloor.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.chkHasGroundFloor.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkHasGroundFloor.Location = New System.Drawing.Point(6, 9)
        Me.chkHasGroundFloor.Name = "chkHasGroundFloor"
        Me.chkHasGroundFloor.Size = New System.Drawing.Size(106, 16)
        Me.chkHasGroundFloor.TabIndex = 2
        '
        'txtFloorNo
        '
        Me.txtFloorNo.BoundColumnName = ""
        Me.txtFloorNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFloorNo.Location = New System.Drawing.Point(294, 8)
        Me.txtFloorNo.Name = "txtFloorNo"
        Me.txtFloorNo.SelectAllOnEnter = True
        Me.txtFloorNo.Size = New System.Drawing.Size(52, 21)
        Me.txtFloorNo.TabIndex = 0
        Me.txtFloorNo.Text = ""
        Me.txtFloorNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'lblFloors
        '
        Me.lblFloors.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عدد الأدوار", "Floors")
        Me.lblFloors.Location = New System.Drawing.Point(352, 10)
        Me.lblFloors.Name = "lblFloors"
        Me.lblFloors.Size = New System.Drawing.Size(61, 14)
        Me.lblFloors.TabIndex = 2
        '
        'txtUndergroundFloorNo
        '
        Me.txtUndergroundFloorNo.BoundColumnName = ""
        Me.txtUndergroundFloorNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtUndergroundFloorNo.Location = New System.Drawing.Point(146, 7)
        Me.txtUndergroundFloorNo.Name = "txtUndergroundFloorNo"
        Me.txtUndergroundFloorNo.SelectAllOnEnter = True
        Me.txtUndergroundFloorNo.Size = New System.Drawing.Size(56, 21)
        Me.txtUndergroundFloorNo.TabIndex = 1
        Me.txtUndergroundFloorNo.Text = ""
        Me.txtUndergroundFloorNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'lblUnderground
        '
        Me.lblUnderground.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("السراديب", "Cellars")
        Me.lblUnderground.Location = New System.Drawing.Point(206, 11)
        Me.lblUnderground.Name = "lblUnderground"
        Me.lblUnderground.Size = New System.Drawing.Size(55, 14)
        Me.lblUnderground.TabIndex = 2
        '
        'cboTheView
        '
        Me.cboTheView.AddEmptyRow = True
        Me.cboTheView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTheView.BoundColumnName = "TheView"
        Me.cboTheView.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.cboTheView.DataBinder = Me.dbBuilding
        Me.cboTheView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTheView.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.cboTheView.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("", "")), New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("على شارع", "One street")), New SharedLibrary.eComboBox.ValueItem(2, New SharedLibrary.SharedLibraryShared.DualStrings("على شارعين", "Two streets")), New SharedLibrary.eComboBox.ValueItem(3, New SharedLibrary.SharedLibraryShared.DualStrings("على ثلاثة شوارع", "Three streets")), New SharedLibrary.eComboBox.ValueItem(4, New SharedLibrary.SharedLibraryShared.DualStrings("على أربعة شوارع", "Four streets"))})
        Me.cboTheView.ItemsIndexOffset = 0
        Me.cboTheView.Location = New System.Drawing.Point(222, 60)
        Me.cboTheView.Name = "cboTheView"
        Me.cboTheView.Size = New System.Drawing.Size(117, 21)
        Me.cboTheView.TabIndex = 4
        '
        'lblTheView
        '
        Me.lblTheView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTheView.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الإطلالة", "View")
        Me.lblTheView.Location = New System.Drawing.Point(342, 60)
        Me.lblTheView.Name = "lblTheView"
        Me.lblTheView.Size = New System.Drawing.Size(66, 14)
        Me.lblTheView.TabIndex = 30
        '
        'lblBValue
        '
        Me.lblBValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBValue.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("القيمة المقدرة", "Estimated value")
        Me.lblBValue.Location = New System.Drawing.Point(108, 64)
        Me.lblBValue.Name = "lblBValue"
        Me.lblBValue.Size = New System.Drawing.Size(88, 14)
        Me.lblBValue.TabIndex = 32
        '
        'txtBValue
        '
        Me.txtBValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBValue.BoundColumnName = "BValue"
        Me.txtBValue.DataBinder = Me.dbBuilding
        Me.txtBValue.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtBValue.Location = New System.Drawing.Point(13, 59)
        Me.txtBValue.Name = "txtBValue"
        Me.txtBValue.Size = New System.Drawing.Size(91, 21)
        Me.txtBValue.TabIndex = 5
        Me.txtBValue.Text = ""
        Me.txtBValue.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'lblContractNo
        '
        Me.lblContractNo.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم العقد", "Contract No.")
        Me.lblContractNo.Location = New System.Drawing.Point(99, 21)
        Me.lblContractNo.Name = "lblContractNo"
        Me.lblContractNo.Size = New System.Drawing.Size(63, 14)
        Me.lblContractNo.TabIndex = 33
        '
        'txtOwnContractNo
        '
        Me.txtOwnContractNo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtOwnContractNo.BoundColumnName = "OwnContractNo"
        Me.txtOwnContractNo.DataBinder = Me.dbBuilding
        Me.txtOwnContractNo.ExtraDisAllowedChars = ""
        Me.txtOwnContractNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtOwnContractNo.Location = New System.Drawing.Point(7, 19)
        Me.txtOwnContractNo.Name = "txtOwnContractNo"
        Me.txtOwnContractNo.Size = New System.Drawing.Size(89, 21)
        Me.txtOwnContractNo.TabIndex = 1
        Me.txtOwnContractNo.Text = ""
        '
        'txtOwnContractDate
        '
        Me.txtOwnContractDate.BoundColumnName = "OwnContractDate"
        Me.txtOwnContractDate.DataBinder = Me.dbBuilding
        Me.txtOwnContractDate.ExtraDisAllowedChars = ""
        Me.txtOwnContractDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtOwnContractDate.Location = New System.Drawing.Point(215, 19)
        Me.txtOwnContractDate.Name = "txtOwnContractDate"
        Me.txtOwnContractDate.Size = New System.Drawing.Size(120, 21)
        Me.txtOwnContractDate.TabIndex = 0
        Me.txtOwnContractDate.Text = ""
        '
        'lblOwnContractDate
        '
        Me.lblOwnContractDate.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ العقد", "Contract date")
        Me.lblOwnContractDate.Location = New System.Drawing.Point(332, 21)
        Me.lblOwnContractDate.Name = "lblOwnContractDate"
        Me.lblOwnContractDate.Size = New System.Drawing.Size(70, 16)
        Me.lblOwnContractDate.TabIndex = 31
        '
        'lblArea
        '
        Me.lblArea.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblArea.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المساحة", "Area")
        Me.lblArea.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblArea.Location = New System.Drawing.Point(106, 37)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(89, 14)
        Me.lblArea.TabIndex = 29
        '
        'txtArea
        '
        Me.txtArea.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArea.BoundColumnName = "Area"
        Me.txtArea.DataBinder = Me.dbBuilding
        Me.txtArea.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtArea.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtArea.Location = New System.Drawing.Point(13, 34)
        Me.txtArea.Name = "txtArea"
        Me.txtArea.Size = New System.Drawing.Size(91, 21)
        Me.txtArea.TabIndex = 3
        Me.txtArea.Text = ""
        Me.txtArea.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'lblRCON0OWN_ID
        '
        Me.lblRCON0OWN_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRCON0OWN_ID.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المالك", "Landlord")
        Me.lblRCON0OWN_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblRCON0OWN_ID.Location = New System.Drawing.Point(342, 36)
        Me.lblRCON0OWN_ID.Name = "lblRCON0OWN_ID"
        Me.lblRCON0OWN_ID.Size = New System.Drawing.Size(66, 14)
        Me.lblRCON0OWN_ID.TabIndex = 28
        '
        'cboRCON0OWN_ID
        '
        Me.cboRCON0OWN_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRCON0OWN_ID.BoundColumnName = "RCON0OWN_ID"
        Me.cboRCON0OWN_ID.ColumnWidths = "0;30;200"
        Me.cboRCON0OWN_ID.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.cboRCON0OWN_ID.DataBinder = Me.dbBuilding
        Me.cboRCON0OWN_ID.DisplayMember = "NameA"
        Me.cboRCON0OWN_ID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboRCON0OWN_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRCON0OWN_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.cboRCON0OWN_ID.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.cboRCON0OWN_ID.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cboRCON0OWN_ID.Location = New System.Drawing.Point(222, 34)
        Me.cboRCON0OWN_ID.Name = "cboRCON0OWN_ID"
        Me.cboRCON0OWN_ID.RowSource = "SELECT ID, Code, NameA FROM RCON0AGN WHERE IsOwner <> 0 AND IsSpendDestination = " & _
            "0 ORDER BY NameA"
        Me.cboRCON0OWN_ID.Size = New System.Drawing.Size(118, 22)
        Me.cboRCON0OWN_ID.TabIndex = 2
        Me.cboRCON0OWN_ID.ValueMember = "ID"
        '
        'pnlButtons
        '
        Me.pnlButtons.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel})
        Me.pnlButtons.Location = New System.Drawing.Point(-3, 464)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(447, 38)
        Me.pnlButtons.TabIndex = 13
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عقد الملكية", "Ownership Contract")
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblContractNo, Me.txtOwnContractDate, Me.lblOwnContractDate, Me.txtOwnContractNo})
        Me.GroupBox1.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.GroupBox1.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisStarted
        Me.GroupBox1.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.GroupBox1.Location = New System.Drawing.Point(5, 190)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.NoCriteriaValue = CType(100, Short)
        Me.GroupBox1.Size = New System.Drawing.Size(409, 49)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'gidID
        '
        Me.gidID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gidID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidID.BoundColumnName = "ID"
        Me.gidID.DataBinder = Me.dbBuilding
        Me.gidID.Location = New System.Drawing.Point(252, 8)
        Me.gidID.Name = "gidID"
        Me.gidID.Size = New System.Drawing.Size(28, 14)
        Me.gidID.TabIndex = 36
        Me.gidID.Text = "ID"
        Me.gidID.Visible = False
        '
        'pnlUnits
        '
        Me.pnlUnits.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboParentBuilding, Me.Label2, Me.Label3, Me.cboFloor})
        Me.pnlUnits.Location = New System.Drawing.Point(4, 358)
        Me.pnlUnits.Name = "pnlUnits"
        Me.pnlUnits.Size = New System.Drawing.Size(409, 28)
        Me.pnlUnits.TabIndex = 11
        '
        'cboParentBuilding
        '
        Me.cboParentBuilding.BoundColumnName = "RCON0BLD_ID"
        Me.cboParentBuilding.ColumnWidths = "0;0;30;200"
        Me.cboParentBuilding.DataBinder = Me.dbBuilding
        Me.cboParentBuilding.DisplayMember = "NameA"
        Me.cboParentBuilding.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboParentBuilding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParentBuilding.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.cboParentBuilding.Location = New System.Drawing.Point(222, 4)
        Me.cboParentBuilding.Name = "cboParentBuilding"
        Me.cboParentBuilding.RowSource = "SELECT ID, RCON0OWN_ID, Code, NameA FROM RCON0BLD WHERE RCON0BLD_ID IS NULL"
        Me.cboParentBuilding.Size = New System.Drawing.Size(116, 22)
        Me.cboParentBuilding.TabIndex = 0
        Me.cboParentBuilding.ValueMember = "ID"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البناء", "Building")
        Me.Label2.Location = New System.Drawing.Point(343, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 14)
        Me.Label2.TabIndex = 32
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الدور", "Floor")
        Me.Label3.Location = New System.Drawing.Point(134, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 14)
        Me.Label3.TabIndex = 32
        '
        'cboFloor
        '
        Me.cboFloor.AutoFill = SharedLibrary.eComboBox.AutoFillEnum.OnLoad
        Me.cboFloor.BoundColumnName = "RCON0LVL_ID"
        Me.cboFloor.DataBinder = Me.dbBuilding
        Me.cboFloor.DisplayMember = "NameA"
        Me.cboFloor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFloor.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.cboFloor.Location = New System.Drawing.Point(10, 2)
        Me.cboFloor.Name = "cboFloor"
        Me.cboFloor.RowSource = ""
        Me.cboFloor.Size = New System.Drawing.Size(118, 21)
        Me.cboFloor.TabIndex = 0
        Me.cboFloor.ValueMember = "ID"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم الموقف", "Station No.")
        Me.Label4.Location = New System.Drawing.Point(350, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 14)
        Me.Label4.TabIndex = 32
        '
        'txtParkNo
        '
        Me.txtParkNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtParkNo.BoundColumnName = "ParkNo"
        Me.txtParkNo.DataBinder = Me.dbBuilding
        Me.txtParkNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtParkNo.Location = New System.Drawing.Point(258, 145)
        Me.txtParkNo.Name = "txtParkNo"
        Me.txtParkNo.Size = New System.Drawing.Size(82, 21)
        Me.txtParkNo.TabIndex = 6
        Me.txtParkNo.Text = ""
        '
        'txtAddress
        '
        Me.txtAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress.BoundColumnName = "Address"
        Me.txtAddress.DataBinder = Me.dbBuilding
        Me.txtAddress.Location = New System.Drawing.Point(9, 169)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(326, 21)
        Me.txtAddress.TabIndex = 7
        Me.txtAddress.Text = ""
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العنوان", "Address")
        Me.Label5.Location = New System.Drawing.Point(344, 172)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 16)
        Me.Label5.TabIndex = 39
        '
        'lblRemarksSeparator
        '
        Me.lblRemarksSeparator.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.lblRemarksSeparator.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRemarksSeparator.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblRemarksSeparator.Location = New System.Drawing.Point(8, 391)
        Me.lblRemarksSeparator.Name = "lblRemarksSeparator"
        Me.lblRemarksSeparator.Size = New System.Drawing.Size(412, 2)
        Me.lblRemarksSeparator.TabIndex = 40
        '
        'ETextBox1
        '
        Me.ETextBox1.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.ETextBox1.AutoSize = False
        Me.ETextBox1.BoundColumnName = "Remarks"
        Me.ETextBox1.DataBinder = Me.dbBuilding
        Me.ETextBox1.Location = New System.Drawing.Point(14, 396)
        Me.ETextBox1.Multiline = True
        Me.ETextBox1.Name = "ETextBox1"
        Me.ETextBox1.Size = New System.Drawing.Size(328, 23)
        Me.ETextBox1.TabIndex = 12
        Me.ETextBox1.Text = ""
        '
        'Label7
        '
        Me.Label7.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.Label7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("ملاحظات", "Remarks")
        Me.Label7.Location = New System.Drawing.Point(345, 399)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 14)
        Me.Label7.TabIndex = 32
        '
        'BuildingSitesComboBox1
        '
        Me.BuildingSitesComboBox1.BoundColumnName = "RCON0SIT_ID"
        Me.BuildingSitesComboBox1.ColumnWidths = "0;200"
        Me.BuildingSitesComboBox1.DataBinder = Me.dbBuilding
        Me.BuildingSitesComboBox1.DisplayMember = "NameA"
        Me.BuildingSitesComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.BuildingSitesComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BuildingSitesComboBox1.Location = New System.Drawing.Point(213, 3)
        Me.BuildingSitesComboBox1.Name = "BuildingSitesComboBox1"
        Me.BuildingSitesComboBox1.RowSource = "SELECT ID, NameA FROM RCON0SIT"
        Me.BuildingSitesComboBox1.Size = New System.Drawing.Size(118, 22)
        Me.BuildingSitesComboBox1.TabIndex = 41
        Me.BuildingSitesComboBox1.ValueMember = "ID"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الموقع", "Site")
        Me.Label1.Location = New System.Drawing.Point(343, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 14)
        Me.Label1.TabIndex = 30
        '
        'BuildingStatesComboBox1
        '
        Me.BuildingStatesComboBox1.BoundColumnName = "RCON0BST_ID"
        Me.BuildingStatesComboBox1.ColumnWidths = "0;200"
        Me.BuildingStatesComboBox1.DataBinder = Me.dbBuilding
        Me.BuildingStatesComboBox1.DisplayMember = "NameA"
        Me.BuildingStatesComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.BuildingStatesComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BuildingStatesComboBox1.Location = New System.Drawing.Point(5, 3)
        Me.BuildingStatesComboBox1.Name = "BuildingStatesComboBox1"
        Me.BuildingStatesComboBox1.RowSource = "SELECT ID, NameA FROM RCON0BST"
        Me.BuildingStatesComboBox1.Size = New System.Drawing.Size(91, 22)
        Me.BuildingStatesComboBox1.TabIndex = 42
        Me.BuildingStatesComboBox1.ValueMember = "ID"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحالة", "State")
        Me.Label8.Location = New System.Drawing.Point(107, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 14)
        Me.Label8.TabIndex = 30
        '
        'pnlBuilding1
        '
        Me.pnlBuilding1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBuilding1.Controls.AddRange(New System.Windows.Forms.Control() {Me.BuildingStatesComboBox1, Me.Label1, Me.BuildingSitesComboBox1, Me.Label8})
        Me.pnlBuilding1.Location = New System.Drawing.Point(9, 84)
        Me.pnlBuilding1.Name = "pnlBuilding1"
        Me.pnlBuilding1.Size = New System.Drawing.Size(401, 26)
        Me.pnlBuilding1.TabIndex = 43
        '
        'tcMain
        '
        Me.tcMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tcMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.tpGeneral, Me.tpImage})
        Me.tcMain.Location = New System.Drawing.Point(7, 8)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(428, 451)
        Me.tcMain.TabIndex = 44
        '
        'tpGeneral
        '
        Me.tpGeneral.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عام", "General")
        Me.tpGeneral.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlGauges, Me.txtArea, Me.lblCode, Me.lblRCON0OWN_ID, Me.cboRCON0OWN_ID, Me.txtCode, Me.pnlBuilding1, Me.GroupBox1, Me.cboTheView, Me.Label4, Me.lblTheView, Me.lblArea, Me.txtAddress, Me.txtParkNo, Me.lblName, Me.Label5, Me.txtNameA, Me.txtBValue, Me.pnlFlat, Me.pnlBuilding2, Me.pnlUnits, Me.Label7, Me.lblRemarksSeparator, Me.ETextBox1, Me.lblBValue, Me.EControlLabel1, Me.txtLandNo})
        Me.tpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Size = New System.Drawing.Size(420, 425)
        Me.tpGeneral.TabIndex = 0
        '
        'pnlGauges
        '
        Me.pnlGauges.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboBuildingState, Me.txtWaterGaugeNo, Me.txtElectricityGaugeNo, Me.ETextBox2, Me.EControlLabel2, Me.EControlLabel3, Me.EControlLabel4, Me.lblBuildingState})
        Me.pnlGauges.Location = New System.Drawing.Point(6, 86)
        Me.pnlGauges.Name = "pnlGauges"
        Me.pnlGauges.Size = New System.Drawing.Size(407, 55)
        Me.pnlGauges.TabIndex = 44
        '
        'cboBuildingState
        '
        Me.cboBuildingState.AddEmptyRow = True
        Me.cboBuildingState.BoundColumnName = "RCON0BST_ID"
        Me.cboBuildingState.ColumnWidths = "0;200"
        Me.cboBuildingState.CriteriaColumnName = "RCON0BST_ID"
        Me.cboBuildingState.DataBinder = Me.dbBuilding
        Me.cboBuildingState.DisplayMember = "NameA"
        Me.cboBuildingState.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboBuildingState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBuildingState.Location = New System.Drawing.Point(8, 31)
        Me.cboBuildingState.Name = "cboBuildingState"
        Me.cboBuildingState.RowSource = "SELECT ID, NameA FROM RCON0BST"
        Me.cboBuildingState.Size = New System.Drawing.Size(90, 22)
        Me.cboBuildingState.TabIndex = 31
        Me.cboBuildingState.ValueMember = "ID"
        '
        'txtWaterGaugeNo
        '
        Me.txtWaterGaugeNo.BoundColumnName = "WaterGaugeNo"
        Me.txtWaterGaugeNo.DataBinder = Me.dbBuilding
        Me.txtWaterGaugeNo.Location = New System.Drawing.Point(217, 4)
        Me.txtWaterGaugeNo.Name = "txtWaterGaugeNo"
        Me.txtWaterGaugeNo.Size = New System.Drawing.Size(84, 21)
        Me.txtWaterGaugeNo.TabIndex = 0
        Me.txtWaterGaugeNo.Text = ""
        '
        'txtElectricityGaugeNo
        '
        Me.txtElectricityGaugeNo.BoundColumnName = "PhoneExchangeNo"
        Me.txtElectricityGaugeNo.DataBinder = Me.dbBuilding
        Me.txtElectricityGaugeNo.Location = New System.Drawing.Point(8, 5)
        Me.txtElectricityGaugeNo.Name = "txtElectricityGaugeNo"
        Me.txtElectricityGaugeNo.Size = New System.Drawing.Size(90, 21)
        Me.txtElectricityGaugeNo.TabIndex = 0
        Me.txtElectricityGaugeNo.Text = ""
        '
        'ETextBox2
        '
        Me.ETextBox2.BoundColumnName = "ElectricityGaugeNo"
        Me.ETextBox2.DataBinder = Me.dbBuilding
        Me.ETextBox2.Location = New System.Drawing.Point(217, 32)
        Me.ETextBox2.Name = "ETextBox2"
        Me.ETextBox2.Size = New System.Drawing.Size(84, 21)
        Me.ETextBox2.TabIndex = 0
        Me.ETextBox2.Text = ""
        '
        'EControlLabel2
        '
        Me.EControlLabel2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.EControlLabel2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم عداد الماء", "Water gauge No.")
        Me.EControlLabel2.Location = New System.Drawing.Point(300, 10)
        Me.EControlLabel2.Name = "EControlLabel2"
        Me.EControlLabel2.Size = New System.Drawing.Size(104, 14)
        Me.EControlLabel2.TabIndex = 30
        '
        'EControlLabel3
        '
        Me.EControlLabel3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.EControlLabel3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم عداد الكهرباء", "Electricity gauge No.")
        Me.EControlLabel3.Location = New System.Drawing.Point(300, 37)
        Me.EControlLabel3.Name = "EControlLabel3"
        Me.EControlLabel3.Size = New System.Drawing.Size(104, 14)
        Me.EControlLabel3.TabIndex = 30
        '
        'EControlLabel4
        '
        Me.EControlLabel4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.EControlLabel4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم مقسم الهاتف", "Phone change No.")
        Me.EControlLabel4.Location = New System.Drawing.Point(94, 10)
        Me.EControlLabel4.Name = "EControlLabel4"
        Me.EControlLabel4.Size = New System.Drawing.Size(95, 14)
        Me.EControlLabel4.TabIndex = 30
        '
        'lblBuildingState
        '
        Me.lblBuildingState.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblBuildingState.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حالة العقار", "Realty State")
        Me.lblBuildingState.Location = New System.Drawing.Point(98, 37)
        Me.lblBuildingState.Name = "lblBuildingState"
        Me.lblBuildingState.Size = New System.Drawing.Size(91, 14)
        Me.lblBuildingState.TabIndex = 30
        '
        'EControlLabel1
        '
        Me.EControlLabel1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.EControlLabel1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم التسجيل", "Reg. Code")
        Me.EControlLabel1.Location = New System.Drawing.Point(110, 149)
        Me.EControlLabel1.Name = "EControlLabel1"
        Me.EControlLabel1.Size = New System.Drawing.Size(84, 14)
        Me.EControlLabel1.TabIndex = 32
        '
        'txtLandNo
        '
        Me.txtLandNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLandNo.BoundColumnName = "RegCode"
        Me.txtLandNo.DataBinder = Me.dbBuilding
        Me.txtLandNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtLandNo.Location = New System.Drawing.Point(34, 145)
        Me.txtLandNo.Name = "txtLandNo"
        Me.txtLandNo.Size = New System.Drawing.Size(71, 21)
        Me.txtLandNo.TabIndex = 6
        Me.txtLandNo.Text = ""
        '
        'tpImage
        '
        Me.tpImage.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("صورة", "Picture")
        Me.tpImage.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureManager1})
        Me.tpImage.Location = New System.Drawing.Point(4, 22)
        Me.tpImage.Name = "tpImage"
        Me.tpImage.Size = New System.Drawing.Size(420, 425)
        Me.tpImage.TabIndex = 1
        '
        'PictureManager1
        '
        Me.PictureManager1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureManager1.BoundColumnName = "Picture_ID"
        Me.PictureManager1.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.PictureManager1.CriteriaColumnName = Nothing
        Me.PictureManager1.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.PictureManager1.DataBinder = Me.dbBuilding
        Me.PictureManager1.Location = New System.Drawing.Point(11, 11)
        Me.PictureManager1.Name = "PictureManager1"
        Me.PictureManager1.QueryManager = Nothing
        Me.PictureManager1.RaiseChangedEvent = False
        Me.PictureManager1.ShowControls = True
        Me.PictureManager1.Size = New System.Drawing.Size(398, 403)
        Me.PictureManager1.TabIndex = 0
        Me.PictureManager1.Value = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.PictureManager1.ViewMode = mdlShared.ImageViewModesEnum.OriginalSize
        '
        'frmBuildings
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العقارات", "Realties")
        Me.ClientSize = New System.Drawing.Size(442, 501)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.tcMain, Me.gidID, Me.pnlButtons, Me.dbBuilding})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBuildings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.pnlFlat.ResumeLayout(False)
        Me.pnlBuilding2.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlUnits.ResumeLayout(False)
        Me.pnlBuilding1.ResumeLayout(False)
        Me.tcMain.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.pnlGauges.ResumeLayout(False)
        Me.tpImage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
