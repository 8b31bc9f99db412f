Partial Class frmSpend
    Inherits MRForm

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents dbSpend As SharedLibrary.DataBinder
    Friend WithEvents txtBillNo As SharedLibrary.eTextBox
    Friend WithEvents txtBillDate As DateBox
    Friend WithEvents Label5 As SharedLibrary.eControlLabel
    Friend WithEvents txtBankName As SharedLibrary.eTextBox
    Friend WithEvents txtCheckDate As DateBox
    Friend WithEvents pnlCheck As System.Windows.Forms.Panel
    Friend WithEvents pnlOKCancel As System.Windows.Forms.Panel
    Friend WithEvents Label17 As SharedLibrary.eControlLabel
    Friend WithEvents txtFromAgentName As SharedLibrary.eTextBox
    Friend WithEvents txtDescription As SharedLibrary.eTextBox
    Friend WithEvents txtTheValueText As SharedLibrary.eTextBox
    Friend WithEvents Label16 As SharedLibrary.eControlLabel
    Friend WithEvents txtCheckNo As SharedLibrary.eTextBox
    Friend WithEvents Label15 As SharedLibrary.eControlLabel
    Friend WithEvents btnEmptyBuilding As MRButton
    Friend WithEvents Label14 As SharedLibrary.eControlLabel
    Friend WithEvents btnLookupBuilding As MRButton
    Friend WithEvents Label13 As SharedLibrary.eControlLabel
    Friend WithEvents Label12 As SharedLibrary.eControlLabel
    Friend WithEvents Label11 As SharedLibrary.eControlLabel
    Friend WithEvents grpPaymentType As SharedLibrary.eGroupBox
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents ilEdit As System.Windows.Forms.ImageList
    Friend WithEvents Label9 As SharedLibrary.eControlLabel
    Friend WithEvents Label8 As SharedLibrary.eControlLabel
    Friend WithEvents Label7 As SharedLibrary.eControlLabel
    Friend WithEvents txtTheValue As SharedLibrary.eTextBox
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents cboAgent As SharedLibrary.eComboBox
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents pnlControlPanel As System.Windows.Forms.Panel
    Friend WithEvents txtVoucherNo As SharedLibrary.eTextBox
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents txtVoucherDate As DateBox
    Friend WithEvents txtBuilding As SharedLibrary.eTextBox
    Friend WithEvents btnPreview As MRButton
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents btnCommit As MRButton
    Friend WithEvents btnOK As MRButton
    Friend WithEvents gidRCON0BLD_ID As SharedLibrary.eGUIDBox
    Friend WithEvents rdbUnPaid As SharedLibrary.eRadioButton
    Friend WithEvents rdbCache As SharedLibrary.eRadioButton
    Friend WithEvents rdbCheck As SharedLibrary.eRadioButton
    Friend WithEvents rdbPaid As SharedLibrary.eRadioButton
    Friend WithEvents grpIsPaid As SharedLibrary.eGroupBox
    Friend WithEvents gidID As SharedLibrary.eGUIDBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSpend))
        Me.txtBillNo = New SharedLibrary.eTextBox()
        Me.dbSpend = New SharedLibrary.DataBinder()
        Me.txtTheValue = New SharedLibrary.eTextBox()
        Me.Label1 = New SharedLibrary.eControlLabel()
        Me.Label2 = New SharedLibrary.eControlLabel()
        Me.txtFromAgentName = New SharedLibrary.eTextBox()
        Me.txtBillDate = New DateBox()
        Me.Label3 = New SharedLibrary.eControlLabel()
        Me.grpPaymentType = New SharedLibrary.eGroupBox()
        Me.rdbCache = New SharedLibrary.eRadioButton()
        Me.rdbCheck = New SharedLibrary.eRadioButton()
        Me.txtCheckNo = New SharedLibrary.eTextBox()
        Me.Label4 = New SharedLibrary.eControlLabel()
        Me.txtCheckDate = New DateBox()
        Me.Label5 = New SharedLibrary.eControlLabel()
        Me.txtBankName = New SharedLibrary.eTextBox()
        Me.Label6 = New SharedLibrary.eControlLabel()
        Me.Label7 = New SharedLibrary.eControlLabel()
        Me.pnlCheck = New System.Windows.Forms.Panel()
        Me.Label14 = New SharedLibrary.eControlLabel()
        Me.Label8 = New SharedLibrary.eControlLabel()
        Me.cboAgent = New SharedLibrary.eComboBox()
        Me.Label9 = New SharedLibrary.eControlLabel()
        Me.Label12 = New SharedLibrary.eControlLabel()
        Me.Label11 = New SharedLibrary.eControlLabel()
        Me.gidID = New SharedLibrary.eGUIDBox()
        Me.pnlOKCancel = New System.Windows.Forms.Panel()
        Me.btnOK = New MRButton()
        Me.btnCancel = New MRButton()
        Me.Label13 = New SharedLibrary.eControlLabel()
        Me.txtDescription = New SharedLibrary.eTextBox()
        Me.ilEdit = New System.Windows.Forms.ImageList(Me.components)
        Me.grpIsPaid = New SharedLibrary.eGroupBox()
        Me.rdbPaid = New SharedLibrary.eRadioButton()
        Me.rdbUnPaid = New SharedLibrary.eRadioButton()
        Me.txtTheValueText = New SharedLibrary.eTextBox()
        Me.Label10 = New SharedLibrary.eControlLabel()
        Me.btnLookupBuilding = New MRButton()
        Me.pnlControlPanel = New System.Windows.Forms.Panel()
        Me.btnPreview = New MRButton()
        Me.btnCommit = New MRButton()
        Me.txtVoucherNo = New SharedLibrary.eTextBox()
        Me.txtVoucherDate = New DateBox()
        Me.Label15 = New SharedLibrary.eControlLabel()
        Me.Label16 = New SharedLibrary.eControlLabel()
        Me.Label17 = New SharedLibrary.eControlLabel()
        Me.txtBuilding = New SharedLibrary.eTextBox()
        Me.gidRCON0BLD_ID = New SharedLibrary.eGUIDBox()
        Me.btnEmptyBuilding = New MRButton()
        Me.grpPaymentType.SuspendLayout()
        Me.pnlCheck.SuspendLayout()
        Me.pnlOKCancel.SuspendLayout()
        Me.grpIsPaid.SuspendLayout()
        Me.pnlControlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtBillNo
        '
        Me.txtBillNo.BoundColumnName = "BillNo"
        Me.txtBillNo.DataBinder = Me.dbSpend
        Me.txtBillNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtBillNo.Location = New System.Drawing.Point(300, 12)
        Me.txtBillNo.Name = "txtBillNo"
        Me.txtBillNo.Size = New System.Drawing.Size(58, 21)
        Me.txtBillNo.TabIndex = 0
        Me.txtBillNo.Text = ""
        Me.txtBillNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
        '
        'dbSpend
        '
        Me.dbSpend.ContainerForm = Me
        Me.dbSpend.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbSpend.Location = New System.Drawing.Point(0, 411)
        Me.dbSpend.Name = "dbSpend"
        Me.dbSpend.SelectStatment = "SELECT * FROM RDAT0RCV Where IsRCV=0 ORDER BY BillNo"
        Me.dbSpend.Size = New System.Drawing.Size(428, 28)
        Me.dbSpend.TabIndex = 8
        Me.dbSpend.TabStop = False
        '
        'txtTheValue
        '
        Me.txtTheValue.BoundColumnName = "TheValue"
        Me.txtTheValue.DataBinder = Me.dbSpend
        Me.txtTheValue.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtTheValue.Location = New System.Drawing.Point(258, 114)
        Me.txtTheValue.Name = "txtTheValue"
        Me.txtTheValue.TabIndex = 7
        Me.txtTheValue.Text = ""
        Me.txtTheValue.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'Label1
        '
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم السند", "Voucher No.")
        Me.Label1.Location = New System.Drawing.Point(364, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 16)
        Me.Label1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("وذلك عن", Nothing)
        Me.Label2.Location = New System.Drawing.Point(372, 190)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 16)
        Me.Label2.TabIndex = 1
        '
        'txtFromAgentName
        '
        Me.txtFromAgentName.BoundColumnName = "FromAgentName"
        Me.txtFromAgentName.DataBinder = Me.dbSpend
        Me.txtFromAgentName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFromAgentName.Location = New System.Drawing.Point(28, 88)
        Me.txtFromAgentName.Name = "txtFromAgentName"
        Me.txtFromAgentName.Size = New System.Drawing.Size(330, 21)
        Me.txtFromAgentName.TabIndex = 6
        Me.txtFromAgentName.Text = ""
        '
        'txtBillDate
        '
        Me.txtBillDate.BoundColumnName = "BillDate"
        Me.txtBillDate.DataBinder = Me.dbSpend
        Me.txtBillDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtBillDate.Location = New System.Drawing.Point(62, 12)
        Me.txtBillDate.Name = "txtBillDate"
        Me.txtBillDate.Size = New System.Drawing.Size(120, 21)
        Me.txtBillDate.TabIndex = 1
        Me.txtBillDate.Text = ""
        '
        'Label3
        '
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ السند", "Voucher date")
        Me.Label3.Location = New System.Drawing.Point(187, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 16)
        Me.Label3.TabIndex = 1
        '
        'grpPaymentType
        '
        Me.grpPaymentType.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.grpPaymentType.BoundColumnName = "PaymentType"
        Me.grpPaymentType.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("نوع الدفع", "Payment Type")
        Me.grpPaymentType.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdbCache, Me.rdbCheck})
        Me.grpPaymentType.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.grpPaymentType.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.grpPaymentType.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpPaymentType.DataBinder = Me.dbSpend
        Me.grpPaymentType.Location = New System.Drawing.Point(222, 285)
        Me.grpPaymentType.Name = "grpPaymentType"
        Me.grpPaymentType.NoCriteriaValue = 100
        Me.grpPaymentType.Size = New System.Drawing.Size(172, 44)
        Me.grpPaymentType.TabIndex = 9
        Me.grpPaymentType.TabStop = False
        '
        'rdbCache
        '
        Me.rdbCache.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.rdbCache.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("نقداً", "Cash")
        Me.rdbCache.Checked = True
        Me.rdbCache.CriteriaColumnName = Nothing
        Me.rdbCache.Location = New System.Drawing.Point(104, 21)
        Me.rdbCache.Name = "rdbCache"
        Me.rdbCache.OptionValue = 1
        Me.rdbCache.Size = New System.Drawing.Size(46, 16)
        Me.rdbCache.TabIndex = 0
        Me.rdbCache.TabStop = True
        '
        'rdbCheck
        '
        Me.rdbCheck.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.rdbCheck.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("شيك", "Check")
        Me.rdbCheck.CriteriaColumnName = Nothing
        Me.rdbCheck.Location = New System.Drawing.Point(24, 21)
        Me.rdbCheck.Name = "rdbCheck"
        Me.rdbCheck.OptionValue = 2
        Me.rdbCheck.Size = New System.Drawing.Size(46, 16)
        Me.rdbCheck.TabIndex = 1
        '
        'txtCheckNo
        '
        Me.txtCheckNo.BoundColumnName = "CheckNo"
        Me.txtCheckNo.DataBinder = Me.dbSpend
        Me.txtCheckNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtCheckNo.Location = New System.Drawing.Point(230, 7)
        Me.txtCheckNo.Name = "txtCheckNo"
        Me.txtCheckNo.Size = New System.Drawing.Size(122, 21)
        Me.txtCheckNo.TabIndex = 0
        Me.txtCheckNo.Text = ""
        '
        'Label4
        '
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم الشيك", "Check No.")
        Me.Label4.Location = New System.Drawing.Point(355, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 1
        '
        'txtCheckDate
        '
        Me.txtCheckDate.BoundColumnName = "CheckDate"
        Me.txtCheckDate.DataBinder = Me.dbSpend
        Me.txtCheckDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtCheckDate.Location = New System.Drawing.Point(20, 6)
        Me.txtCheckDate.Name = "txtCheckDate"
        Me.txtCheckDate.Size = New System.Drawing.Size(128, 21)
        Me.txtCheckDate.TabIndex = 1
        Me.txtCheckDate.Text = ""
        '
        'Label5
        '
        Me.Label5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ الشيك", "Check date")
        Me.Label5.Location = New System.Drawing.Point(156, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 16)
        Me.Label5.TabIndex = 1
        '
        'txtBankName
        '
        Me.txtBankName.BoundColumnName = "BankName"
        Me.txtBankName.DataBinder = Me.dbSpend
        Me.txtBankName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtBankName.Location = New System.Drawing.Point(20, 32)
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.Size = New System.Drawing.Size(332, 21)
        Me.txtBankName.TabIndex = 2
        Me.txtBankName.Text = ""
        '
        'Label6
        '
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البنك", "Bank")
        Me.Label6.Location = New System.Drawing.Point(380, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 16)
        Me.Label6.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("Label7", Nothing)
        Me.Label7.Location = New System.Drawing.Point(8, 225)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(410, 2)
        Me.Label7.TabIndex = 5
        '
        'pnlCheck
        '
        Me.pnlCheck.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label14, Me.txtBankName, Me.txtCheckDate, Me.Label5, Me.Label6, Me.Label4, Me.txtCheckNo})
        Me.pnlCheck.Location = New System.Drawing.Point(8, 338)
        Me.pnlCheck.Name = "pnlCheck"
        Me.pnlCheck.Size = New System.Drawing.Size(412, 56)
        Me.pnlCheck.TabIndex = 11
        Me.pnlCheck.Visible = False
        '
        'Label14
        '
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("Label14", Nothing)
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(412, 2)
        Me.Label14.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("صرفنا إلى:", Nothing)
        Me.Label8.Location = New System.Drawing.Point(362, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 20)
        Me.Label8.TabIndex = 1
        '
        'cboAgent
        '
        Me.cboAgent.BoundColumnName = "RCON0AGN_ID"
        Me.cboAgent.ColumnWidths = "0;30;200"
        Me.cboAgent.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.cboAgent.DataBinder = Me.dbSpend
        Me.cboAgent.DisplayMember = "NameA"
        Me.cboAgent.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgent.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.cboAgent.Location = New System.Drawing.Point(186, 46)
        Me.cboAgent.MaxDropDownItems = 12
        Me.cboAgent.Name = "cboAgent"
        Me.cboAgent.RowSource = "SELECT ID, Code, NameA FROM RCON0AGN WHERE IsSpendDestination <> 0 ORDER BY Name" & _
        "A"
        Me.cboAgent.Size = New System.Drawing.Size(172, 22)
        Me.cboAgent.TabIndex = 2
        Me.cboAgent.ValueMember = "ID"
        '
        'Label9
        '
        Me.Label9.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("جهة الصرف", "Pay account")
        Me.Label9.Location = New System.Drawing.Point(359, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 16)
        Me.Label9.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مبلغاً وقدره", Nothing)
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label12.Location = New System.Drawing.Point(363, 116)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 16)
        Me.Label12.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("Label7", Nothing)
        Me.Label11.Location = New System.Drawing.Point(10, 77)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(412, 2)
        Me.Label11.TabIndex = 5
        '
        'gidID
        '
        Me.gidID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidID.BoundColumnName = "ID"
        Me.gidID.DataBinder = Me.dbSpend
        Me.gidID.Location = New System.Drawing.Point(124, 116)
        Me.gidID.Name = "gidID"
        Me.gidID.Size = New System.Drawing.Size(16, 14)
        Me.gidID.TabIndex = 11
        Me.gidID.Text = "ID"
        Me.gidID.Visible = False
        '
        'pnlOKCancel
        '
        Me.pnlOKCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlOKCancel.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel, Me.Label13})
        Me.pnlOKCancel.Location = New System.Drawing.Point(3, 400)
        Me.pnlOKCancel.Name = "pnlOKCancel"
        Me.pnlOKCancel.Size = New System.Drawing.Size(422, 40)
        Me.pnlOKCancel.TabIndex = 12
        Me.pnlOKCancel.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(108, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(10, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("Label7", Nothing)
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(422, 2)
        Me.Label13.TabIndex = 5
        '
        'txtDescription
        '
        Me.txtDescription.BoundColumnName = "Description"
        Me.txtDescription.DataBinder = Me.dbSpend
        Me.txtDescription.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtDescription.Location = New System.Drawing.Point(30, 192)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(328, 21)
        Me.txtDescription.TabIndex = 8
        Me.txtDescription.Text = ""
        '
        'ilEdit
        '
        Me.ilEdit.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilEdit.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilEdit.ImageStream = CType(resources.GetObject("ilEdit.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilEdit.TransparentColor = System.Drawing.Color.Transparent
        '
        'grpIsPaid
        '
        Me.grpIsPaid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.grpIsPaid.BoundColumnName = "IsPaid"
        Me.grpIsPaid.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حالة السند", "Voucher State")
        Me.grpIsPaid.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdbPaid, Me.rdbUnPaid})
        Me.grpIsPaid.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.grpIsPaid.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.grpIsPaid.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpIsPaid.DataBinder = Me.dbSpend
        Me.grpIsPaid.Location = New System.Drawing.Point(30, 285)
        Me.grpIsPaid.Name = "grpIsPaid"
        Me.grpIsPaid.NoCriteriaValue = 100
        Me.grpIsPaid.Size = New System.Drawing.Size(172, 44)
        Me.grpIsPaid.TabIndex = 10
        Me.grpIsPaid.TabStop = False
        '
        'rdbPaid
        '
        Me.rdbPaid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.rdbPaid.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مدفوع", "Paid")
        Me.rdbPaid.Checked = True
        Me.rdbPaid.CriteriaColumnName = Nothing
        Me.rdbPaid.Location = New System.Drawing.Point(101, 20)
        Me.rdbPaid.Name = "rdbPaid"
        Me.rdbPaid.OptionValue = -1
        Me.rdbPaid.Size = New System.Drawing.Size(54, 16)
        Me.rdbPaid.TabIndex = 0
        Me.rdbPaid.TabStop = True
        '
        'rdbUnPaid
        '
        Me.rdbUnPaid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.rdbUnPaid.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("غير مدفوع", "Unpaid")
        Me.rdbUnPaid.CriteriaColumnName = Nothing
        Me.rdbUnPaid.Location = New System.Drawing.Point(13, 20)
        Me.rdbUnPaid.Name = "rdbUnPaid"
        Me.rdbUnPaid.OptionValue = 0
        Me.rdbUnPaid.Size = New System.Drawing.Size(70, 16)
        Me.rdbUnPaid.TabIndex = 1
        '
        'txtTheValueText
        '
        Me.txtTheValueText.BoundColumnName = "TheValueText"
        Me.txtTheValueText.DataBinder = Me.dbSpend
        Me.txtTheValueText.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtTheValueText.Location = New System.Drawing.Point(30, 142)
        Me.txtTheValueText.Name = "txtTheValueText"
        Me.txtTheValueText.ReadOnly = True
        Me.txtTheValueText.Size = New System.Drawing.Size(328, 21)
        Me.txtTheValueText.TabIndex = 7
        Me.txtTheValueText.Text = ""
        Me.txtTheValueText.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'Label10
        '
        Me.Label10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label10.Image = CType(resources.GetObject("Label10.Image"), System.Drawing.Bitmap)
        Me.Label10.ImageIndex = 0
        Me.Label10.ImageList = Me.ilEdit
        Me.Label10.Location = New System.Drawing.Point(12, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 32)
        Me.Label10.TabIndex = 13
        '
        'btnLookupBuilding
        '
        Me.btnLookupBuilding.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnLookupBuilding.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnLookupBuilding.Location = New System.Drawing.Point(58, 168)
        Me.btnLookupBuilding.Name = "btnLookupBuilding"
        Me.btnLookupBuilding.Size = New System.Drawing.Size(24, 19)
        Me.btnLookupBuilding.TabIndex = 46
        Me.btnLookupBuilding.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlControlPanel
        '
        Me.pnlControlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnPreview, Me.btnCommit})
        Me.pnlControlPanel.Location = New System.Drawing.Point(10, 45)
        Me.pnlControlPanel.Name = "pnlControlPanel"
        Me.pnlControlPanel.Size = New System.Drawing.Size(160, 26)
        Me.pnlControlPanel.TabIndex = 58
        '
        'btnPreview
        '
        Me.btnPreview.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معاينة", "Preview")
        Me.btnPreview.Location = New System.Drawing.Point(2, 1)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.TabIndex = 6
        '
        'btnCommit
        '
        Me.btnCommit.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حفظ", "Save")
        Me.btnCommit.Location = New System.Drawing.Point(85, 1)
        Me.btnCommit.Name = "btnCommit"
        Me.btnCommit.TabIndex = 7
        '
        'txtVoucherNo
        '
        Me.txtVoucherNo.BoundColumnName = "VoucherNo"
        Me.txtVoucherNo.DataBinder = Me.dbSpend
        Me.txtVoucherNo.Location = New System.Drawing.Point(257, 240)
        Me.txtVoucherNo.Name = "txtVoucherNo"
        Me.txtVoucherNo.TabIndex = 59
        Me.txtVoucherNo.Text = ""
        '
        'txtVoucherDate
        '
        Me.txtVoucherDate.BoundColumnName = "VoucherDate"
        Me.txtVoucherDate.DataBinder = Me.dbSpend
        Me.txtVoucherDate.Location = New System.Drawing.Point(32, 240)
        Me.txtVoucherDate.Name = "txtVoucherDate"
        Me.txtVoucherDate.TabIndex = 59
        Me.txtVoucherDate.Text = ""
        '
        'Label15
        '
        Me.Label15.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم الفاتورة", "Voucher No.")
        Me.Label15.Location = New System.Drawing.Point(361, 240)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 16)
        Me.Label15.TabIndex = 60
        '
        'Label16
        '
        Me.Label16.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ الفاتورة", "Voucher date")
        Me.Label16.Location = New System.Drawing.Point(136, 242)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(64, 16)
        Me.Label16.TabIndex = 60
        '
        'Label17
        '
        Me.Label17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("Label7", Nothing)
        Me.Label17.Location = New System.Drawing.Point(8, 272)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(410, 2)
        Me.Label17.TabIndex = 5
        '
        'txtBuilding
        '
        Me.txtBuilding.Location = New System.Drawing.Point(90, 167)
        Me.txtBuilding.Name = "txtBuilding"
        Me.txtBuilding.ReadOnly = True
        Me.txtBuilding.Size = New System.Drawing.Size(268, 21)
        Me.txtBuilding.TabIndex = 61
        Me.txtBuilding.Text = ""
        '
        'gidRCON0BLD_ID
        '
        Me.gidRCON0BLD_ID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidRCON0BLD_ID.BoundColumnName = "RCON0BLD_ID"
        Me.gidRCON0BLD_ID.DataBinder = Me.dbSpend
        Me.gidRCON0BLD_ID.Location = New System.Drawing.Point(16, 116)
        Me.gidRCON0BLD_ID.Name = "gidRCON0BLD_ID"
        Me.gidRCON0BLD_ID.Size = New System.Drawing.Size(100, 16)
        Me.gidRCON0BLD_ID.TabIndex = 62
        Me.gidRCON0BLD_ID.Text = "RCON0BLD_ID"
        Me.gidRCON0BLD_ID.Visible = False
        '
        'btnEmptyBuilding
        '
        Me.btnEmptyBuilding.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.btnEmptyBuilding.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.btnEmptyBuilding.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnEmptyBuilding.Image = CType(resources.GetObject("btnEmptyBuilding.Image"), System.Drawing.Bitmap)
        Me.btnEmptyBuilding.Location = New System.Drawing.Point(30, 168)
        Me.btnEmptyBuilding.Name = "btnEmptyBuilding"
        Me.btnEmptyBuilding.Size = New System.Drawing.Size(24, 19)
        Me.btnEmptyBuilding.TabIndex = 63
        Me.btnEmptyBuilding.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmSpend
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("سندات الصرف", "Pay Voucher")
        Me.ClientSize = New System.Drawing.Size(428, 439)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnEmptyBuilding, Me.gidRCON0BLD_ID, Me.txtBuilding, Me.Label15, Me.txtVoucherNo, Me.pnlControlPanel, Me.btnLookupBuilding, Me.dbSpend, Me.Label10, Me.txtDescription, Me.cboAgent, Me.txtBillDate, Me.txtVoucherDate, Me.txtFromAgentName, Me.txtBillNo, Me.txtTheValue, Me.txtTheValueText, Me.pnlOKCancel, Me.gidID, Me.Label7, Me.grpPaymentType, Me.Label1, Me.Label2, Me.Label3, Me.pnlCheck, Me.Label8, Me.Label9, Me.Label12, Me.Label11, Me.grpIsPaid, Me.Label16, Me.Label17})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSpend"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.grpPaymentType.ResumeLayout(False)
        Me.pnlCheck.ResumeLayout(False)
        Me.pnlOKCancel.ResumeLayout(False)
        Me.grpIsPaid.ResumeLayout(False)
        Me.pnlControlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
