<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLookupReceive_Spend
    Inherits SharedLibrary.eForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnShow As MRButton
    Friend WithEvents grpPaymentType As SharedLibrary.eGroupBox
    Friend WithEvents chkIncludeChildBuildings As SharedLibrary.eCheckBox
    Friend WithEvents cboAgentName As SharedLibrary.eComboBox
    Friend WithEvents gidRCON0BLD_ID As SharedLibrary.eGUIDBox
    Friend WithEvents dgResults As SharedLibrary.eDataGrid
    Friend WithEvents rbMain As RealtyBrowser
    Friend WithEvents txtFromDate As DateBox
    Friend WithEvents pnlBuilding As System.Windows.Forms.Panel
    Friend WithEvents btnPreview As MRButton
    Friend WithEvents txtToDate As DateBox
    Friend WithEvents btnOK As MRButton
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents txtToNo As SharedLibrary.eTextBox
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents qymReceive As SharedLibrary.QueryManager
    Friend WithEvents rdbCache As SharedLibrary.eRadioButton
    Friend WithEvents rdbCheck As SharedLibrary.eRadioButton
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents grpIsPaid As SharedLibrary.eGroupBox
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents rdbPaid As SharedLibrary.eRadioButton
    Friend WithEvents rdbUnPaid As SharedLibrary.eRadioButton
    Friend WithEvents ERadioButton1 As SharedLibrary.eRadioButton
    Friend WithEvents ERadioButton2 As SharedLibrary.eRadioButton
    Friend WithEvents txtFromNo As SharedLibrary.eTextBox
    Friend WithEvents pnlAgentName As System.Windows.Forms.Panel

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.qymReceive = New SharedLibrary.QueryManager(Me.components)
        Me.btnOK = New MRButton
        Me.btnCancel = New MRButton
        Me.dgResults = New SharedLibrary.eDataGrid
        Me.btnPreview = New MRButton
        Me.grpPaymentType = New SharedLibrary.eGroupBox
        Me.ERadioButton2 = New SharedLibrary.eRadioButton
        Me.rdbCache = New SharedLibrary.eRadioButton
        Me.rdbCheck = New SharedLibrary.eRadioButton
        Me.grpIsPaid = New SharedLibrary.eGroupBox
        Me.ERadioButton1 = New SharedLibrary.eRadioButton
        Me.rdbPaid = New SharedLibrary.eRadioButton
        Me.rdbUnPaid = New SharedLibrary.eRadioButton
        Me.btnShow = New MRButton
        Me.pnlAgentName = New System.Windows.Forms.Panel
        Me.txtToDate = New DateBox
        Me.txtFromDate = New DateBox
        Me.cboAgentName = New SharedLibrary.eComboBox
        Me.txtToNo = New SharedLibrary.eTextBox
        Me.txtFromNo = New SharedLibrary.eTextBox
        Me.Label4 = New SharedLibrary.eControlLabel
        Me.Label10 = New SharedLibrary.eControlLabel
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.gidRCON0BLD_ID = New SharedLibrary.eGUIDBox
        Me.pnlBuilding = New System.Windows.Forms.Panel
        Me.rbMain = New RealtyBrowser
        Me.chkIncludeChildBuildings = New SharedLibrary.eCheckBox
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPaymentType.SuspendLayout()
        Me.grpIsPaid.SuspendLayout()
        Me.pnlAgentName.SuspendLayout()
        Me.pnlBuilding.SuspendLayout()
        Me.SuspendLayout()
        '
        'qymReceive
        '
        Me.qymReceive.CriteriaTarget = SharedLibrary.SharedLibraryData.ConditionTargetEnum.ctMDB
        Me.qymReceive.ParentForm = Me
        Me.qymReceive.TrackChanges = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(97, 485)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 7
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(9, 485)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 8
        '
        'dgResults
        '
        Me.dgResults.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(225, Byte))
        Me.dgResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgResults.BackColor = System.Drawing.Color.LightSteelBlue
        Me.dgResults.CaptionVisible = False
        Me.dgResults.ChildCombos = New SharedLibrary.eComboBox() {Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.ChildCombosCount = 5
        Me.dgResults.ComboColumns = New String() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.CriteriaImageList = Nothing
        Me.dgResults.DataMember = ""
        Me.dgResults.DBRAutoFill = False
        Me.dgResults.DBRReadOnly = True
        Me.dgResults.DBRSelectStatment = ""
        Me.dgResults.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResults.IsSerialized = False
        Me.dgResults.KeyColumns = New String() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.Location = New System.Drawing.Point(10, 146)
        Me.dgResults.Name = "dgResults"
        Me.dgResults.QueryManager = Nothing
        Me.dgResults.ReadOnly = True
        Me.dgResults.RowHaederNumbersFont = New System.Drawing.Font("Arial", 9.0!)
        Me.dgResults.RowHeaderNumbersColor = System.Drawing.Color.Black
        Me.dgResults.RowHeadersVisible = False
        Me.dgResults.Size = New System.Drawing.Size(610, 336)
        Me.dgResults.TabIndex = 84
        Me.dgResults.TabStop = False
        '
        'btnPreview
        '
        Me.btnPreview.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معاينة", "Preview")
        Me.btnPreview.Location = New System.Drawing.Point(10, 116)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.TabIndex = 6
        '
        'grpPaymentType
        '
        Me.grpPaymentType.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.grpPaymentType.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("نوع الدفع", "Payment Type")
        Me.grpPaymentType.Controls.AddRange(New System.Windows.Forms.Control() {Me.ERadioButton2, Me.rdbCache, Me.rdbCheck})
        Me.grpPaymentType.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.grpPaymentType.CriteriaColumnName = "PaymentType"
        Me.grpPaymentType.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.grpPaymentType.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpPaymentType.Location = New System.Drawing.Point(10, 6)
        Me.grpPaymentType.Name = "grpPaymentType"
        Me.grpPaymentType.NoCriteriaValue = 100
        Me.grpPaymentType.QueryManager = Me.qymReceive
        Me.grpPaymentType.Size = New System.Drawing.Size(116, 96)
        Me.grpPaymentType.TabIndex = 86
        Me.grpPaymentType.TabStop = False
        '
        'ERadioButton2
        '
        Me.ERadioButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ERadioButton2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الكل", "All")
        Me.ERadioButton2.Checked = True
        Me.ERadioButton2.CriteriaColumnName = Nothing
        Me.ERadioButton2.Location = New System.Drawing.Point(40, 75)
        Me.ERadioButton2.Name = "ERadioButton2"
        Me.ERadioButton2.OptionValue = 100
        Me.ERadioButton2.Size = New System.Drawing.Size(64, 16)
        Me.ERadioButton2.TabIndex = 3
        Me.ERadioButton2.TabStop = True
        '
        'rdbCache
        '
        Me.rdbCache.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbCache.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("نقداً", "Cash")
        Me.rdbCache.CriteriaColumnName = Nothing
        Me.rdbCache.Location = New System.Drawing.Point(40, 31)
        Me.rdbCache.Name = "rdbCache"
        Me.rdbCache.OptionValue = 1
        Me.rdbCache.Size = New System.Drawing.Size(64, 16)
        Me.rdbCache.TabIndex = 0
        '
        'rdbCheck
        '
        Me.rdbCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbCheck.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("شيك", "Check")
        Me.rdbCheck.CriteriaColumnName = Nothing
        Me.rdbCheck.Location = New System.Drawing.Point(40, 53)
        Me.rdbCheck.Name = "rdbCheck"
        Me.rdbCheck.OptionValue = 2
        Me.rdbCheck.Size = New System.Drawing.Size(64, 16)
        Me.rdbCheck.TabIndex = 1
        '
        'grpIsPaid
        '
        Me.grpIsPaid.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.grpIsPaid.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حالة الوصل", "Receipt State")
        Me.grpIsPaid.Controls.AddRange(New System.Windows.Forms.Control() {Me.ERadioButton1, Me.rdbPaid, Me.rdbUnPaid})
        Me.grpIsPaid.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.grpIsPaid.CriteriaColumnName = "IsPaid"
        Me.grpIsPaid.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.grpIsPaid.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpIsPaid.Location = New System.Drawing.Point(139, 5)
        Me.grpIsPaid.Name = "grpIsPaid"
        Me.grpIsPaid.NoCriteriaValue = 100
        Me.grpIsPaid.QueryManager = Me.qymReceive
        Me.grpIsPaid.Size = New System.Drawing.Size(124, 97)
        Me.grpIsPaid.TabIndex = 87
        Me.grpIsPaid.TabStop = False
        '
        'ERadioButton1
        '
        Me.ERadioButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ERadioButton1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الكل", "All")
        Me.ERadioButton1.Checked = True
        Me.ERadioButton1.CriteriaColumnName = Nothing
        Me.ERadioButton1.Location = New System.Drawing.Point(58, 76)
        Me.ERadioButton1.Name = "ERadioButton1"
        Me.ERadioButton1.OptionValue = 100
        Me.ERadioButton1.Size = New System.Drawing.Size(56, 16)
        Me.ERadioButton1.TabIndex = 2
        Me.ERadioButton1.TabStop = True
        '
        'rdbPaid
        '
        Me.rdbPaid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbPaid.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مدفوع", "Paid")
        Me.rdbPaid.CriteriaColumnName = Nothing
        Me.rdbPaid.Location = New System.Drawing.Point(40, 32)
        Me.rdbPaid.Name = "rdbPaid"
        Me.rdbPaid.OptionValue = -1
        Me.rdbPaid.Size = New System.Drawing.Size(72, 16)
        Me.rdbPaid.TabIndex = 0
        '
        'rdbUnPaid
        '
        Me.rdbUnPaid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbUnPaid.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("غير مدفوع", "UnPaid")
        Me.rdbUnPaid.CriteriaColumnName = Nothing
        Me.rdbUnPaid.Location = New System.Drawing.Point(40, 54)
        Me.rdbUnPaid.Name = "rdbUnPaid"
        Me.rdbUnPaid.OptionValue = 0
        Me.rdbUnPaid.Size = New System.Drawing.Size(74, 16)
        Me.rdbUnPaid.TabIndex = 1
        '
        'btnShow
        '
        Me.btnShow.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عرض", "View")
        Me.btnShow.Location = New System.Drawing.Point(94, 116)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.TabIndex = 88
        '
        'pnlAgentName
        '
        Me.pnlAgentName.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtToDate, Me.txtFromDate, Me.cboAgentName, Me.txtToNo, Me.txtFromNo, Me.Label4, Me.Label10, Me.Label3, Me.Label2, Me.Label1})
        Me.pnlAgentName.Location = New System.Drawing.Point(276, 56)
        Me.pnlAgentName.Name = "pnlAgentName"
        Me.pnlAgentName.Size = New System.Drawing.Size(344, 86)
        Me.pnlAgentName.TabIndex = 91
        '
        'txtToDate
        '
        Me.txtToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToDate.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtDate
        Me.txtToDate.CriteriaColumnName = "BillDate"
        Me.txtToDate.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
        Me.txtToDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayMessageBox
        Me.txtToDate.Location = New System.Drawing.Point(4, 61)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.QueryManager = Me.qymReceive
        Me.txtToDate.Size = New System.Drawing.Size(142, 21)
        Me.txtToDate.TabIndex = 100
        Me.txtToDate.Text = ""
        '
        'txtFromDate
        '
        Me.txtFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFromDate.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtDate
        Me.txtFromDate.CriteriaColumnName = "BillDate"
        Me.txtFromDate.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
        Me.txtFromDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayMessageBox
        Me.txtFromDate.Location = New System.Drawing.Point(4, 33)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.QueryManager = Me.qymReceive
        Me.txtFromDate.Size = New System.Drawing.Size(142, 21)
        Me.txtFromDate.TabIndex = 99
        Me.txtFromDate.Text = ""
        '
        'cboAgentName
        '
        Me.cboAgentName.AddEmptyRow = True
        Me.cboAgentName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAgentName.ColumnWidths = "0;30;200"
        Me.cboAgentName.CriteriaColumnName = "RCON0AGN_ID"
        Me.cboAgentName.DisplayMember = "NameA"
        Me.cboAgentName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAgentName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgentName.ItemsIndexOffset = 0
        Me.cboAgentName.Location = New System.Drawing.Point(4, 4)
        Me.cboAgentName.Name = "cboAgentName"
        Me.cboAgentName.QueryManager = Me.qymReceive
        Me.cboAgentName.RaiseNotInList = False
        Me.cboAgentName.RowSource = "SELECT ID, Code, NameA FROM RCON0AGN WHERE IsOwner = 0  AND IsSpendDestination = 0 ORDER BY NameA"
        Me.cboAgentName.Size = New System.Drawing.Size(266, 22)
        Me.cboAgentName.TabIndex = 96
        Me.cboAgentName.ValueMember = "ID"
        '
        'txtToNo
        '
        Me.txtToNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToNo.CriteriaColumnName = "BillNo"
        Me.txtToNo.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
        Me.txtToNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayMessageBox
        Me.txtToNo.Location = New System.Drawing.Point(214, 61)
        Me.txtToNo.Name = "txtToNo"
        Me.txtToNo.QueryManager = Me.qymReceive
        Me.txtToNo.Size = New System.Drawing.Size(56, 21)
        Me.txtToNo.TabIndex = 93
        Me.txtToNo.Text = ""
        '
        'txtFromNo
        '
        Me.txtFromNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFromNo.CriteriaColumnName = "BillNo"
        Me.txtFromNo.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
        Me.txtFromNo.ExtraDisAllowedChars = "+-"
        Me.txtFromNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayMessageBox
        Me.txtFromNo.Location = New System.Drawing.Point(214, 33)
        Me.txtFromNo.Name = "txtFromNo"
        Me.txtFromNo.QueryManager = Me.qymReceive
        Me.txtFromNo.Size = New System.Drawing.Size(56, 21)
        Me.txtFromNo.TabIndex = 91
        Me.txtFromNo.Text = ""
        Me.txtFromNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلى تاريخ", "To date")
        Me.Label4.Location = New System.Drawing.Point(150, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 16)
        Me.Label4.TabIndex = 98
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
        Me.Label10.Location = New System.Drawing.Point(277, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 95
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلى رقم", "To No.")
        Me.Label3.Location = New System.Drawing.Point(299, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 16)
        Me.Label3.TabIndex = 97
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("من تاريخ", "From date")
        Me.Label2.Location = New System.Drawing.Point(150, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 16)
        Me.Label2.TabIndex = 94
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("من رقم", "From No.")
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(299, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 16)
        Me.Label1.TabIndex = 92
        '
        'gidRCON0BLD_ID
        '
        Me.gidRCON0BLD_ID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidRCON0BLD_ID.BoundColumnName = ""
        Me.gidRCON0BLD_ID.Location = New System.Drawing.Point(180, 122)
        Me.gidRCON0BLD_ID.Name = "gidRCON0BLD_ID"
        Me.gidRCON0BLD_ID.Size = New System.Drawing.Size(100, 16)
        Me.gidRCON0BLD_ID.TabIndex = 95
        Me.gidRCON0BLD_ID.Text = "RCON0BLD_ID"
        Me.gidRCON0BLD_ID.Visible = False
        '
        'pnlBuilding
        '
        Me.pnlBuilding.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbMain, Me.chkIncludeChildBuildings})
        Me.pnlBuilding.Location = New System.Drawing.Point(276, 8)
        Me.pnlBuilding.Name = "pnlBuilding"
        Me.pnlBuilding.Size = New System.Drawing.Size(346, 46)
        Me.pnlBuilding.TabIndex = 96
        '
        'rbMain
        '
        Me.rbMain.BuildingSelectionAllowed = True
        Me.rbMain.ContractID = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.rbMain.Name = "rbMain"
        Me.rbMain.Size = New System.Drawing.Size(344, 24)
        Me.rbMain.TabIndex = 96
        '
        'chkIncludeChildBuildings
        '
        Me.chkIncludeChildBuildings.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إظهار مصاريف الشقق والمحلات والمكاتب التابعة للبناء", "Show data for flats, shops and offices in the building")
        Me.chkIncludeChildBuildings.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.chkIncludeChildBuildings.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.chkIncludeChildBuildings.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkIncludeChildBuildings.Enabled = False
        Me.chkIncludeChildBuildings.Location = New System.Drawing.Point(58, 25)
        Me.chkIncludeChildBuildings.Name = "chkIncludeChildBuildings"
        Me.chkIncludeChildBuildings.Size = New System.Drawing.Size(284, 18)
        Me.chkIncludeChildBuildings.TabIndex = 95
        '
        'frmLookupReceive_Spend
        '
        Me.AcceptButton = Me.btnShow
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("وصولات الإيجار", "Receipts")
        Me.ClientSize = New System.Drawing.Size(630, 513)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.gidRCON0BLD_ID, Me.btnShow, Me.grpPaymentType, Me.grpIsPaid, Me.btnPreview, Me.dgResults, Me.btnOK, Me.btnCancel, Me.pnlAgentName, Me.pnlBuilding})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(376, 482)
        Me.Name = "frmLookupReceive_Spend"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPaymentType.ResumeLayout(False)
        Me.grpIsPaid.ResumeLayout(False)
        Me.pnlAgentName.ResumeLayout(False)
        Me.pnlBuilding.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
