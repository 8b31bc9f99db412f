Partial Class frmConstants
    Inherits SharedLibrary.eForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New EvvaDor.MRButton()
        Me.btnCancel = New EvvaDor.MRButton()
        Me.ofdContract = New System.Windows.Forms.OpenFileDialog()
        Me.Label4 = New SharedLibrary.eControlLabel()
        Me.tcMain = New System.Windows.Forms.TabControl()
        Me.tpGeneral = New SharedLibrary.eTabPage()
        Me.grpBackgroundImage = New SharedLibrary.eGroupBox()
        Me.btnBrowseBackgroundImage = New EvvaDor.MRButton()
        Me.Label6 = New SharedLibrary.eControlLabel()
        Me.cboBackgroundImageStyle = New SharedLibrary.eComboBox()
        Me.btnApplyBackgoundPicture = New EvvaDor.MRButton()
        Me.chkDisplayReportHeader = New SharedLibrary.eCheckBox()
        Me.cboImageStorageType = New SharedLibrary.eComboBox()
        Me.cboCurrencyFractionsCount = New SharedLibrary.eComboBox()
        Me.txtCurrencyFraction = New SharedLibrary.eTextBox()
        Me.Label24 = New SharedLibrary.eControlLabel()
        Me.Label3 = New SharedLibrary.eControlLabel()
        Me.txtCurrencyName = New SharedLibrary.eTextBox()
        Me.Label7 = New SharedLibrary.eControlLabel()
        Me.Label8 = New SharedLibrary.eControlLabel()
        Me.Label25 = New SharedLibrary.eControlLabel()
        Me.Label28 = New SharedLibrary.eControlLabel()
        Me.gidReportHeaderID = New SharedLibrary.eGUIDBox()
        Me.dbReportHeader = New SharedLibrary.DataBinder()
        Me.btnEditReportHeaderText = New EvvaDor.MRButton()
        Me.lblReportHeader = New SharedLibrary.eControlLabel()
        Me.txtReportHeaderNameA = New SharedLibrary.eTextBox()
        Me.tpPathesAndTemplates = New SharedLibrary.eTabPage()
        Me.Label27 = New SharedLibrary.eControlLabel()
        Me.txtImagesPath = New SharedLibrary.eTextBox()
        Me.btnBrowseImagesDefaultPath = New EvvaDor.MRButton()
        Me.grpLeases = New SharedLibrary.eGroupBox()
        Me.txtRentReceiptTemplate = New SharedLibrary.eTextBox()
        Me.btnBrowseRentReceiptTemplate = New EvvaDor.MRButton()
        Me.EControlLabel2 = New SharedLibrary.eControlLabel()
        Me.btnBrowseContractTemplateFile = New EvvaDor.MRButton()
        Me.txtContractTemplateFile = New SharedLibrary.eTextBox()
        Me.txtContractFilesPath = New SharedLibrary.eTextBox()
        Me.Label2 = New SharedLibrary.eControlLabel()
        Me.btnBrowseContractFilesPath = New EvvaDor.MRButton()
        Me.Label1 = New SharedLibrary.eControlLabel()
        Me.grpSellContracts = New SharedLibrary.eGroupBox()
        Me.btnBrowseSellContractTemplateFile = New EvvaDor.MRButton()
        Me.txtSellContractTemplateFile = New SharedLibrary.eTextBox()
        Me.txtSellContractFilesPath = New SharedLibrary.eTextBox()
        Me.EControlLabel8 = New SharedLibrary.eControlLabel()
        Me.EControlLabel6 = New SharedLibrary.eControlLabel()
        Me.btnBrowseSellContractFilesPath = New EvvaDor.MRButton()
        Me.grpAlienatons = New SharedLibrary.eGroupBox()
        Me.txtAlienationFilesPath = New SharedLibrary.eTextBox()
        Me.Label21 = New SharedLibrary.eControlLabel()
        Me.Label20 = New SharedLibrary.eControlLabel()
        Me.btnBrowseAlienationTemplateFile = New EvvaDor.MRButton()
        Me.btnBrowseAlienationFilesPath = New EvvaDor.MRButton()
        Me.txtAlienationTemplateFile = New SharedLibrary.eTextBox()
        Me.grpDatabase = New SharedLibrary.eGroupBox()
        Me.btnBrowseDatabasesBackupPath = New EvvaDor.MRButton()
        Me.btnBrowseNewDatabasesPath = New EvvaDor.MRButton()
        Me.txtDatabasesBackupPath = New SharedLibrary.eTextBox()
        Me.txtNewDatabasesPath = New SharedLibrary.eTextBox()
        Me.Label9 = New SharedLibrary.eControlLabel()
        Me.Label10 = New SharedLibrary.eControlLabel()
        Me.tpReportPicture = New SharedLibrary.eTabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlPicture = New SharedLibrary.SLPictureViewer()
        Me.picPicture = New System.Windows.Forms.PictureBox()
        Me.btnBrowseReportPicture = New EvvaDor.MRButton()
        Me.cboReportPictureAlignment = New SharedLibrary.eComboBox()
        Me.dbReportPicture = New SharedLibrary.DataBinder()
        Me.cboReportPictureViewMode = New SharedLibrary.eComboBox()
        Me.chkDisplayReportPicture = New SharedLibrary.eCheckBox()
        Me.Label13 = New SharedLibrary.eControlLabel()
        Me.gidReportPictureID = New SharedLibrary.eGUIDBox()
        Me.grpReportPictureDimension = New SharedLibrary.eGroupBox()
        Me.txtReportPictureLeft = New SharedLibrary.eTextBox()
        Me.Label11 = New SharedLibrary.eControlLabel()
        Me.txtReportPictureTop = New SharedLibrary.eTextBox()
        Me.Label12 = New SharedLibrary.eControlLabel()
        Me.Label5 = New SharedLibrary.eControlLabel()
        Me.GroupBox1 = New SharedLibrary.eGroupBox()
        Me.txtReportPictureWidth = New SharedLibrary.eTextBox()
        Me.Label15 = New SharedLibrary.eControlLabel()
        Me.txtReportPictureHeight = New SharedLibrary.eTextBox()
        Me.Label18 = New SharedLibrary.eControlLabel()
        Me.txtSellReceiptTemplate = New SharedLibrary.eTextBox()
        Me.EControlLabel1 = New SharedLibrary.eControlLabel()
        Me.btnBrowseSellReceiptTemplate = New EvvaDor.MRButton()
        Me.EControlLabel3 = New SharedLibrary.eControlLabel()
        Me.txtReceiptTemplate = New SharedLibrary.eTextBox()
        Me.btnBrowseReceiptTemplateFile = New EvvaDor.MRButton()
        Me.tcMain.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        Me.grpBackgroundImage.SuspendLayout()
        Me.tpPathesAndTemplates.SuspendLayout()
        Me.grpLeases.SuspendLayout()
        Me.grpSellContracts.SuspendLayout()
        Me.grpAlienatons.SuspendLayout()
        Me.grpDatabase.SuspendLayout()
        Me.tpReportPicture.SuspendLayout()
        Me.pnlPicture.SuspendLayout()
        Me.grpReportPictureDimension.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(91, 432)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 4
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(8, 432)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label4.Location = New System.Drawing.Point(8, 424)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(488, 2)
        Me.Label4.TabIndex = 50
        '
        'tcMain
        '
        Me.tcMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.tpGeneral, Me.tpPathesAndTemplates, Me.tpReportPicture})
        Me.tcMain.Location = New System.Drawing.Point(6, 4)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(494, 416)
        Me.tcMain.TabIndex = 54
        '
        'tpGeneral
        '
        Me.tpGeneral.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عام", "General")
        Me.tpGeneral.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpBackgroundImage, Me.chkDisplayReportHeader, Me.cboImageStorageType, Me.cboCurrencyFractionsCount, Me.txtCurrencyFraction, Me.Label24, Me.Label3, Me.txtCurrencyName, Me.Label7, Me.Label8, Me.Label25, Me.Label28, Me.gidReportHeaderID, Me.btnEditReportHeaderText, Me.lblReportHeader, Me.txtReportHeaderNameA, Me.dbReportHeader})
        Me.tpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Size = New System.Drawing.Size(486, 390)
        Me.tpGeneral.TabIndex = 0
        '
        'grpBackgroundImage
        '
        Me.grpBackgroundImage.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("صورة الخلفية", "Background Picture")
        Me.grpBackgroundImage.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnBrowseBackgroundImage, Me.Label6, Me.cboBackgroundImageStyle, Me.btnApplyBackgoundPicture})
        Me.grpBackgroundImage.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.grpBackgroundImage.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.grpBackgroundImage.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpBackgroundImage.Location = New System.Drawing.Point(12, 127)
        Me.grpBackgroundImage.Name = "grpBackgroundImage"
        Me.grpBackgroundImage.NoCriteriaValue = 100
        Me.grpBackgroundImage.Size = New System.Drawing.Size(466, 62)
        Me.grpBackgroundImage.TabIndex = 110
        Me.grpBackgroundImage.TabStop = False
        '
        'btnBrowseBackgroundImage
        '
        Me.btnBrowseBackgroundImage.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("استعراض...", "Browse...")
        Me.btnBrowseBackgroundImage.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseBackgroundImage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseBackgroundImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowseBackgroundImage.Location = New System.Drawing.Point(90, 25)
        Me.btnBrowseBackgroundImage.Name = "btnBrowseBackgroundImage"
        Me.btnBrowseBackgroundImage.TabIndex = 67
        Me.btnBrowseBackgroundImage.TabStop = False
        '
        'Label6
        '
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إظهار صورة الخلفية", "Show background picture")
        Me.Label6.Location = New System.Drawing.Point(350, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(103, 16)
        Me.Label6.TabIndex = 62
        '
        'cboBackgroundImageStyle
        '
        Me.cboBackgroundImageStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBackgroundImageStyle.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.cboBackgroundImageStyle.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("تكرار", "Tile")), New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("تمدد", "Stretch")), New SharedLibrary.eComboBox.ValueItem(2, New SharedLibrary.SharedLibraryShared.DualStrings("إخفاء", "Hide"))})
        Me.cboBackgroundImageStyle.Location = New System.Drawing.Point(172, 27)
        Me.cboBackgroundImageStyle.Name = "cboBackgroundImageStyle"
        Me.cboBackgroundImageStyle.Size = New System.Drawing.Size(177, 21)
        Me.cboBackgroundImageStyle.TabIndex = 72
        '
        'btnApplyBackgoundPicture
        '
        Me.btnApplyBackgoundPicture.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تطبيق", "Apply")
        Me.btnApplyBackgoundPicture.Location = New System.Drawing.Point(9, 25)
        Me.btnApplyBackgoundPicture.Name = "btnApplyBackgoundPicture"
        Me.btnApplyBackgoundPicture.TabIndex = 81
        '
        'chkDisplayReportHeader
        '
        Me.chkDisplayReportHeader.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إظهار ترويسة التقرير", "Show Report Header")
        Me.chkDisplayReportHeader.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.chkDisplayReportHeader.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.chkDisplayReportHeader.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkDisplayReportHeader.Location = New System.Drawing.Point(333, 80)
        Me.chkDisplayReportHeader.Name = "chkDisplayReportHeader"
        Me.chkDisplayReportHeader.Size = New System.Drawing.Size(133, 18)
        Me.chkDisplayReportHeader.TabIndex = 107
        '
        'cboImageStorageType
        '
        Me.cboImageStorageType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboImageStorageType.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("تخزين الملف", "Entire file")), New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("تخزين المسار", "Path only"))})
        Me.cboImageStorageType.ItemsIndexOffset = 0
        Me.cboImageStorageType.Location = New System.Drawing.Point(163, 52)
        Me.cboImageStorageType.Name = "cboImageStorageType"
        Me.cboImageStorageType.Size = New System.Drawing.Size(196, 21)
        Me.cboImageStorageType.TabIndex = 84
        '
        'cboCurrencyFractionsCount
        '
        Me.cboCurrencyFractionsCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCurrencyFractionsCount.Items.AddRange(New Object() {"2", "3"})
        Me.cboCurrencyFractionsCount.Location = New System.Drawing.Point(16, 12)
        Me.cboCurrencyFractionsCount.Name = "cboCurrencyFractionsCount"
        Me.cboCurrencyFractionsCount.Size = New System.Drawing.Size(44, 21)
        Me.cboCurrencyFractionsCount.TabIndex = 82
        '
        'txtCurrencyFraction
        '
        Me.txtCurrencyFraction.Location = New System.Drawing.Point(161, 12)
        Me.txtCurrencyFraction.Name = "txtCurrencyFraction"
        Me.txtCurrencyFraction.Size = New System.Drawing.Size(60, 21)
        Me.txtCurrencyFraction.TabIndex = 80
        Me.txtCurrencyFraction.Text = ""
        '
        'Label24
        '
        Me.Label24.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("جزء العملة", "Fraction")
        Me.Label24.Location = New System.Drawing.Point(224, 15)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(62, 15)
        Me.Label24.TabIndex = 79
        '
        'Label3
        '
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اسم العملة", "Currency name")
        Me.Label3.Location = New System.Drawing.Point(393, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 16)
        Me.Label3.TabIndex = 69
        '
        'txtCurrencyName
        '
        Me.txtCurrencyName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtCurrencyName.Location = New System.Drawing.Point(321, 12)
        Me.txtCurrencyName.Name = "txtCurrencyName"
        Me.txtCurrencyName.Size = New System.Drawing.Size(72, 21)
        Me.txtCurrencyName.TabIndex = 63
        Me.txtCurrencyName.Text = ""
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label7.Location = New System.Drawing.Point(21, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(437, 2)
        Me.Label7.TabIndex = 70
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label8.Location = New System.Drawing.Point(12, 41)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(453, 2)
        Me.Label8.TabIndex = 71
        '
        'Label25
        '
        Me.Label25.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عدد خانات الجزء", "Decimal digits")
        Me.Label25.Location = New System.Drawing.Point(48, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(88, 15)
        Me.Label25.TabIndex = 79
        '
        'Label28
        '
        Me.Label28.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("طريقة تخزين الصور", "Picture storage")
        Me.Label28.Location = New System.Drawing.Point(365, 52)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(106, 15)
        Me.Label28.TabIndex = 61
        '
        'gidReportHeaderID
        '
        Me.gidReportHeaderID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidReportHeaderID.BoundColumnName = "ID"
        Me.gidReportHeaderID.DataBinder = Me.dbReportHeader
        Me.gidReportHeaderID.Location = New System.Drawing.Point(201, 92)
        Me.gidReportHeaderID.Name = "gidReportHeaderID"
        Me.gidReportHeaderID.Size = New System.Drawing.Size(38, 16)
        Me.gidReportHeaderID.TabIndex = 105
        Me.gidReportHeaderID.Text = "ID"
        Me.gidReportHeaderID.Visible = False
        '
        'dbReportHeader
        '
        Me.dbReportHeader.AutoInitialize = False
        Me.dbReportHeader.ContainerForm = Me
        Me.dbReportHeader.DislpayCloseMessage = False
        Me.dbReportHeader.DisplaySearch = False
        Me.dbReportHeader.IndexColumnName = ""
        Me.dbReportHeader.Location = New System.Drawing.Point(69, 62)
        Me.dbReportHeader.Name = "dbReportHeader"
        Me.dbReportHeader.SelectStatment = "SELECT ID, NameA, IsActive FROM RCON0THH"
        Me.dbReportHeader.Size = New System.Drawing.Size(44, 16)
        Me.dbReportHeader.TabIndex = 104
        Me.dbReportHeader.TabStop = False
        Me.dbReportHeader.Visible = False
        '
        'btnEditReportHeaderText
        '
        Me.btnEditReportHeaderText.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnEditReportHeaderText.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEditReportHeaderText.Enabled = False
        Me.btnEditReportHeaderText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnEditReportHeaderText.Location = New System.Drawing.Point(20, 102)
        Me.btnEditReportHeaderText.Name = "btnEditReportHeaderText"
        Me.btnEditReportHeaderText.Size = New System.Drawing.Size(24, 19)
        Me.btnEditReportHeaderText.TabIndex = 109
        Me.btnEditReportHeaderText.TabStop = False
        '
        'lblReportHeader
        '
        Me.lblReportHeader.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الاسم", "Name")
        Me.lblReportHeader.Location = New System.Drawing.Point(368, 102)
        Me.lblReportHeader.Name = "lblReportHeader"
        Me.lblReportHeader.Size = New System.Drawing.Size(64, 18)
        Me.lblReportHeader.TabIndex = 106
        '
        'txtReportHeaderNameA
        '
        Me.txtReportHeaderNameA.BoundColumnName = "NameA"
        Me.txtReportHeaderNameA.DataBinder = Me.dbReportHeader
        Me.txtReportHeaderNameA.Enabled = False
        Me.txtReportHeaderNameA.Location = New System.Drawing.Point(49, 101)
        Me.txtReportHeaderNameA.Name = "txtReportHeaderNameA"
        Me.txtReportHeaderNameA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtReportHeaderNameA.Size = New System.Drawing.Size(312, 21)
        Me.txtReportHeaderNameA.TabIndex = 108
        Me.txtReportHeaderNameA.Text = ""
        '
        'tpPathesAndTemplates
        '
        Me.tpPathesAndTemplates.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المسارات والقوالب", "Paths and Templates")
        Me.tpPathesAndTemplates.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label27, Me.txtImagesPath, Me.btnBrowseImagesDefaultPath, Me.grpLeases, Me.grpSellContracts, Me.grpDatabase, Me.grpAlienatons, Me.EControlLabel3, Me.txtReceiptTemplate, Me.btnBrowseReceiptTemplateFile})
        Me.tpPathesAndTemplates.Location = New System.Drawing.Point(4, 22)
        Me.tpPathesAndTemplates.Name = "tpPathesAndTemplates"
        Me.tpPathesAndTemplates.Size = New System.Drawing.Size(486, 390)
        Me.tpPathesAndTemplates.TabIndex = 3
        '
        'Label27
        '
        Me.Label27.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المسار الافتراضي للصور", "Pictures path")
        Me.Label27.Location = New System.Drawing.Point(358, 362)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(116, 15)
        Me.Label27.TabIndex = 92
        '
        'txtImagesPath
        '
        Me.txtImagesPath.ExtraDisAllowedChars = "*?""<>|"
        Me.txtImagesPath.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtImagesPath.Location = New System.Drawing.Point(38, 359)
        Me.txtImagesPath.Name = "txtImagesPath"
        Me.txtImagesPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtImagesPath.Size = New System.Drawing.Size(319, 21)
        Me.txtImagesPath.TabIndex = 90
        Me.txtImagesPath.Text = ""
        '
        'btnBrowseImagesDefaultPath
        '
        Me.btnBrowseImagesDefaultPath.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseImagesDefaultPath.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseImagesDefaultPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseImagesDefaultPath.Location = New System.Drawing.Point(7, 360)
        Me.btnBrowseImagesDefaultPath.Name = "btnBrowseImagesDefaultPath"
        Me.btnBrowseImagesDefaultPath.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseImagesDefaultPath.TabIndex = 96
        Me.btnBrowseImagesDefaultPath.TabStop = False
        '
        'grpLeases
        '
        Me.grpLeases.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الإيجار", "Lease")
        Me.grpLeases.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtRentReceiptTemplate, Me.btnBrowseRentReceiptTemplate, Me.EControlLabel2, Me.btnBrowseContractTemplateFile, Me.txtContractTemplateFile, Me.txtContractFilesPath, Me.Label2, Me.btnBrowseContractFilesPath, Me.Label1})
        Me.grpLeases.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.grpLeases.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.grpLeases.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpLeases.Location = New System.Drawing.Point(5, 2)
        Me.grpLeases.Name = "grpLeases"
        Me.grpLeases.NoCriteriaValue = 100
        Me.grpLeases.Size = New System.Drawing.Size(476, 94)
        Me.grpLeases.TabIndex = 116
        Me.grpLeases.TabStop = False
        '
        'txtRentReceiptTemplate
        '
        Me.txtRentReceiptTemplate.ExtraDisAllowedChars = "*?""<>|"
        Me.txtRentReceiptTemplate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtRentReceiptTemplate.Location = New System.Drawing.Point(32, 65)
        Me.txtRentReceiptTemplate.Name = "txtRentReceiptTemplate"
        Me.txtRentReceiptTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRentReceiptTemplate.Size = New System.Drawing.Size(319, 21)
        Me.txtRentReceiptTemplate.TabIndex = 104
        Me.txtRentReceiptTemplate.Text = ""
        '
        'btnBrowseRentReceiptTemplate
        '
        Me.btnBrowseRentReceiptTemplate.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseRentReceiptTemplate.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseRentReceiptTemplate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseRentReceiptTemplate.Location = New System.Drawing.Point(3, 66)
        Me.btnBrowseRentReceiptTemplate.Name = "btnBrowseRentReceiptTemplate"
        Me.btnBrowseRentReceiptTemplate.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseRentReceiptTemplate.TabIndex = 114
        Me.btnBrowseRentReceiptTemplate.TabStop = False
        '
        'EControlLabel2
        '
        Me.EControlLabel2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قالب وصل الإيجار", "Rent receipt template")
        Me.EControlLabel2.Location = New System.Drawing.Point(349, 66)
        Me.EControlLabel2.Name = "EControlLabel2"
        Me.EControlLabel2.Size = New System.Drawing.Size(119, 16)
        Me.EControlLabel2.TabIndex = 106
        '
        'btnBrowseContractTemplateFile
        '
        Me.btnBrowseContractTemplateFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseContractTemplateFile.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseContractTemplateFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseContractTemplateFile.Location = New System.Drawing.Point(3, 16)
        Me.btnBrowseContractTemplateFile.Name = "btnBrowseContractTemplateFile"
        Me.btnBrowseContractTemplateFile.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseContractTemplateFile.TabIndex = 95
        Me.btnBrowseContractTemplateFile.TabStop = False
        '
        'txtContractTemplateFile
        '
        Me.txtContractTemplateFile.ExtraDisAllowedChars = "*?""<>|"
        Me.txtContractTemplateFile.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtContractTemplateFile.Location = New System.Drawing.Point(32, 15)
        Me.txtContractTemplateFile.Name = "txtContractTemplateFile"
        Me.txtContractTemplateFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtContractTemplateFile.Size = New System.Drawing.Size(319, 21)
        Me.txtContractTemplateFile.TabIndex = 84
        Me.txtContractTemplateFile.Text = ""
        '
        'txtContractFilesPath
        '
        Me.txtContractFilesPath.ExtraDisAllowedChars = "*?""<>|"
        Me.txtContractFilesPath.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtContractFilesPath.Location = New System.Drawing.Point(32, 40)
        Me.txtContractFilesPath.Name = "txtContractFilesPath"
        Me.txtContractFilesPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtContractFilesPath.Size = New System.Drawing.Size(319, 21)
        Me.txtContractFilesPath.TabIndex = 86
        Me.txtContractFilesPath.Text = ""
        '
        'Label2
        '
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مسار عقود الإيجار", "Leases path")
        Me.Label2.Location = New System.Drawing.Point(352, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 16)
        Me.Label2.TabIndex = 88
        '
        'btnBrowseContractFilesPath
        '
        Me.btnBrowseContractFilesPath.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseContractFilesPath.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseContractFilesPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseContractFilesPath.Location = New System.Drawing.Point(3, 41)
        Me.btnBrowseContractFilesPath.Name = "btnBrowseContractFilesPath"
        Me.btnBrowseContractFilesPath.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseContractFilesPath.TabIndex = 94
        Me.btnBrowseContractFilesPath.TabStop = False
        '
        'Label1
        '
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قالب عقد الإيجار", "Lease template")
        Me.Label1.Location = New System.Drawing.Point(351, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 16)
        Me.Label1.TabIndex = 91
        '
        'grpSellContracts
        '
        Me.grpSellContracts.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البيع", "Sell")
        Me.grpSellContracts.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnBrowseSellContractTemplateFile, Me.txtSellContractTemplateFile, Me.txtSellContractFilesPath, Me.EControlLabel8, Me.EControlLabel6, Me.btnBrowseSellContractFilesPath, Me.txtSellReceiptTemplate, Me.EControlLabel1, Me.btnBrowseSellReceiptTemplate})
        Me.grpSellContracts.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.grpSellContracts.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.grpSellContracts.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpSellContracts.Location = New System.Drawing.Point(5, 95)
        Me.grpSellContracts.Name = "grpSellContracts"
        Me.grpSellContracts.NoCriteriaValue = 100
        Me.grpSellContracts.Size = New System.Drawing.Size(476, 95)
        Me.grpSellContracts.TabIndex = 117
        Me.grpSellContracts.TabStop = False
        '
        'btnBrowseSellContractTemplateFile
        '
        Me.btnBrowseSellContractTemplateFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseSellContractTemplateFile.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseSellContractTemplateFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseSellContractTemplateFile.Location = New System.Drawing.Point(2, 17)
        Me.btnBrowseSellContractTemplateFile.Name = "btnBrowseSellContractTemplateFile"
        Me.btnBrowseSellContractTemplateFile.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseSellContractTemplateFile.TabIndex = 95
        Me.btnBrowseSellContractTemplateFile.TabStop = False
        '
        'txtSellContractTemplateFile
        '
        Me.txtSellContractTemplateFile.ExtraDisAllowedChars = "*?""<>|"
        Me.txtSellContractTemplateFile.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSellContractTemplateFile.Location = New System.Drawing.Point(32, 16)
        Me.txtSellContractTemplateFile.Name = "txtSellContractTemplateFile"
        Me.txtSellContractTemplateFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSellContractTemplateFile.Size = New System.Drawing.Size(319, 21)
        Me.txtSellContractTemplateFile.TabIndex = 84
        Me.txtSellContractTemplateFile.Text = ""
        '
        'txtSellContractFilesPath
        '
        Me.txtSellContractFilesPath.ExtraDisAllowedChars = "*?""<>|"
        Me.txtSellContractFilesPath.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSellContractFilesPath.Location = New System.Drawing.Point(32, 40)
        Me.txtSellContractFilesPath.Name = "txtSellContractFilesPath"
        Me.txtSellContractFilesPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSellContractFilesPath.Size = New System.Drawing.Size(319, 21)
        Me.txtSellContractFilesPath.TabIndex = 86
        Me.txtSellContractFilesPath.Text = ""
        '
        'EControlLabel8
        '
        Me.EControlLabel8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قالب عقد البيع", "Sell contract template")
        Me.EControlLabel8.Location = New System.Drawing.Point(351, 19)
        Me.EControlLabel8.Name = "EControlLabel8"
        Me.EControlLabel8.Size = New System.Drawing.Size(118, 16)
        Me.EControlLabel8.TabIndex = 91
        '
        'EControlLabel6
        '
        Me.EControlLabel6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مسار عقود البيع", "Sell contracts path")
        Me.EControlLabel6.Location = New System.Drawing.Point(351, 44)
        Me.EControlLabel6.Name = "EControlLabel6"
        Me.EControlLabel6.Size = New System.Drawing.Size(117, 16)
        Me.EControlLabel6.TabIndex = 88
        '
        'btnBrowseSellContractFilesPath
        '
        Me.btnBrowseSellContractFilesPath.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseSellContractFilesPath.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseSellContractFilesPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseSellContractFilesPath.Location = New System.Drawing.Point(2, 42)
        Me.btnBrowseSellContractFilesPath.Name = "btnBrowseSellContractFilesPath"
        Me.btnBrowseSellContractFilesPath.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseSellContractFilesPath.TabIndex = 94
        Me.btnBrowseSellContractFilesPath.TabStop = False
        '
        'grpAlienatons
        '
        Me.grpAlienatons.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("التنازل", "Alienation")
        Me.grpAlienatons.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtAlienationFilesPath, Me.Label21, Me.Label20, Me.btnBrowseAlienationTemplateFile, Me.btnBrowseAlienationFilesPath, Me.txtAlienationTemplateFile})
        Me.grpAlienatons.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.grpAlienatons.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.grpAlienatons.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpAlienatons.Location = New System.Drawing.Point(5, 258)
        Me.grpAlienatons.Name = "grpAlienatons"
        Me.grpAlienatons.NoCriteriaValue = 100
        Me.grpAlienatons.Size = New System.Drawing.Size(476, 67)
        Me.grpAlienatons.TabIndex = 118
        Me.grpAlienatons.TabStop = False
        '
        'txtAlienationFilesPath
        '
        Me.txtAlienationFilesPath.ExtraDisAllowedChars = "*?""<>|"
        Me.txtAlienationFilesPath.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtAlienationFilesPath.Location = New System.Drawing.Point(33, 38)
        Me.txtAlienationFilesPath.Name = "txtAlienationFilesPath"
        Me.txtAlienationFilesPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAlienationFilesPath.Size = New System.Drawing.Size(319, 21)
        Me.txtAlienationFilesPath.TabIndex = 110
        Me.txtAlienationFilesPath.Text = ""
        '
        'Label21
        '
        Me.Label21.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مسار ملفات التنازل", "Alienation path")
        Me.Label21.Location = New System.Drawing.Point(357, 42)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(112, 16)
        Me.Label21.TabIndex = 109
        '
        'Label20
        '
        Me.Label20.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قالب سند التنازل", "Alienation template")
        Me.Label20.Location = New System.Drawing.Point(354, 17)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 16)
        Me.Label20.TabIndex = 107
        '
        'btnBrowseAlienationTemplateFile
        '
        Me.btnBrowseAlienationTemplateFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseAlienationTemplateFile.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseAlienationTemplateFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseAlienationTemplateFile.Location = New System.Drawing.Point(3, 15)
        Me.btnBrowseAlienationTemplateFile.Name = "btnBrowseAlienationTemplateFile"
        Me.btnBrowseAlienationTemplateFile.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseAlienationTemplateFile.TabIndex = 113
        Me.btnBrowseAlienationTemplateFile.TabStop = False
        '
        'btnBrowseAlienationFilesPath
        '
        Me.btnBrowseAlienationFilesPath.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseAlienationFilesPath.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseAlienationFilesPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseAlienationFilesPath.Location = New System.Drawing.Point(3, 39)
        Me.btnBrowseAlienationFilesPath.Name = "btnBrowseAlienationFilesPath"
        Me.btnBrowseAlienationFilesPath.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseAlienationFilesPath.TabIndex = 111
        Me.btnBrowseAlienationFilesPath.TabStop = False
        '
        'txtAlienationTemplateFile
        '
        Me.txtAlienationTemplateFile.ExtraDisAllowedChars = "*?""<>|"
        Me.txtAlienationTemplateFile.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtAlienationTemplateFile.Location = New System.Drawing.Point(33, 14)
        Me.txtAlienationTemplateFile.Name = "txtAlienationTemplateFile"
        Me.txtAlienationTemplateFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAlienationTemplateFile.Size = New System.Drawing.Size(319, 21)
        Me.txtAlienationTemplateFile.TabIndex = 103
        Me.txtAlienationTemplateFile.Text = ""
        '
        'grpDatabase
        '
        Me.grpDatabase.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قواعد البيانات", "Database")
        Me.grpDatabase.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnBrowseDatabasesBackupPath, Me.btnBrowseNewDatabasesPath, Me.txtDatabasesBackupPath, Me.txtNewDatabasesPath, Me.Label9, Me.Label10})
        Me.grpDatabase.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.grpDatabase.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.grpDatabase.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpDatabase.Location = New System.Drawing.Point(4, 189)
        Me.grpDatabase.Name = "grpDatabase"
        Me.grpDatabase.NoCriteriaValue = 100
        Me.grpDatabase.Size = New System.Drawing.Size(476, 70)
        Me.grpDatabase.TabIndex = 119
        Me.grpDatabase.TabStop = False
        '
        'btnBrowseDatabasesBackupPath
        '
        Me.btnBrowseDatabasesBackupPath.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseDatabasesBackupPath.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseDatabasesBackupPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseDatabasesBackupPath.Location = New System.Drawing.Point(2, 43)
        Me.btnBrowseDatabasesBackupPath.Name = "btnBrowseDatabasesBackupPath"
        Me.btnBrowseDatabasesBackupPath.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseDatabasesBackupPath.TabIndex = 97
        Me.btnBrowseDatabasesBackupPath.TabStop = False
        '
        'btnBrowseNewDatabasesPath
        '
        Me.btnBrowseNewDatabasesPath.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseNewDatabasesPath.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseNewDatabasesPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseNewDatabasesPath.Location = New System.Drawing.Point(2, 19)
        Me.btnBrowseNewDatabasesPath.Name = "btnBrowseNewDatabasesPath"
        Me.btnBrowseNewDatabasesPath.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseNewDatabasesPath.TabIndex = 98
        Me.btnBrowseNewDatabasesPath.TabStop = False
        '
        'txtDatabasesBackupPath
        '
        Me.txtDatabasesBackupPath.ExtraDisAllowedChars = "*?""<>|"
        Me.txtDatabasesBackupPath.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtDatabasesBackupPath.Location = New System.Drawing.Point(33, 41)
        Me.txtDatabasesBackupPath.Name = "txtDatabasesBackupPath"
        Me.txtDatabasesBackupPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatabasesBackupPath.Size = New System.Drawing.Size(319, 21)
        Me.txtDatabasesBackupPath.TabIndex = 89
        Me.txtDatabasesBackupPath.Text = ""
        '
        'txtNewDatabasesPath
        '
        Me.txtNewDatabasesPath.ExtraDisAllowedChars = "*?""<>|"
        Me.txtNewDatabasesPath.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtNewDatabasesPath.Location = New System.Drawing.Point(33, 17)
        Me.txtNewDatabasesPath.Name = "txtNewDatabasesPath"
        Me.txtNewDatabasesPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNewDatabasesPath.Size = New System.Drawing.Size(319, 21)
        Me.txtNewDatabasesPath.TabIndex = 85
        Me.txtNewDatabasesPath.Text = ""
        '
        'Label9
        '
        Me.Label9.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مسار قواعد البيانات", "Database path")
        Me.Label9.Location = New System.Drawing.Point(352, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(114, 15)
        Me.Label9.TabIndex = 87
        '
        'Label10
        '
        Me.Label10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مسار االنسخ الاحتياطية", "Backup path")
        Me.Label10.Location = New System.Drawing.Point(349, 45)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 15)
        Me.Label10.TabIndex = 93
        '
        'tpReportPicture
        '
        Me.tpReportPicture.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("صورة ترويسة التقرير", "Report Header Picture")
        Me.tpReportPicture.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label14, Me.pnlPicture, Me.btnBrowseReportPicture, Me.cboReportPictureAlignment, Me.cboReportPictureViewMode, Me.chkDisplayReportPicture, Me.Label13, Me.gidReportPictureID, Me.grpReportPictureDimension, Me.Label5, Me.dbReportPicture, Me.GroupBox1})
        Me.tpReportPicture.Location = New System.Drawing.Point(4, 22)
        Me.tpReportPicture.Name = "tpReportPicture"
        Me.tpReportPicture.Size = New System.Drawing.Size(486, 390)
        Me.tpReportPicture.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(237, 272)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(2, 112)
        Me.Label14.TabIndex = 91
        '
        'pnlPicture
        '
        Me.pnlPicture.AutoScroll = True
        Me.pnlPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPicture.Controls.AddRange(New System.Windows.Forms.Control() {Me.picPicture})
        Me.pnlPicture.Location = New System.Drawing.Point(9, 66)
        Me.pnlPicture.Name = "pnlPicture"
        Me.pnlPicture.Size = New System.Drawing.Size(463, 202)
        Me.pnlPicture.TabIndex = 92
        '
        'picPicture
        '
        Me.picPicture.Name = "picPicture"
        Me.picPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPicture.TabIndex = 93
        Me.picPicture.TabStop = False
        '
        'btnBrowseReportPicture
        '
        Me.btnBrowseReportPicture.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("استعراض...", "Browse...")
        Me.btnBrowseReportPicture.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseReportPicture.Enabled = False
        Me.btnBrowseReportPicture.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseReportPicture.Location = New System.Drawing.Point(399, 37)
        Me.btnBrowseReportPicture.Name = "btnBrowseReportPicture"
        Me.btnBrowseReportPicture.TabIndex = 89
        Me.btnBrowseReportPicture.TabStop = False
        '
        'cboReportPictureAlignment
        '
        Me.cboReportPictureAlignment.BoundColumnName = "Alignment"
        Me.cboReportPictureAlignment.DataBinder = Me.dbReportPicture
        Me.cboReportPictureAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportPictureAlignment.Enabled = False
        Me.cboReportPictureAlignment.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("وسط", "Center")), New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("يمين", "Right")), New SharedLibrary.eComboBox.ValueItem(2, New SharedLibrary.SharedLibraryShared.DualStrings("يسار", "Left")), New SharedLibrary.eComboBox.ValueItem(3, New SharedLibrary.SharedLibraryShared.DualStrings("تخصيص...", "Customize..."))})
        Me.cboReportPictureAlignment.ItemsIndexOffset = 0
        Me.cboReportPictureAlignment.Location = New System.Drawing.Point(21, 282)
        Me.cboReportPictureAlignment.Name = "cboReportPictureAlignment"
        Me.cboReportPictureAlignment.Size = New System.Drawing.Size(132, 21)
        Me.cboReportPictureAlignment.TabIndex = 86
        '
        'dbReportPicture
        '
        Me.dbReportPicture.AutoInitialize = False
        Me.dbReportPicture.ContainerForm = Me
        Me.dbReportPicture.DislpayCloseMessage = False
        Me.dbReportPicture.DisplaySearch = False
        Me.dbReportPicture.IndexColumnName = ""
        Me.dbReportPicture.Location = New System.Drawing.Point(68, 31)
        Me.dbReportPicture.Name = "dbReportPicture"
        Me.dbReportPicture.SelectStatment = "SELECT * FROM RCON0RHR"
        Me.dbReportPicture.Size = New System.Drawing.Size(54, 30)
        Me.dbReportPicture.TabIndex = 55
        Me.dbReportPicture.TabStop = False
        Me.dbReportPicture.Visible = False
        '
        'cboReportPictureViewMode
        '
        Me.cboReportPictureViewMode.BoundColumnName = "ViewMode"
        Me.cboReportPictureViewMode.DataBinder = Me.dbReportPicture
        Me.cboReportPictureViewMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportPictureViewMode.Enabled = False
        Me.cboReportPictureViewMode.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("تملأ عرض التقرير", "Fit report width")), New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("الحجم الأصلي", "Actual size")), New SharedLibrary.eComboBox.ValueItem(2, New SharedLibrary.SharedLibraryShared.DualStrings("تخصيص...", "Customize..."))})
        Me.cboReportPictureViewMode.ItemsIndexOffset = 0
        Me.cboReportPictureViewMode.Location = New System.Drawing.Point(260, 282)
        Me.cboReportPictureViewMode.Name = "cboReportPictureViewMode"
        Me.cboReportPictureViewMode.Size = New System.Drawing.Size(133, 21)
        Me.cboReportPictureViewMode.TabIndex = 85
        '
        'chkDisplayReportPicture
        '
        Me.chkDisplayReportPicture.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إظهار صورة الترويسة", "Show header picture")
        Me.chkDisplayReportPicture.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.chkDisplayReportPicture.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.chkDisplayReportPicture.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkDisplayReportPicture.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.chkDisplayReportPicture.Location = New System.Drawing.Point(343, 9)
        Me.chkDisplayReportPicture.Name = "chkDisplayReportPicture"
        Me.chkDisplayReportPicture.Size = New System.Drawing.Size(131, 18)
        Me.chkDisplayReportPicture.TabIndex = 83
        '
        'Label13
        '
        Me.Label13.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("محاذاة الصورة", "Picture alignment")
        Me.Label13.Location = New System.Drawing.Point(153, 286)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 16)
        Me.Label13.TabIndex = 76
        '
        'gidReportPictureID
        '
        Me.gidReportPictureID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidReportPictureID.BoundColumnName = "ID"
        Me.gidReportPictureID.DataBinder = Me.dbReportPicture
        Me.gidReportPictureID.Location = New System.Drawing.Point(104, 152)
        Me.gidReportPictureID.Name = "gidReportPictureID"
        Me.gidReportPictureID.Size = New System.Drawing.Size(38, 16)
        Me.gidReportPictureID.TabIndex = 74
        Me.gidReportPictureID.Text = "ID"
        Me.gidReportPictureID.Visible = False
        '
        'grpReportPictureDimension
        '
        Me.grpReportPictureDimension.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موضع (مم)", "Position (mm)")
        Me.grpReportPictureDimension.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtReportPictureLeft, Me.Label11, Me.txtReportPictureTop, Me.Label12})
        Me.grpReportPictureDimension.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.grpReportPictureDimension.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.grpReportPictureDimension.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpReportPictureDimension.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.grpReportPictureDimension.Location = New System.Drawing.Point(22, 305)
        Me.grpReportPictureDimension.Name = "grpReportPictureDimension"
        Me.grpReportPictureDimension.NoCriteriaValue = 100
        Me.grpReportPictureDimension.Size = New System.Drawing.Size(134, 78)
        Me.grpReportPictureDimension.TabIndex = 73
        Me.grpReportPictureDimension.TabStop = False
        '
        'txtReportPictureLeft
        '
        Me.txtReportPictureLeft.BoundColumnName = "SpecificLeft"
        Me.txtReportPictureLeft.DataBinder = Me.dbReportPicture
        Me.txtReportPictureLeft.Enabled = False
        Me.txtReportPictureLeft.Location = New System.Drawing.Point(9, 17)
        Me.txtReportPictureLeft.Name = "txtReportPictureLeft"
        Me.txtReportPictureLeft.Size = New System.Drawing.Size(59, 21)
        Me.txtReportPictureLeft.TabIndex = 69
        Me.txtReportPictureLeft.Text = ""
        Me.txtReportPictureLeft.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'Label11
        '
        Me.Label11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("يسار", "Left")
        Me.Label11.Location = New System.Drawing.Point(78, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 18)
        Me.Label11.TabIndex = 70
        '
        'txtReportPictureTop
        '
        Me.txtReportPictureTop.BoundColumnName = "SpecificTop"
        Me.txtReportPictureTop.DataBinder = Me.dbReportPicture
        Me.txtReportPictureTop.Enabled = False
        Me.txtReportPictureTop.Location = New System.Drawing.Point(9, 46)
        Me.txtReportPictureTop.Name = "txtReportPictureTop"
        Me.txtReportPictureTop.Size = New System.Drawing.Size(59, 21)
        Me.txtReportPictureTop.TabIndex = 69
        Me.txtReportPictureTop.Text = ""
        Me.txtReportPictureTop.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'Label12
        '
        Me.Label12.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("أعلى", "Top")
        Me.Label12.Location = New System.Drawing.Point(80, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 18)
        Me.Label12.TabIndex = 70
        '
        'Label5
        '
        Me.Label5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إظهار الصورة", "Show picture")
        Me.Label5.Location = New System.Drawing.Point(397, 284)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 16)
        Me.Label5.TabIndex = 67
        '
        'GroupBox1
        '
        Me.GroupBox1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("أبعاد (مم)", "Dimensions (mm)")
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtReportPictureWidth, Me.Label15, Me.txtReportPictureHeight, Me.Label18})
        Me.GroupBox1.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.GroupBox1.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.GroupBox1.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(261, 305)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.NoCriteriaValue = 100
        Me.GroupBox1.Size = New System.Drawing.Size(134, 78)
        Me.GroupBox1.TabIndex = 73
        Me.GroupBox1.TabStop = False
        '
        'txtReportPictureWidth
        '
        Me.txtReportPictureWidth.BoundColumnName = "SpecificWidth"
        Me.txtReportPictureWidth.DataBinder = Me.dbReportPicture
        Me.txtReportPictureWidth.Enabled = False
        Me.txtReportPictureWidth.Location = New System.Drawing.Point(9, 17)
        Me.txtReportPictureWidth.Name = "txtReportPictureWidth"
        Me.txtReportPictureWidth.Size = New System.Drawing.Size(59, 21)
        Me.txtReportPictureWidth.TabIndex = 69
        Me.txtReportPictureWidth.Text = ""
        Me.txtReportPictureWidth.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'Label15
        '
        Me.Label15.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("طول", "Length")
        Me.Label15.Location = New System.Drawing.Point(84, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(41, 18)
        Me.Label15.TabIndex = 70
        '
        'txtReportPictureHeight
        '
        Me.txtReportPictureHeight.BoundColumnName = "SpecificHeight"
        Me.txtReportPictureHeight.DataBinder = Me.dbReportPicture
        Me.txtReportPictureHeight.Enabled = False
        Me.txtReportPictureHeight.Location = New System.Drawing.Point(9, 46)
        Me.txtReportPictureHeight.Name = "txtReportPictureHeight"
        Me.txtReportPictureHeight.Size = New System.Drawing.Size(59, 21)
        Me.txtReportPictureHeight.TabIndex = 69
        Me.txtReportPictureHeight.Text = ""
        Me.txtReportPictureHeight.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'Label18
        '
        Me.Label18.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عرض", "Width")
        Me.Label18.Location = New System.Drawing.Point(81, 45)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 18)
        Me.Label18.TabIndex = 70
        '
        'txtSellReceiptTemplate
        '
        Me.txtSellReceiptTemplate.ExtraDisAllowedChars = "*?""<>|"
        Me.txtSellReceiptTemplate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSellReceiptTemplate.Location = New System.Drawing.Point(33, 67)
        Me.txtSellReceiptTemplate.Name = "txtSellReceiptTemplate"
        Me.txtSellReceiptTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSellReceiptTemplate.Size = New System.Drawing.Size(319, 21)
        Me.txtSellReceiptTemplate.TabIndex = 86
        Me.txtSellReceiptTemplate.Text = ""
        '
        'EControlLabel1
        '
        Me.EControlLabel1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قالب وصل البيع", "Sell receipt template")
        Me.EControlLabel1.Location = New System.Drawing.Point(352, 69)
        Me.EControlLabel1.Name = "EControlLabel1"
        Me.EControlLabel1.Size = New System.Drawing.Size(117, 16)
        Me.EControlLabel1.TabIndex = 88
        '
        'btnBrowseSellReceiptTemplate
        '
        Me.btnBrowseSellReceiptTemplate.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseSellReceiptTemplate.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseSellReceiptTemplate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseSellReceiptTemplate.Location = New System.Drawing.Point(2, 67)
        Me.btnBrowseSellReceiptTemplate.Name = "btnBrowseSellReceiptTemplate"
        Me.btnBrowseSellReceiptTemplate.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseSellReceiptTemplate.TabIndex = 94
        Me.btnBrowseSellReceiptTemplate.TabStop = False
        '
        'EControlLabel3
        '
        Me.EControlLabel3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قالب سند القبض", "Receipt path")
        Me.EControlLabel3.Location = New System.Drawing.Point(358, 336)
        Me.EControlLabel3.Name = "EControlLabel3"
        Me.EControlLabel3.Size = New System.Drawing.Size(116, 15)
        Me.EControlLabel3.TabIndex = 92
        '
        'txtReceiptTemplate
        '
        Me.txtReceiptTemplate.ExtraDisAllowedChars = "*?""<>|"
        Me.txtReceiptTemplate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtReceiptTemplate.Location = New System.Drawing.Point(38, 335)
        Me.txtReceiptTemplate.Name = "txtReceiptTemplate"
        Me.txtReceiptTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtReceiptTemplate.Size = New System.Drawing.Size(319, 21)
        Me.txtReceiptTemplate.TabIndex = 90
        Me.txtReceiptTemplate.Text = ""
        '
        'btnBrowseReceiptTemplateFile
        '
        Me.btnBrowseReceiptTemplateFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseReceiptTemplateFile.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseReceiptTemplateFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseReceiptTemplateFile.Location = New System.Drawing.Point(7, 336)
        Me.btnBrowseReceiptTemplateFile.Name = "btnBrowseReceiptTemplateFile"
        Me.btnBrowseReceiptTemplateFile.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseReceiptTemplateFile.TabIndex = 96
        Me.btnBrowseReceiptTemplateFile.TabStop = False
        '
        'frmConstants
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الثوابت العامة", "Options")
        Me.ClientSize = New System.Drawing.Size(506, 463)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.tcMain, Me.Label4, Me.btnOK, Me.btnCancel})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConstants"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.tcMain.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.grpBackgroundImage.ResumeLayout(False)
        Me.tpPathesAndTemplates.ResumeLayout(False)
        Me.grpLeases.ResumeLayout(False)
        Me.grpSellContracts.ResumeLayout(False)
        Me.grpAlienatons.ResumeLayout(False)
        Me.grpDatabase.ResumeLayout(False)
        Me.tpReportPicture.ResumeLayout(False)
        Me.pnlPicture.ResumeLayout(False)
        Me.grpReportPictureDimension.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
