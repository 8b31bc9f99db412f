Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryUI
Imports SharedLibrary.eComboBox
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary
Imports System.Data.SqlClient


Partial Public Class frmContracts
    Inherits MRForm

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmContracts))
        Me.dbContracts = New SharedLibrary.DataBinder
        Me.ofdContract = New System.Windows.Forms.OpenFileDialog
        Me.tcContracts = New System.Windows.Forms.TabControl
        Me.tpgContract = New SharedLibrary.eTabPage
        Me.rbMain = New EvvaDor.RealtyBrowser
        Me.lblUsage = New SharedLibrary.eControlLabel
        Me.cboUsage = New EvvaDor.RealtyUsageComboBox
        Me.lblMonthlyRent = New System.Windows.Forms.Label
        Me.pnlCloseSaveButtons = New System.Windows.Forms.Panel
        Me.btnCommit = New EvvaDor.MRButton
        Me.btnCloseContract = New EvvaDor.MRButton
        Me.chkIsClosed = New SharedLibrary.eCheckBox
        Me.gidRCON0BLD_ID = New SharedLibrary.eGUIDBox
        Me.Label11 = New SharedLibrary.eControlLabel
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.lblOwnerName = New SharedLibrary.eControlLabel
        Me.gidID = New SharedLibrary.eGUIDBox
        Me.cboRCON0AGN_ID = New SharedLibrary.eComboBox
        Me.txtContractNo = New SharedLibrary.eTextBox
        Me.lblAgent = New System.Windows.Forms.LinkLabel
        Me.Label5 = New SharedLibrary.eControlLabel
        Me.lblToDate = New SharedLibrary.eControlLabel
        Me.lblFromDate = New SharedLibrary.eControlLabel
        Me.lblValue = New SharedLibrary.eControlLabel
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.txtToDate = New EvvaDor.DateBox
        Me.txtFromDate = New EvvaDor.DateBox
        Me.txtTheValue = New SharedLibrary.eTextBox
        Me.lblOwner = New System.Windows.Forms.LinkLabel
        Me.txtPeriod = New SharedLibrary.eTextBox
        Me.lblPeriod = New SharedLibrary.eControlLabel
        Me.pnlContractFile = New System.Windows.Forms.Panel
        Me.btnOpenContractFile = New EvvaDor.MRButton
        Me.ilFile = New System.Windows.Forms.ImageList(Me.components)
        Me.txtContractFilePath = New SharedLibrary.eTextBox
        Me.btnBuildContractFile = New EvvaDor.MRButton
        Me.btnBrowseContractFile = New EvvaDor.MRButton
        Me.Label6 = New SharedLibrary.eControlLabel
        Me.txtRemarks = New SharedLibrary.eTextBox
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.rtbContract = New EvvaDor.MRRichTextBox
        Me.lblOwnershipType = New SharedLibrary.eControlLabel
        Me.lblEmployee = New SharedLibrary.eControlLabel
        Me.cboEmployee = New SharedLibrary.eComboBox
        Me.cboOwnerShipType = New SharedLibrary.eComboBox
        Me.txtDelegate = New SharedLibrary.eTextBox
        Me.lblDelegation = New SharedLibrary.eControlLabel
        Me.tpgPayments = New SharedLibrary.eTabPage
        Me.chkPrintChecks = New SharedLibrary.eCheckBox
        Me.btnCommit2 = New EvvaDor.MRButton
        Me.btnOpenReceive = New EvvaDor.MRButton
        Me.dgPayments = New SharedLibrary.eDataGrid
        Me.btnPaymentsDistribution = New EvvaDor.MRButton
        Me.btnDeletePayments = New EvvaDor.MRButton
        Me.btnGenerateReceipts = New EvvaDor.MRButton
        Me.btnPrintReceipt = New EvvaDor.MRButton
        Me.tpAgentPicture = New SharedLibrary.eTabPage
        Me.pnlAgentPicture = New SharedLibrary.SLPictureViewer
        Me.picAgent = New System.Windows.Forms.PictureBox
        Me.pnlDialogButtons = New System.Windows.Forms.Panel
        Me.btnOK = New EvvaDor.MRButton
        Me.btnCancel = New EvvaDor.MRButton
        Me.pvAgent = New SharedLibrary.SLPictureViewer
        Me.tcContracts.SuspendLayout()
        Me.tpgContract.SuspendLayout()
        Me.pnlCloseSaveButtons.SuspendLayout()
        Me.pnlContractFile.SuspendLayout()
        Me.tpgPayments.SuspendLayout()
        CType(Me.dgPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAgentPicture.SuspendLayout()
        Me.pnlAgentPicture.SuspendLayout()
        Me.pnlDialogButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'dbContracts
        '
        Me.dbContracts.ContainerForm = Me
        Me.dbContracts.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbContracts.IsContiniousNavigatingAllowed = False
        Me.dbContracts.KeyColumnName = "ID"
        Me.dbContracts.Location = New System.Drawing.Point(0, 362)
        Me.dbContracts.Name = "dbContracts"
        Me.dbContracts.SelectStatment = "SELECT * FROM RDAT0CNT ORDER BY LEN(ContractNo), ContractNo"
        Me.dbContracts.Size = New System.Drawing.Size(458, 30)
        Me.dbContracts.TabIndex = 14
        Me.dbContracts.TabStop = False
        '
        'ofdContract
        '
        Me.ofdContract.Filter = "RTF (*.rtf)|*.rtf"
        Me.ofdContract.RestoreDirectory = True
        '
        'tcContracts
        '
        Me.tcContracts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tcContracts.Controls.AddRange(New System.Windows.Forms.Control() {Me.tpgContract, Me.tpgPayments, Me.tpAgentPicture})
        Me.tcContracts.Name = "tcContracts"
        Me.tcContracts.SelectedIndex = 0
        Me.tcContracts.Size = New System.Drawing.Size(458, 359)
        Me.tcContracts.TabIndex = 15
        '
        'tpgContract
        '
        Me.tpgContract.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العقد", "Contract")
        Me.tpgContract.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbMain, Me.lblUsage, Me.cboUsage, Me.lblMonthlyRent, Me.pnlCloseSaveButtons, Me.chkIsClosed, Me.gidRCON0BLD_ID, Me.Label11, Me.lblOwnerName, Me.gidID, Me.cboRCON0AGN_ID, Me.txtContractNo, Me.lblAgent, Me.Label5, Me.lblToDate, Me.lblFromDate, Me.lblValue, Me.Label1, Me.txtToDate, Me.txtFromDate, Me.txtTheValue, Me.lblOwner, Me.txtPeriod, Me.lblPeriod, Me.pnlContractFile, Me.txtRemarks, Me.Label2, Me.rtbContract, Me.lblOwnershipType, Me.lblEmployee, Me.cboEmployee, Me.cboOwnerShipType, Me.txtDelegate, Me.lblDelegation})
        Me.tpgContract.Location = New System.Drawing.Point(4, 22)
        Me.tpgContract.Name = "tpgContract"
        Me.tpgContract.Size = New System.Drawing.Size(450, 333)
        Me.tpgContract.TabIndex = 0
        '
        'rbMain
        '
        Me.rbMain.ContractID = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.rbMain.DeleteVisible = False
        Me.rbMain.Location = New System.Drawing.Point(235, 57)
        Me.rbMain.Name = "rbMain"
        Me.rbMain.OnlyFreeRealities = True
        Me.rbMain.Size = New System.Drawing.Size(146, 48)
        Me.rbMain.TabIndex = 62
        '
        'lblUsage
        '
        Me.lblUsage.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الاستخدام", "Usage")
        Me.lblUsage.Location = New System.Drawing.Point(384, 173)
        Me.lblUsage.Name = "lblUsage"
        Me.lblUsage.Size = New System.Drawing.Size(59, 15)
        Me.lblUsage.TabIndex = 61
        '
        'cboUsage
        '
        Me.cboUsage.BoundColumnName = "RCON0USE_ID"
        Me.cboUsage.DataBinder = Me.dbContracts
        Me.cboUsage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUsage.Location = New System.Drawing.Point(256, 172)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(125, 21)
        Me.cboUsage.TabIndex = 60
        '
        'lblMonthlyRent
        '
        Me.lblMonthlyRent.Location = New System.Drawing.Point(172, 143)
        Me.lblMonthlyRent.Name = "lblMonthlyRent"
        Me.lblMonthlyRent.Size = New System.Drawing.Size(122, 19)
        Me.lblMonthlyRent.TabIndex = 59
        Me.lblMonthlyRent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCloseSaveButtons
        '
        Me.pnlCloseSaveButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCloseSaveButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnCommit, Me.btnCloseContract})
        Me.pnlCloseSaveButtons.Location = New System.Drawing.Point(127, 296)
        Me.pnlCloseSaveButtons.Name = "pnlCloseSaveButtons"
        Me.pnlCloseSaveButtons.Size = New System.Drawing.Size(173, 28)
        Me.pnlCloseSaveButtons.TabIndex = 50
        '
        'btnCommit
        '
        Me.btnCommit.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حفظ", "Save")
        Me.btnCommit.Location = New System.Drawing.Point(12, 3)
        Me.btnCommit.Name = "btnCommit"
        Me.btnCommit.TabIndex = 49
        Me.btnCommit.Visible = False
        '
        'btnCloseContract
        '
        Me.btnCloseContract.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إغلاق العقد", "Close")
        Me.btnCloseContract.Location = New System.Drawing.Point(98, 3)
        Me.btnCloseContract.Name = "btnCloseContract"
        Me.btnCloseContract.TabIndex = 49
        '
        'chkIsClosed
        '
        Me.chkIsClosed.BackColor = System.Drawing.SystemColors.Info
        Me.chkIsClosed.BoundColumnName = "IsClosed"
        Me.chkIsClosed.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مغلق؟", Nothing)
        Me.chkIsClosed.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.chkIsClosed.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.chkIsClosed.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkIsClosed.DataBinder = Me.dbContracts
        Me.chkIsClosed.Location = New System.Drawing.Point(7, 336)
        Me.chkIsClosed.Name = "chkIsClosed"
        Me.chkIsClosed.Size = New System.Drawing.Size(62, 18)
        Me.chkIsClosed.TabIndex = 57
        Me.chkIsClosed.Visible = False
        '
        'gidRCON0BLD_ID
        '
        Me.gidRCON0BLD_ID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidRCON0BLD_ID.BoundColumnName = "RCON0BLD_ID"
        Me.gidRCON0BLD_ID.DataBinder = Me.dbContracts
        Me.gidRCON0BLD_ID.Location = New System.Drawing.Point(173, 10)
        Me.gidRCON0BLD_ID.Name = "gidRCON0BLD_ID"
        Me.gidRCON0BLD_ID.Size = New System.Drawing.Size(82, 16)
        Me.gidRCON0BLD_ID.TabIndex = 56
        Me.gidRCON0BLD_ID.Text = "RCON0BLD_ID"
        Me.gidRCON0BLD_ID.Visible = False
        '
        'Label11
        '
        Me.Label11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label11.Image = CType(resources.GetObject("Label11.Image"), System.Drawing.Bitmap)
        Me.Label11.ImageIndex = 0
        Me.Label11.ImageList = Me.ilMain
        Me.Label11.Location = New System.Drawing.Point(9, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 32)
        Me.Label11.TabIndex = 55
        '
        'ilMain
        '
        Me.ilMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilMain.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.TransparentColor = System.Drawing.Color.Transparent
        '
        'lblOwnerName
        '
        Me.lblOwnerName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOwnerName.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblOwnerName.Location = New System.Drawing.Point(232, 27)
        Me.lblOwnerName.Name = "lblOwnerName"
        Me.lblOwnerName.Size = New System.Drawing.Size(149, 20)
        Me.lblOwnerName.TabIndex = 52
        '
        'gidID
        '
        Me.gidID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidID.BoundColumnName = "ID"
        Me.gidID.DataBinder = Me.dbContracts
        Me.gidID.Location = New System.Drawing.Point(10, 60)
        Me.gidID.Name = "gidID"
        Me.gidID.Size = New System.Drawing.Size(20, 18)
        Me.gidID.TabIndex = 51
        Me.gidID.Text = "ID"
        Me.gidID.Visible = False
        '
        'cboRCON0AGN_ID
        '
        Me.cboRCON0AGN_ID.BoundColumnName = "RCON0AGN_ID"
        Me.cboRCON0AGN_ID.ColumnWidths = "0;30;200"
        Me.cboRCON0AGN_ID.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.cboRCON0AGN_ID.DataBinder = Me.dbContracts
        Me.cboRCON0AGN_ID.DisplayMember = "NameA"
        Me.cboRCON0AGN_ID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboRCON0AGN_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRCON0AGN_ID.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.cboRCON0AGN_ID.Location = New System.Drawing.Point(230, 113)
        Me.cboRCON0AGN_ID.Name = "cboRCON0AGN_ID"
        Me.cboRCON0AGN_ID.RowSource = "SELECT ID, Code, NameA From RCON0AGN WHERE IsOwner = 0 AND IsSpendDestination = " & _
        "0 ORDER BY NameA"
        Me.cboRCON0AGN_ID.Size = New System.Drawing.Size(151, 22)
        Me.cboRCON0AGN_ID.TabIndex = 48
        Me.cboRCON0AGN_ID.TreatEnterAsTab = True
        Me.cboRCON0AGN_ID.ValueMember = "ID"
        '
        'txtContractNo
        '
        Me.txtContractNo.BoundColumnName = "ContractNo"
        Me.txtContractNo.DataBinder = Me.dbContracts
        Me.txtContractNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtContractNo.Location = New System.Drawing.Point(68, 27)
        Me.txtContractNo.Name = "txtContractNo"
        Me.txtContractNo.Size = New System.Drawing.Size(78, 21)
        Me.txtContractNo.TabIndex = 46
        Me.txtContractNo.Text = ""
        Me.txtContractNo.TreatEnterAsTab = True
        '
        'lblAgent
        '
        Me.lblAgent.Location = New System.Drawing.Point(381, 113)
        Me.lblAgent.Name = "lblAgent"
        Me.lblAgent.Size = New System.Drawing.Size(64, 21)
        Me.lblAgent.TabIndex = 44
        '
        'Label5
        '
        Me.Label5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم العقد", "Contract No.")
        Me.Label5.CausesValidation = False
        Me.Label5.Location = New System.Drawing.Point(145, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 16)
        Me.Label5.TabIndex = 42
        '
        'lblToDate
        '
        Me.lblToDate.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلى تاريخ", "To date")
        Me.lblToDate.Location = New System.Drawing.Point(146, 87)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(67, 16)
        Me.lblToDate.TabIndex = 41
        '
        'lblFromDate
        '
        Me.lblFromDate.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("من تاريخ", "From date")
        Me.lblFromDate.Location = New System.Drawing.Point(147, 58)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(66, 16)
        Me.lblFromDate.TabIndex = 40
        '
        'lblValue
        '
        Me.lblValue.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قيمة الإيجار", "Lease value")
        Me.lblValue.Location = New System.Drawing.Point(382, 145)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(63, 16)
        Me.lblValue.TabIndex = 39
        '
        'Label1
        '
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العقار", "Realty")
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(389, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 38
        '
        'txtToDate
        '
        Me.txtToDate.BoundColumnName = "ToDate"
        Me.txtToDate.DataBinder = Me.dbContracts
        Me.txtToDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtToDate.Location = New System.Drawing.Point(22, 84)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.Size = New System.Drawing.Size(124, 21)
        Me.txtToDate.TabIndex = 36
        Me.txtToDate.Text = ""
        Me.txtToDate.TreatEnterAsTab = True
        '
        'txtFromDate
        '
        Me.txtFromDate.BoundColumnName = "FromDate"
        Me.txtFromDate.DataBinder = Me.dbContracts
        Me.txtFromDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFromDate.Location = New System.Drawing.Point(22, 56)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.Size = New System.Drawing.Size(124, 21)
        Me.txtFromDate.TabIndex = 35
        Me.txtFromDate.Text = ""
        Me.txtFromDate.TreatEnterAsTab = True
        '
        'txtTheValue
        '
        Me.txtTheValue.BoundColumnName = "TheValue"
        Me.txtTheValue.DataBinder = Me.dbContracts
        Me.txtTheValue.ExtraDisAllowedChars = "+-"
        Me.txtTheValue.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtTheValue.Location = New System.Drawing.Point(297, 142)
        Me.txtTheValue.Name = "txtTheValue"
        Me.txtTheValue.Size = New System.Drawing.Size(84, 21)
        Me.txtTheValue.TabIndex = 34
        Me.txtTheValue.Text = ""
        Me.txtTheValue.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        Me.txtTheValue.TreatEnterAsTab = True
        '
        'lblOwner
        '
        Me.lblOwner.Location = New System.Drawing.Point(381, 25)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(65, 21)
        Me.lblOwner.TabIndex = 42
        '
        'txtPeriod
        '
        Me.txtPeriod.AutoSize = False
        Me.txtPeriod.BoundColumnName = "Period"
        Me.txtPeriod.DataBinder = Me.dbContracts
        Me.txtPeriod.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPeriod.Location = New System.Drawing.Point(22, 113)
        Me.txtPeriod.Multiline = True
        Me.txtPeriod.Name = "txtPeriod"
        Me.txtPeriod.Size = New System.Drawing.Size(124, 51)
        Me.txtPeriod.TabIndex = 34
        Me.txtPeriod.Text = ""
        Me.txtPeriod.TreatEnterAsTab = True
        '
        'lblPeriod
        '
        Me.lblPeriod.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مدة العقد", "Period")
        Me.lblPeriod.Location = New System.Drawing.Point(151, 114)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(62, 16)
        Me.lblPeriod.TabIndex = 39
        '
        'pnlContractFile
        '
        Me.pnlContractFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlContractFile.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOpenContractFile, Me.txtContractFilePath, Me.btnBuildContractFile, Me.btnBrowseContractFile, Me.Label6})
        Me.pnlContractFile.Location = New System.Drawing.Point(19, 256)
        Me.pnlContractFile.Name = "pnlContractFile"
        Me.pnlContractFile.Size = New System.Drawing.Size(431, 69)
        Me.pnlContractFile.TabIndex = 58
        '
        'btnOpenContractFile
        '
        Me.btnOpenContractFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.btnOpenContractFile.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.btnOpenContractFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnOpenContractFile.Image = CType(resources.GetObject("btnOpenContractFile.Image"), System.Drawing.Bitmap)
        Me.btnOpenContractFile.ImageIndex = 0
        Me.btnOpenContractFile.ImageList = Me.ilFile
        Me.btnOpenContractFile.Location = New System.Drawing.Point(4, 6)
        Me.btnOpenContractFile.Name = "btnOpenContractFile"
        Me.btnOpenContractFile.Size = New System.Drawing.Size(25, 20)
        Me.btnOpenContractFile.TabIndex = 45
        '
        'ilFile
        '
        Me.ilFile.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilFile.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilFile.ImageStream = CType(resources.GetObject("ilFile.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilFile.TransparentColor = System.Drawing.Color.Transparent
        '
        'txtContractFilePath
        '
        Me.txtContractFilePath.BoundColumnName = "ContractFilePath"
        Me.txtContractFilePath.DataBinder = Me.dbContracts
        Me.txtContractFilePath.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtContractFilePath.Location = New System.Drawing.Point(56, 6)
        Me.txtContractFilePath.Name = "txtContractFilePath"
        Me.txtContractFilePath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtContractFilePath.Size = New System.Drawing.Size(307, 21)
        Me.txtContractFilePath.TabIndex = 37
        Me.txtContractFilePath.Text = ""
        Me.txtContractFilePath.TreatEnterAsTab = True
        '
        'btnBuildContractFile
        '
        Me.btnBuildContractFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBuildContractFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إنشاء الملف", "Create File")
        Me.btnBuildContractFile.Location = New System.Drawing.Point(293, 43)
        Me.btnBuildContractFile.Name = "btnBuildContractFile"
        Me.btnBuildContractFile.TabIndex = 49
        '
        'btnBrowseContractFile
        '
        Me.btnBrowseContractFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseContractFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseContractFile.Location = New System.Drawing.Point(30, 6)
        Me.btnBrowseContractFile.Name = "btnBrowseContractFile"
        Me.btnBrowseContractFile.Size = New System.Drawing.Size(25, 20)
        Me.btnBrowseContractFile.TabIndex = 45
        '
        'Label6
        '
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("ملف العقد", "Contract file")
        Me.Label6.Location = New System.Drawing.Point(369, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 16)
        Me.Label6.TabIndex = 43
        '
        'txtRemarks
        '
        Me.txtRemarks.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtRemarks.BoundColumnName = "Remarks"
        Me.txtRemarks.DataBinder = Me.dbContracts
        Me.txtRemarks.ExtraDisAllowedChars = "+-"
        Me.txtRemarks.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtRemarks.Location = New System.Drawing.Point(21, 232)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(360, 21)
        Me.txtRemarks.TabIndex = 34
        Me.txtRemarks.Text = ""
        Me.txtRemarks.TreatEnterAsTab = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("ملاحظات", "Remarks")
        Me.Label2.Location = New System.Drawing.Point(378, 234)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 16)
        Me.Label2.TabIndex = 39
        '
        'rtbContract
        '
        Me.rtbContract.BackColor = System.Drawing.SystemColors.Info
        Me.rtbContract.Location = New System.Drawing.Point(245, 340)
        Me.rtbContract.Name = "rtbContract"
        Me.rtbContract.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtbContract.ShowSelectionMargin = True
        Me.rtbContract.Size = New System.Drawing.Size(1925, 40)
        Me.rtbContract.TabIndex = 53
        Me.rtbContract.Text = ""
        Me.rtbContract.Visible = False
        '
        'lblOwnershipType
        '
        Me.lblOwnershipType.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("نوع الملكية", "Ownership")
        Me.lblOwnershipType.Location = New System.Drawing.Point(146, 175)
        Me.lblOwnershipType.Name = "lblOwnershipType"
        Me.lblOwnershipType.Size = New System.Drawing.Size(63, 16)
        Me.lblOwnershipType.TabIndex = 39
        Me.lblOwnershipType.Visible = False
        '
        'lblEmployee
        '
        Me.lblEmployee.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الموظف", "Employee")
        Me.lblEmployee.Location = New System.Drawing.Point(384, 204)
        Me.lblEmployee.Name = "lblEmployee"
        Me.lblEmployee.Size = New System.Drawing.Size(59, 16)
        Me.lblEmployee.TabIndex = 61
        '
        'cboEmployee
        '
        Me.cboEmployee.BoundColumnName = "RCON0EMP_ID"
        Me.cboEmployee.DataBinder = Me.dbContracts
        Me.cboEmployee.DisplayMember = "NameA"
        Me.cboEmployee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmployee.Location = New System.Drawing.Point(255, 202)
        Me.cboEmployee.Name = "cboEmployee"
        Me.cboEmployee.RowSource = "SELECT ID, NameA FROM RCON0EMP ORDER BY NameA"
        Me.cboEmployee.Size = New System.Drawing.Size(126, 21)
        Me.cboEmployee.TabIndex = 60
        Me.cboEmployee.ValueMember = "ID"
        '
        'cboOwnerShipType
        '
        Me.cboOwnerShipType.BoundColumnName = "OwnershipType"
        Me.cboOwnerShipType.DataBinder = Me.dbContracts
        Me.cboOwnerShipType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOwnerShipType.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("ملكية كاملة", "Ownership")), New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("وكالة", "Delegation"))})
        Me.cboOwnerShipType.ItemsIndexOffset = 0
        Me.cboOwnerShipType.Location = New System.Drawing.Point(22, 172)
        Me.cboOwnerShipType.Name = "cboOwnerShipType"
        Me.cboOwnerShipType.Required = True
        Me.cboOwnerShipType.Size = New System.Drawing.Size(124, 21)
        Me.cboOwnerShipType.TabIndex = 63
        Me.cboOwnerShipType.Visible = False
        '
        'txtDelegate
        '
        Me.txtDelegate.BoundColumnName = "Delegation"
        Me.txtDelegate.DataBinder = Me.dbContracts
        Me.txtDelegate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtDelegate.Location = New System.Drawing.Point(21, 202)
        Me.txtDelegate.Name = "txtDelegate"
        Me.txtDelegate.Size = New System.Drawing.Size(126, 21)
        Me.txtDelegate.TabIndex = 46
        Me.txtDelegate.Text = ""
        Me.txtDelegate.TreatEnterAsTab = True
        Me.txtDelegate.Visible = False
        '
        'lblDelegation
        '
        Me.lblDelegation.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اسم الموكل", "Delegate")
        Me.lblDelegation.Location = New System.Drawing.Point(146, 204)
        Me.lblDelegation.Name = "lblDelegation"
        Me.lblDelegation.Size = New System.Drawing.Size(63, 16)
        Me.lblDelegation.TabIndex = 39
        Me.lblDelegation.Visible = False
        '
        'tpgPayments
        '
        Me.tpgPayments.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الدفعات", "Payments")
        Me.tpgPayments.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkPrintChecks, Me.btnCommit2, Me.btnOpenReceive, Me.dgPayments, Me.btnPaymentsDistribution, Me.btnDeletePayments, Me.btnGenerateReceipts, Me.btnPrintReceipt})
        Me.tpgPayments.Location = New System.Drawing.Point(4, 22)
        Me.tpgPayments.Name = "tpgPayments"
        Me.tpgPayments.Size = New System.Drawing.Size(450, 333)
        Me.tpgPayments.TabIndex = 1
        '
        'chkPrintChecks
        '
        Me.chkPrintChecks.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مع معلومات الشيكات", "Along with checks")
        Me.chkPrintChecks.Checked = True
        Me.chkPrintChecks.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPrintChecks.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.chkPrintChecks.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkPrintChecks.Location = New System.Drawing.Point(8, 304)
        Me.chkPrintChecks.Name = "chkPrintChecks"
        Me.chkPrintChecks.Size = New System.Drawing.Size(120, 24)
        Me.chkPrintChecks.TabIndex = 51
        '
        'btnCommit2
        '
        Me.btnCommit2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حفظ", "Save")
        Me.btnCommit2.Location = New System.Drawing.Point(208, 272)
        Me.btnCommit2.Name = "btnCommit2"
        Me.btnCommit2.TabIndex = 50
        Me.btnCommit2.Visible = False
        '
        'btnOpenReceive
        '
        Me.btnOpenReceive.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenReceive.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الوصل", "Receipt")
        Me.btnOpenReceive.Location = New System.Drawing.Point(368, 272)
        Me.btnOpenReceive.Name = "btnOpenReceive"
        Me.btnOpenReceive.TabIndex = 0
        '
        'dgPayments
        '
        Me.dgPayments.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.dgPayments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgPayments.BackColor = System.Drawing.Color.LightSteelBlue
        Me.dgPayments.CaptionVisible = False
        Me.dgPayments.ChildCombos = New SharedLibrary.eComboBox() {Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgPayments.ChildCombosCount = 5
        Me.dgPayments.ComboColumns = New String() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgPayments.CriteriaImageList = Nothing
        Me.dgPayments.DataBinder = Me.dbContracts
        Me.dgPayments.DataMember = ""
        Me.dgPayments.DBRBasicSelectStatment = "SELECT * FROM RDAT0PAY "
        Me.dgPayments.DBRForiegnKeyName = "RDAT0CNT_ID"
        Me.dgPayments.DBRSelectStatment = "SELECT RDAT0PAY.*, RDAT0RCV.IsPaid, RDAT0RCV.BillNo, RDAT0RCV.ID AS RDAT0RCV_ID," & _
        " RDAT0RCV.CheckNo, RDAT0RCV.BankName FROM RDAT0PAY LEFT JOIN RDAT0RCV ON RDAT0PA" & _
        "Y.ID = RDAT0RCV.RDAT0PAY_ID ORDER BY PayNo"
        Me.dgPayments.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgPayments.KeyColumns = New String() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgPayments.Location = New System.Drawing.Point(8, 6)
        Me.dgPayments.Name = "dgPayments"
        Me.dgPayments.QueryManager = Nothing
        Me.dgPayments.RowHaederNumbersFont = New System.Drawing.Font("Arial", 9.0!)
        Me.dgPayments.RowHeaderNumbersColor = System.Drawing.Color.Black
        Me.dgPayments.Size = New System.Drawing.Size(434, 258)
        Me.dgPayments.TabIndex = 3
        '
        'btnPaymentsDistribution
        '
        Me.btnPaymentsDistribution.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPaymentsDistribution.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("توزيع الدفعات", "Distribute Payments")
        Me.btnPaymentsDistribution.Location = New System.Drawing.Point(340, 304)
        Me.btnPaymentsDistribution.Name = "btnPaymentsDistribution"
        Me.btnPaymentsDistribution.Size = New System.Drawing.Size(104, 23)
        Me.btnPaymentsDistribution.TabIndex = 1
        '
        'btnDeletePayments
        '
        Me.btnDeletePayments.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeletePayments.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حذف", "Delete")
        Me.btnDeletePayments.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnDeletePayments.Location = New System.Drawing.Point(288, 272)
        Me.btnDeletePayments.Name = "btnDeletePayments"
        Me.btnDeletePayments.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btnDeletePayments.TabIndex = 2
        '
        'btnGenerateReceipts
        '
        Me.btnGenerateReceipts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerateReceipts.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("توليد وصولات", "Generate Receipts")
        Me.btnGenerateReceipts.Location = New System.Drawing.Point(238, 304)
        Me.btnGenerateReceipts.Name = "btnGenerateReceipts"
        Me.btnGenerateReceipts.Size = New System.Drawing.Size(96, 23)
        Me.btnGenerateReceipts.TabIndex = 1
        '
        'btnPrintReceipt
        '
        Me.btnPrintReceipt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintReceipt.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("طباعة وصل استلام", "Print Receipt")
        Me.btnPrintReceipt.Location = New System.Drawing.Point(136, 304)
        Me.btnPrintReceipt.Name = "btnPrintReceipt"
        Me.btnPrintReceipt.Size = New System.Drawing.Size(96, 23)
        Me.btnPrintReceipt.TabIndex = 1
        '
        'tpAgentPicture
        '
        Me.tpAgentPicture.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
        Me.tpAgentPicture.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlAgentPicture})
        Me.tpAgentPicture.Location = New System.Drawing.Point(4, 22)
        Me.tpAgentPicture.Name = "tpAgentPicture"
        Me.tpAgentPicture.Size = New System.Drawing.Size(450, 333)
        Me.tpAgentPicture.TabIndex = 2
        '
        'pnlAgentPicture
        '
        Me.pnlAgentPicture.AutoScroll = True
        Me.pnlAgentPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAgentPicture.Controls.AddRange(New System.Windows.Forms.Control() {Me.picAgent})
        Me.pnlAgentPicture.Location = New System.Drawing.Point(88, 16)
        Me.pnlAgentPicture.Name = "pnlAgentPicture"
        Me.pnlAgentPicture.Size = New System.Drawing.Size(280, 296)
        Me.pnlAgentPicture.TabIndex = 0
        '
        'picAgent
        '
        Me.picAgent.Name = "picAgent"
        Me.picAgent.Size = New System.Drawing.Size(136, 120)
        Me.picAgent.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAgent.TabIndex = 1
        Me.picAgent.TabStop = False
        '
        'pnlDialogButtons
        '
        Me.pnlDialogButtons.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlDialogButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel})
        Me.pnlDialogButtons.Location = New System.Drawing.Point(9, 360)
        Me.pnlDialogButtons.Name = "pnlDialogButtons"
        Me.pnlDialogButtons.Size = New System.Drawing.Size(172, 26)
        Me.pnlDialogButtons.TabIndex = 58
        Me.pnlDialogButtons.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(88, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(2, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 0
        '
        'pvAgent
        '
        Me.pvAgent.AutoScroll = True
        Me.pvAgent.Name = "pvAgent"
        Me.pvAgent.TabIndex = 0
        '
        'frmContracts
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("بطاقة عقد", "Contract Card")
        Me.ClientSize = New System.Drawing.Size(458, 392)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlDialogButtons, Me.tcContracts, Me.dbContracts})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmContracts"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.tcContracts.ResumeLayout(False)
        Me.tpgContract.ResumeLayout(False)
        Me.pnlCloseSaveButtons.ResumeLayout(False)
        Me.pnlContractFile.ResumeLayout(False)
        Me.tpgPayments.ResumeLayout(False)
        CType(Me.dgPayments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAgentPicture.ResumeLayout(False)
        Me.pnlAgentPicture.ResumeLayout(False)
        Me.pnlDialogButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
