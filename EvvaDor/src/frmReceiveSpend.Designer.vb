Partial Class frmReceiveSpend
    Inherits MRForm

#Region " Windows Form Designer generated code "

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

    Friend WithEvents btnPreview As MRButton
    Friend WithEvents grpPaymentType As SharedLibrary.eGroupBox
    Friend WithEvents cboAgent As SharedLibrary.eComboBox
    Friend WithEvents txtCheckNo As SharedLibrary.eTextBox
    Friend WithEvents dbMain As SharedLibrary.DataBinder
    Friend WithEvents gidID As SharedLibrary.eGUIDBox
    Friend WithEvents gidRCON0BLD_ID As SharedLibrary.eGUIDBox
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents btnPageSetup As EvvaDor.MRButton
    Friend WithEvents txtTheValue As SharedLibrary.eTextBox
    Friend WithEvents Label5 As SharedLibrary.eControlLabel
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents Label8 As SharedLibrary.eControlLabel
    Friend WithEvents Label9 As SharedLibrary.eControlLabel
    Friend WithEvents Label11 As SharedLibrary.eControlLabel
    Friend WithEvents lblRealty As SharedLibrary.eControlLabel
    Friend WithEvents Label12 As SharedLibrary.eControlLabel
    Friend WithEvents Label13 As SharedLibrary.eControlLabel
    Friend WithEvents txtBankName As SharedLibrary.eTextBox
    Friend WithEvents rpMain As EvvaDor.RealtyBrowser
    Friend WithEvents btnPayments As MRButton
    Friend WithEvents txtTheValueText As SharedLibrary.eTextBox
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents ilEdit As System.Windows.Forms.ImageList
    Friend WithEvents txtDescription As SharedLibrary.eTextBox
    Friend WithEvents txtFromAgentName As SharedLibrary.eTextBox
    Friend WithEvents pnlOKCancel As System.Windows.Forms.Panel
    Friend WithEvents gidRDAT0PAY_ID As SharedLibrary.eGUIDBox
    Friend WithEvents rdbCache As SharedLibrary.eRadioButton
    Friend WithEvents txtBillNo As SharedLibrary.eTextBox
    Friend WithEvents rdbUnPaid As SharedLibrary.eRadioButton
    Friend WithEvents rdbCheck As SharedLibrary.eRadioButton
    Friend WithEvents txtBillDate As DateBox
    Friend WithEvents pnlCheck As System.Windows.Forms.Panel
    Friend WithEvents grpIsPaid As SharedLibrary.eGroupBox
    Friend WithEvents txtCheckDate As DateBox
    Friend WithEvents rdbPaid As SharedLibrary.eRadioButton
    Friend WithEvents btnOK As MRButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmReceiveSpend))
        Me.txtBillNo = New SharedLibrary.eTextBox()
        Me.dbMain = New SharedLibrary.DataBinder()
        Me.txtTheValue = New SharedLibrary.eTextBox()
        Me.Label1 = New SharedLibrary.eControlLabel()
        Me.Label2 = New SharedLibrary.eControlLabel()
        Me.txtFromAgentName = New SharedLibrary.eTextBox()
        Me.txtBillDate = New EvvaDor.DateBox()
        Me.Label3 = New SharedLibrary.eControlLabel()
        Me.grpPaymentType = New SharedLibrary.eGroupBox()
        Me.rdbCache = New SharedLibrary.eRadioButton()
        Me.rdbCheck = New SharedLibrary.eRadioButton()
        Me.txtCheckNo = New SharedLibrary.eTextBox()
        Me.Label4 = New SharedLibrary.eControlLabel()
        Me.txtCheckDate = New EvvaDor.DateBox()
        Me.Label5 = New SharedLibrary.eControlLabel()
        Me.txtBankName = New SharedLibrary.eTextBox()
        Me.Label6 = New SharedLibrary.eControlLabel()
        Me.pnlCheck = New System.Windows.Forms.Panel()
        Me.Label8 = New SharedLibrary.eControlLabel()
        Me.cboAgent = New SharedLibrary.eComboBox()
        Me.Label9 = New SharedLibrary.eControlLabel()
        Me.Label12 = New SharedLibrary.eControlLabel()
        Me.Label11 = New SharedLibrary.eControlLabel()
        Me.gidID = New SharedLibrary.eGUIDBox()
        Me.gidRDAT0PAY_ID = New SharedLibrary.eGUIDBox()
        Me.pnlOKCancel = New System.Windows.Forms.Panel()
        Me.btnOK = New EvvaDor.MRButton()
        Me.btnCancel = New EvvaDor.MRButton()
        Me.Label13 = New SharedLibrary.eControlLabel()
        Me.txtDescription = New SharedLibrary.eTextBox()
        Me.ilEdit = New System.Windows.Forms.ImageList(Me.components)
        Me.grpIsPaid = New SharedLibrary.eGroupBox()
        Me.rdbPaid = New SharedLibrary.eRadioButton()
        Me.rdbUnPaid = New SharedLibrary.eRadioButton()
        Me.txtTheValueText = New SharedLibrary.eTextBox()
        Me.Label10 = New SharedLibrary.eControlLabel()
        Me.btnPayments = New EvvaDor.MRButton()
        Me.btnPreview = New EvvaDor.MRButton()
        Me.rpMain = New EvvaDor.RealtyBrowser()
        Me.lblRealty = New SharedLibrary.eControlLabel()
        Me.gidRCON0BLD_ID = New SharedLibrary.eGUIDBox()
        Me.btnPageSetup = New EvvaDor.MRButton()
        Me.grpPaymentType.SuspendLayout()
        Me.pnlCheck.SuspendLayout()
        Me.pnlOKCancel.SuspendLayout()
        Me.grpIsPaid.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtBillNo
        '
        Me.txtBillNo.BoundColumnName = "BillNo"
        Me.txtBillNo.DataBinder = Me.dbMain
        Me.txtBillNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtBillNo.Location = New System.Drawing.Point(264, 12)
        Me.txtBillNo.Name = "txtBillNo"
        Me.txtBillNo.Size = New System.Drawing.Size(64, 21)
        Me.txtBillNo.TabIndex = 0
        Me.txtBillNo.Text = ""
        Me.txtBillNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Integers
        '
        'dbMain
        '
        Me.dbMain.BasicSelectStatment = "SELECT * FROM RDAT0RCV"
        Me.dbMain.ContainerForm = Me
        Me.dbMain.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbMain.Location = New System.Drawing.Point(0, 330)
        Me.dbMain.Name = "dbMain"
        Me.dbMain.SelectStatment = "SELECT RDAT0RCV.*, RDAT0CNT.Type FROM RDAT0CNT RIGHT JOIN (RDAT0PAY RIGHT JOIN R" & _
        "DAT0RCV ON RDAT0PAY.ID = RDAT0RCV.RDAT0PAY_ID) ON RDAT0CNT.ID = RDAT0PAY.RDAT0CN" & _
        "T_ID WHERE 1=1"
        Me.dbMain.Size = New System.Drawing.Size(402, 30)
        Me.dbMain.TabIndex = 8
        Me.dbMain.TabStop = False
        '
        'txtTheValue
        '
        Me.txtTheValue.BoundColumnName = "TheValue"
        Me.txtTheValue.DataBinder = Me.dbMain
        Me.txtTheValue.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtTheValue.Location = New System.Drawing.Point(229, 144)
        Me.txtTheValue.Name = "txtTheValue"
        Me.txtTheValue.Size = New System.Drawing.Size(99, 21)
        Me.txtTheValue.TabIndex = 7
        Me.txtTheValue.Text = ""
        Me.txtTheValue.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'Label1
        '
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم الوصل", "Receipt No.")
        Me.Label1.Location = New System.Drawing.Point(339, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 16)
        Me.Label1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("وذلك مقابل", "For")
        Me.Label2.Location = New System.Drawing.Point(335, 204)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 1
        '
        'txtFromAgentName
        '
        Me.txtFromAgentName.BoundColumnName = "FromAgentName"
        Me.txtFromAgentName.DataBinder = Me.dbMain
        Me.txtFromAgentName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFromAgentName.Location = New System.Drawing.Point(16, 115)
        Me.txtFromAgentName.Name = "txtFromAgentName"
        Me.txtFromAgentName.Size = New System.Drawing.Size(312, 21)
        Me.txtFromAgentName.TabIndex = 6
        Me.txtFromAgentName.Text = ""
        '
        'txtBillDate
        '
        Me.txtBillDate.BoundColumnName = "BillDate"
        Me.txtBillDate.DataBinder = Me.dbMain
        Me.txtBillDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtBillDate.Location = New System.Drawing.Point(56, 12)
        Me.txtBillDate.Name = "txtBillDate"
        Me.txtBillDate.Size = New System.Drawing.Size(112, 21)
        Me.txtBillDate.TabIndex = 1
        Me.txtBillDate.Text = ""
        '
        'Label3
        '
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ الوصل", "Receipt date")
        Me.Label3.Location = New System.Drawing.Point(168, 16)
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
        Me.grpPaymentType.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.grpPaymentType.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.grpPaymentType.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpPaymentType.DataBinder = Me.dbMain
        Me.grpPaymentType.Location = New System.Drawing.Point(208, 260)
        Me.grpPaymentType.Name = "grpPaymentType"
        Me.grpPaymentType.NoCriteriaValue = CType(100, Short)
        Me.grpPaymentType.Size = New System.Drawing.Size(183, 54)
        Me.grpPaymentType.TabIndex = 9
        Me.grpPaymentType.TabStop = False
        '
        'rdbCache
        '
        Me.rdbCache.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.rdbCache.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("نقداً", "Cash")
        Me.rdbCache.Checked = True
        Me.rdbCache.CriteriaColumnName = Nothing
        Me.rdbCache.Location = New System.Drawing.Point(113, 25)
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
        Me.rdbCheck.Location = New System.Drawing.Point(30, 25)
        Me.rdbCheck.Name = "rdbCheck"
        Me.rdbCheck.OptionValue = 2
        Me.rdbCheck.Size = New System.Drawing.Size(46, 16)
        Me.rdbCheck.TabIndex = 1
        '
        'txtCheckNo
        '
        Me.txtCheckNo.BoundColumnName = "CheckNo"
        Me.txtCheckNo.DataBinder = Me.dbMain
        Me.txtCheckNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtCheckNo.Location = New System.Drawing.Point(229, 12)
        Me.txtCheckNo.Name = "txtCheckNo"
        Me.txtCheckNo.Size = New System.Drawing.Size(99, 21)
        Me.txtCheckNo.TabIndex = 0
        Me.txtCheckNo.Text = ""
        '
        'Label4
        '
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم الشيك", "Check No.")
        Me.Label4.Location = New System.Drawing.Point(331, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 1
        '
        'txtCheckDate
        '
        Me.txtCheckDate.BoundColumnName = "CheckDate"
        Me.txtCheckDate.DataBinder = Me.dbMain
        Me.txtCheckDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtCheckDate.Location = New System.Drawing.Point(11, 11)
        Me.txtCheckDate.Name = "txtCheckDate"
        Me.txtCheckDate.Size = New System.Drawing.Size(128, 21)
        Me.txtCheckDate.TabIndex = 1
        Me.txtCheckDate.Text = ""
        '
        'Label5
        '
        Me.Label5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ الشيك", "Check date")
        Me.Label5.Location = New System.Drawing.Point(144, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 16)
        Me.Label5.TabIndex = 1
        '
        'txtBankName
        '
        Me.txtBankName.BoundColumnName = "BankName"
        Me.txtBankName.DataBinder = Me.dbMain
        Me.txtBankName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtBankName.Location = New System.Drawing.Point(11, 45)
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.Size = New System.Drawing.Size(317, 21)
        Me.txtBankName.TabIndex = 2
        Me.txtBankName.Text = ""
        '
        'Label6
        '
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البنك", "Bank")
        Me.Label6.Location = New System.Drawing.Point(352, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 16)
        Me.Label6.TabIndex = 1
        '
        'pnlCheck
        '
        Me.pnlCheck.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtBankName, Me.txtCheckDate, Me.Label5, Me.Label6, Me.Label4, Me.txtCheckNo})
        Me.pnlCheck.Location = New System.Drawing.Point(6, 324)
        Me.pnlCheck.Name = "pnlCheck"
        Me.pnlCheck.Size = New System.Drawing.Size(412, 78)
        Me.pnlCheck.TabIndex = 11
        Me.pnlCheck.Visible = False
        '
        'Label8
        '
        Me.Label8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("استلمنا من", "Payer")
        Me.Label8.Location = New System.Drawing.Point(333, 119)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 16)
        Me.Label8.TabIndex = 1
        '
        'cboAgent
        '
        Me.cboAgent.BoundColumnName = "RCON0AGN_ID"
        Me.cboAgent.ColumnWidths = "0;30;200"
        Me.cboAgent.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.cboAgent.DataBinder = Me.dbMain
        Me.cboAgent.DisplayMember = "NameA"
        Me.cboAgent.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgent.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.cboAgent.Location = New System.Drawing.Point(56, 42)
        Me.cboAgent.MaxDropDownItems = 12
        Me.cboAgent.Name = "cboAgent"
        Me.cboAgent.RowSource = "SELECT ID, Code, NameA FROM RCON0AGN WHERE IsOwner = 0  AND IsSpendDestination = " & _
        "0 ORDER BY NameA"
        Me.cboAgent.Size = New System.Drawing.Size(272, 22)
        Me.cboAgent.TabIndex = 2
        Me.cboAgent.ValueMember = "ID"
        '
        'Label9
        '
        Me.Label9.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
        Me.Label9.Location = New System.Drawing.Point(355, 44)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 16)
        Me.Label9.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مبلغاً وقدره", "Amount")
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label12.Location = New System.Drawing.Point(335, 147)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 16)
        Me.Label12.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("Label7", Nothing)
        Me.Label11.Location = New System.Drawing.Point(10, 104)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(386, 2)
        Me.Label11.TabIndex = 5
        '
        'gidID
        '
        Me.gidID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidID.BoundColumnName = "ID"
        Me.gidID.DataBinder = Me.dbMain
        Me.gidID.Location = New System.Drawing.Point(98, 44)
        Me.gidID.Name = "gidID"
        Me.gidID.Size = New System.Drawing.Size(16, 14)
        Me.gidID.TabIndex = 11
        Me.gidID.Text = "ID"
        Me.gidID.Visible = False
        '
        'gidRDAT0PAY_ID
        '
        Me.gidRDAT0PAY_ID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidRDAT0PAY_ID.BoundColumnName = "RDAT0PAY_ID"
        Me.gidRDAT0PAY_ID.DataBinder = Me.dbMain
        Me.gidRDAT0PAY_ID.Location = New System.Drawing.Point(0, 80)
        Me.gidRDAT0PAY_ID.Name = "gidRDAT0PAY_ID"
        Me.gidRDAT0PAY_ID.Size = New System.Drawing.Size(80, 14)
        Me.gidRDAT0PAY_ID.TabIndex = 11
        Me.gidRDAT0PAY_ID.Text = "RDAT0PAY_ID"
        Me.gidRDAT0PAY_ID.Visible = False
        '
        'pnlOKCancel
        '
        Me.pnlOKCancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlOKCancel.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel, Me.Label13})
        Me.pnlOKCancel.Location = New System.Drawing.Point(-9, 320)
        Me.pnlOKCancel.Name = "pnlOKCancel"
        Me.pnlOKCancel.Size = New System.Drawing.Size(422, 40)
        Me.pnlOKCancel.TabIndex = 12
        Me.pnlOKCancel.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(112, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(24, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("Label7", Nothing)
        Me.Label13.Location = New System.Drawing.Point(6, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(410, 2)
        Me.Label13.TabIndex = 5
        '
        'txtDescription
        '
        Me.txtDescription.BoundColumnName = "Description"
        Me.txtDescription.DataBinder = Me.dbMain
        Me.txtDescription.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtDescription.Location = New System.Drawing.Point(16, 208)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(312, 46)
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
        Me.grpIsPaid.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حالة الوصل", "Recept State")
        Me.grpIsPaid.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdbPaid, Me.rdbUnPaid})
        Me.grpIsPaid.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.grpIsPaid.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.grpIsPaid.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpIsPaid.DataBinder = Me.dbMain
        Me.grpIsPaid.Location = New System.Drawing.Point(16, 260)
        Me.grpIsPaid.Name = "grpIsPaid"
        Me.grpIsPaid.NoCriteriaValue = CType(100, Short)
        Me.grpIsPaid.Size = New System.Drawing.Size(176, 54)
        Me.grpIsPaid.TabIndex = 10
        Me.grpIsPaid.TabStop = False
        '
        'rdbPaid
        '
        Me.rdbPaid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.rdbPaid.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مدفوع", "Paid")
        Me.rdbPaid.CriteriaColumnName = Nothing
        Me.rdbPaid.Location = New System.Drawing.Point(88, 25)
        Me.rdbPaid.Name = "rdbPaid"
        Me.rdbPaid.OptionValue = -1
        Me.rdbPaid.Size = New System.Drawing.Size(64, 16)
        Me.rdbPaid.TabIndex = 0
        '
        'rdbUnPaid
        '
        Me.rdbUnPaid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.rdbUnPaid.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("غير مدفوع", "Unpaid")
        Me.rdbUnPaid.Checked = True
        Me.rdbUnPaid.CriteriaColumnName = Nothing
        Me.rdbUnPaid.Location = New System.Drawing.Point(8, 25)
        Me.rdbUnPaid.Name = "rdbUnPaid"
        Me.rdbUnPaid.OptionValue = 0
        Me.rdbUnPaid.Size = New System.Drawing.Size(72, 16)
        Me.rdbUnPaid.TabIndex = 1
        Me.rdbUnPaid.TabStop = True
        '
        'txtTheValueText
        '
        Me.txtTheValueText.BoundColumnName = "TheValueText"
        Me.txtTheValueText.DataBinder = Me.dbMain
        Me.txtTheValueText.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtTheValueText.Location = New System.Drawing.Point(16, 144)
        Me.txtTheValueText.Name = "txtTheValueText"
        Me.txtTheValueText.ReadOnly = True
        Me.txtTheValueText.Size = New System.Drawing.Size(208, 21)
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
        Me.Label10.Location = New System.Drawing.Point(12, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 32)
        Me.Label10.TabIndex = 13
        '
        'btnPayments
        '
        Me.btnPayments.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الدفعة...", "Payment...")
        Me.btnPayments.Location = New System.Drawing.Point(256, 72)
        Me.btnPayments.Name = "btnPayments"
        Me.btnPayments.TabIndex = 9
        '
        'btnPreview
        '
        Me.btnPreview.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معاينة", "Print")
        Me.btnPreview.Location = New System.Drawing.Point(176, 72)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.TabIndex = 6
        '
        'rpMain
        '
        Me.rpMain.ContractID = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.rpMain.Location = New System.Drawing.Point(16, 176)
        Me.rpMain.Name = "rpMain"
        Me.rpMain.Size = New System.Drawing.Size(312, 21)
        Me.rpMain.TabIndex = 15
        '
        'lblRealty
        '
        Me.lblRealty.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العقار", "Realty")
        Me.lblRealty.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblRealty.Location = New System.Drawing.Point(335, 176)
        Me.lblRealty.Name = "lblRealty"
        Me.lblRealty.Size = New System.Drawing.Size(56, 16)
        Me.lblRealty.TabIndex = 1
        '
        'gidRCON0BLD_ID
        '
        Me.gidRCON0BLD_ID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidRCON0BLD_ID.BoundColumnName = "RCON0BLD_ID"
        Me.gidRCON0BLD_ID.DataBinder = Me.dbMain
        Me.gidRCON0BLD_ID.Location = New System.Drawing.Point(0, 64)
        Me.gidRCON0BLD_ID.Name = "gidRCON0BLD_ID"
        Me.gidRCON0BLD_ID.Size = New System.Drawing.Size(80, 16)
        Me.gidRCON0BLD_ID.TabIndex = 63
        Me.gidRCON0BLD_ID.Text = "RCON0BLD_ID"
        Me.gidRCON0BLD_ID.Visible = False
        '
        'btnPageSetup
        '
        Me.btnPageSetup.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إعدادت الصفحة", "Page Setup")
        Me.btnPageSetup.Location = New System.Drawing.Point(83, 72)
        Me.btnPageSetup.Name = "btnPageSetup"
        Me.btnPageSetup.Size = New System.Drawing.Size(88, 23)
        Me.btnPageSetup.TabIndex = 64
        Me.btnPageSetup.Visible = False
        '
        'frmReceiveSpend
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("وصولات الإيجار", "Receipts")
        Me.ClientSize = New System.Drawing.Size(402, 360)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnPageSetup, Me.gidRCON0BLD_ID, Me.rpMain, Me.Label10, Me.txtDescription, Me.cboAgent, Me.txtBillDate, Me.txtFromAgentName, Me.txtBillNo, Me.txtTheValue, Me.txtTheValueText, Me.pnlOKCancel, Me.gidID, Me.dbMain, Me.grpPaymentType, Me.Label1, Me.Label2, Me.Label3, Me.pnlCheck, Me.Label8, Me.Label9, Me.Label12, Me.Label11, Me.gidRDAT0PAY_ID, Me.grpIsPaid, Me.lblRealty, Me.btnPreview, Me.btnPayments})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReceiveSpend"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.grpPaymentType.ResumeLayout(False)
        Me.pnlCheck.ResumeLayout(False)
        Me.pnlOKCancel.ResumeLayout(False)
        Me.grpIsPaid.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class 'frmReceiveSpend
