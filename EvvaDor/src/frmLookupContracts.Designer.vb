Partial Class frmLookupContracts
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

    Friend WithEvents rdoAll As SharedLibrary.eRadioButton
    Friend WithEvents btnPreview As EvvaDor.MRButton
    Friend WithEvents btnOK As EvvaDor.MRButton
    Friend WithEvents lblUnitName As SharedLibrary.eControlLabel

    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents btnCancel As EvvaDor.MRButton
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel1 As SharedLibrary.eControlLabel
    Friend WithEvents Label5 As SharedLibrary.eControlLabel
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents cboAgentName As SharedLibrary.eComboBox
    Friend WithEvents txtToDate As EvvaDor.DateBox
    Friend WithEvents txtFromDate As EvvaDor.DateBox
    Friend WithEvents dgResults As SharedLibrary.eDataGrid
    Friend WithEvents btnShow As EvvaDor.MRButton
    Friend WithEvents rbMain As EvvaDor.RealtyBrowser
    Friend WithEvents lblRealityUsage As SharedLibrary.eControlLabel
    Friend WithEvents txtFromNo As SharedLibrary.eTextBox
    Friend WithEvents txtToNo As SharedLibrary.eTextBox
    Friend WithEvents grpContractState As SharedLibrary.eGroupBox
    Friend WithEvents cboRelaityUsage As EvvaDor.RealtyUsageComboBox
    Friend WithEvents rdoClosed As SharedLibrary.eRadioButton
    Friend WithEvents cboEmployee As SharedLibrary.eComboBox
    Friend WithEvents rdoOpened As SharedLibrary.eRadioButton
    Friend WithEvents ContractTypeComboBox1 As EvvaDor.ContractTypeComboBox
    Friend WithEvents qymContracts As SharedLibrary.QueryManager
    Friend WithEvents pnlContractType As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.qymContracts = New SharedLibrary.QueryManager(Me.components)
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.txtFromNo = New SharedLibrary.eTextBox
        Me.txtFromDate = New EvvaDor.DateBox
        Me.txtToNo = New SharedLibrary.eTextBox
        Me.cboAgentName = New SharedLibrary.eComboBox
        Me.Label10 = New SharedLibrary.eControlLabel
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.dgResults = New SharedLibrary.eDataGrid
        Me.txtToDate = New EvvaDor.DateBox
        Me.Label4 = New SharedLibrary.eControlLabel
        Me.btnPreview = New EvvaDor.MRButton
        Me.btnShow = New EvvaDor.MRButton
        Me.grpContractState = New SharedLibrary.eGroupBox
        Me.rdoAll = New SharedLibrary.eRadioButton
        Me.rdoClosed = New SharedLibrary.eRadioButton
        Me.rdoOpened = New SharedLibrary.eRadioButton
        Me.lblUnitName = New SharedLibrary.eControlLabel
        Me.btnOK = New EvvaDor.MRButton
        Me.btnCancel = New EvvaDor.MRButton
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.pnlContractType = New System.Windows.Forms.Panel
        Me.ContractTypeComboBox1 = New EvvaDor.ContractTypeComboBox
        Me.Label5 = New SharedLibrary.eControlLabel
        Me.rbMain = New EvvaDor.RealtyBrowser
        Me.cboRelaityUsage = New EvvaDor.RealtyUsageComboBox
        Me.lblRealityUsage = New SharedLibrary.eControlLabel
        Me.cboEmployee = New SharedLibrary.eComboBox
        Me.EControlLabel1 = New SharedLibrary.eControlLabel
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpContractState.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.pnlContractType.SuspendLayout()
        Me.SuspendLayout()
        '
        'qymContracts
        '
        Me.qymContracts.CriteriaTarget = SharedLibrary.SharedLibraryData.ConditionTargetEnum.ctMDB
        Me.qymContracts.ParentForm = Me
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("من تاريخ", "From date")
        Me.Label2.Location = New System.Drawing.Point(448, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("من رقم عقد", "From contract No.")
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(565, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 0
        '
        'txtFromNo
        '
        Me.txtFromNo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtFromNo.CriteriaColumnName = "ContractNo"
        Me.txtFromNo.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
        Me.txtFromNo.ExtraDisAllowedChars = "+-"
        Me.txtFromNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFromNo.Location = New System.Drawing.Point(512, 12)
        Me.txtFromNo.Name = "txtFromNo"
        Me.txtFromNo.QueryManager = Me.qymContracts
        Me.txtFromNo.Size = New System.Drawing.Size(53, 21)
        Me.txtFromNo.TabIndex = 1
        Me.txtFromNo.Text = ""
        Me.txtFromNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'txtFromDate
        '
        Me.txtFromDate.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtFromDate.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtDate
        Me.txtFromDate.CriteriaColumnName = "FromDate"
        Me.txtFromDate.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
        Me.txtFromDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFromDate.Location = New System.Drawing.Point(360, 12)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.QueryManager = Me.qymContracts
        Me.txtFromDate.Size = New System.Drawing.Size(88, 21)
        Me.txtFromDate.TabIndex = 3
        Me.txtFromDate.Text = ""
        '
        'txtToNo
        '
        Me.txtToNo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtToNo.CriteriaColumnName = "ContractNo"
        Me.txtToNo.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
        Me.txtToNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtToNo.Location = New System.Drawing.Point(512, 41)
        Me.txtToNo.Name = "txtToNo"
        Me.txtToNo.QueryManager = Me.qymContracts
        Me.txtToNo.Size = New System.Drawing.Size(53, 21)
        Me.txtToNo.TabIndex = 9
        Me.txtToNo.Text = ""
        '
        'cboAgentName
        '
        Me.cboAgentName.AddEmptyRow = True
        Me.cboAgentName.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cboAgentName.ColumnWidths = "0;30;200"
        Me.cboAgentName.CriteriaColumnName = "RCON0AGN_ID"
        Me.cboAgentName.DisplayMember = "NameA"
        Me.cboAgentName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAgentName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgentName.ItemsIndexOffset = 0
        Me.cboAgentName.Location = New System.Drawing.Point(96, 33)
        Me.cboAgentName.Name = "cboAgentName"
        Me.cboAgentName.QueryManager = Me.qymContracts
        Me.cboAgentName.RaiseNotInList = False
        Me.cboAgentName.RowSource = "SELECT ID, Code, NameA FROM RCON0AGN WHERE IsOwner = 0 AND IsSpendDestination = " & _
            "0 Order By NameA"
        Me.cboAgentName.Size = New System.Drawing.Size(184, 22)
        Me.cboAgentName.TabIndex = 5
        Me.cboAgentName.ValueMember = "ID"
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
        Me.Label10.Location = New System.Drawing.Point(288, 36)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 16)
        Me.Label10.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلى رقم عقد", "To contract No.")
        Me.Label3.Location = New System.Drawing.Point(565, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 8
        '
        'dgResults
        '
        Me.dgResults.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.dgResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.dgResults.Location = New System.Drawing.Point(10, 120)
        Me.dgResults.Name = "dgResults"
        Me.dgResults.QueryManager = Nothing
        Me.dgResults.ReadOnly = True
        Me.dgResults.RowHaederNumbersFont = New System.Drawing.Font("Arial", 9.0!)
        Me.dgResults.RowHeaderNumbersColor = System.Drawing.Color.Black
        Me.dgResults.RowHeadersVisible = False
        Me.dgResults.Size = New System.Drawing.Size(622, 336)
        Me.dgResults.TabIndex = 84
        Me.dgResults.TabStop = False
        '
        'txtToDate
        '
        Me.txtToDate.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtToDate.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtDate
        Me.txtToDate.CriteriaColumnName = "ToDate"
        Me.txtToDate.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
        Me.txtToDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtToDate.Location = New System.Drawing.Point(360, 41)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.QueryManager = Me.qymContracts
        Me.txtToDate.Size = New System.Drawing.Size(88, 21)
        Me.txtToDate.TabIndex = 86
        Me.txtToDate.Text = ""
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلى تاريخ", "To date")
        Me.Label4.Location = New System.Drawing.Point(448, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 85
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnPreview.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معاينة", "Preview")
        Me.btnPreview.Location = New System.Drawing.Point(467, 94)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.TabIndex = 88
        '
        'btnShow
        '
        Me.btnShow.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnShow.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عرض", "View")
        Me.btnShow.Location = New System.Drawing.Point(555, 94)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.TabIndex = 89
        '
        'grpContractState
        '
        Me.grpContractState.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حالة العقد", "Contract state")
        Me.grpContractState.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoAll, Me.rdoClosed, Me.rdoOpened})
        Me.grpContractState.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.grpContractState.CriteriaColumnName = "IsClosed"
        Me.grpContractState.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.grpContractState.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.grpContractState.Location = New System.Drawing.Point(8, 8)
        Me.grpContractState.Name = "grpContractState"
        Me.grpContractState.NoCriteriaValue = 100
        Me.grpContractState.QueryManager = Me.qymContracts
        Me.grpContractState.Size = New System.Drawing.Size(80, 104)
        Me.grpContractState.TabIndex = 90
        Me.grpContractState.TabStop = False
        '
        'rdoAll
        '
        Me.rdoAll.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.rdoAll.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الكل", "All")
        Me.rdoAll.Checked = True
        Me.rdoAll.CriteriaColumnName = Nothing
        Me.rdoAll.Location = New System.Drawing.Point(24, 72)
        Me.rdoAll.Name = "rdoAll"
        Me.rdoAll.OptionValue = 100
        Me.rdoAll.Size = New System.Drawing.Size(48, 24)
        Me.rdoAll.TabIndex = 2
        Me.rdoAll.TabStop = True
        '
        'rdoClosed
        '
        Me.rdoClosed.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.rdoClosed.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مغلق", "Closed")
        Me.rdoClosed.CriteriaColumnName = Nothing
        Me.rdoClosed.Location = New System.Drawing.Point(8, 48)
        Me.rdoClosed.Name = "rdoClosed"
        Me.rdoClosed.OptionValue = -1
        Me.rdoClosed.Size = New System.Drawing.Size(64, 24)
        Me.rdoClosed.TabIndex = 1
        '
        'rdoOpened
        '
        Me.rdoOpened.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.rdoOpened.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مفتوح", "Open")
        Me.rdoOpened.CriteriaColumnName = Nothing
        Me.rdoOpened.Location = New System.Drawing.Point(16, 24)
        Me.rdoOpened.Name = "rdoOpened"
        Me.rdoOpened.OptionValue = 0
        Me.rdoOpened.Size = New System.Drawing.Size(56, 24)
        Me.rdoOpened.TabIndex = 0
        '
        'lblUnitName
        '
        Me.lblUnitName.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblUnitName.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العقار", "Realty")
        Me.lblUnitName.Location = New System.Drawing.Point(288, 11)
        Me.lblUnitName.Name = "lblUnitName"
        Me.lblUnitName.Size = New System.Drawing.Size(56, 16)
        Me.lblUnitName.TabIndex = 93
        '
        'btnOK
        '
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(96, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 95
        '
        'btnCancel
        '
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(10, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 95
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnCancel, Me.btnOK})
        Me.pnlButtons.Location = New System.Drawing.Point(0, 434)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(194, 28)
        Me.pnlButtons.TabIndex = 96
        Me.pnlButtons.Visible = False
        '
        'pnlContractType
        '
        Me.pnlContractType.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.pnlContractType.Controls.AddRange(New System.Windows.Forms.Control() {Me.ContractTypeComboBox1, Me.Label5})
        Me.pnlContractType.Location = New System.Drawing.Point(96, 59)
        Me.pnlContractType.Name = "pnlContractType"
        Me.pnlContractType.Size = New System.Drawing.Size(256, 26)
        Me.pnlContractType.TabIndex = 98
        '
        'ContractTypeComboBox1
        '
        Me.ContractTypeComboBox1.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.ContractTypeComboBox1.CriteriaColumnName = "ContractType"
        Me.ContractTypeComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ContractTypeComboBox1.ItemsIndexOffset = -1
        Me.ContractTypeComboBox1.Location = New System.Drawing.Point(0, 2)
        Me.ContractTypeComboBox1.Name = "ContractTypeComboBox1"
        Me.ContractTypeComboBox1.QueryManager = Me.qymContracts
        Me.ContractTypeComboBox1.Size = New System.Drawing.Size(184, 21)
        Me.ContractTypeComboBox1.TabIndex = 99
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("نوع العقد", "Contract type")
        Me.Label5.Location = New System.Drawing.Point(184, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 98
        '
        'rbMain
        '
        Me.rbMain.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.rbMain.BuildingSelectionAllowed = True
        Me.rbMain.ContractID = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.rbMain.Location = New System.Drawing.Point(96, 8)
        Me.rbMain.Name = "rbMain"
        Me.rbMain.Size = New System.Drawing.Size(184, 22)
        Me.rbMain.TabIndex = 100
        '
        'cboRelaityUsage
        '
        Me.cboRelaityUsage.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cboRelaityUsage.CriteriaColumnName = "RCON0USE_ID"
        Me.cboRelaityUsage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRelaityUsage.Location = New System.Drawing.Point(96, 88)
        Me.cboRelaityUsage.Name = "cboRelaityUsage"
        Me.cboRelaityUsage.QueryManager = Me.qymContracts
        Me.cboRelaityUsage.Size = New System.Drawing.Size(184, 21)
        Me.cboRelaityUsage.TabIndex = 101
        '
        'lblRealityUsage
        '
        Me.lblRealityUsage.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblRealityUsage.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الاستخدام", "Usage")
        Me.lblRealityUsage.Location = New System.Drawing.Point(280, 90)
        Me.lblRealityUsage.Name = "lblRealityUsage"
        Me.lblRealityUsage.Size = New System.Drawing.Size(72, 16)
        Me.lblRealityUsage.TabIndex = 102
        '
        'cboEmployee
        '
        Me.cboEmployee.AddEmptyRow = True
        Me.cboEmployee.BoundColumnName = ""
        Me.cboEmployee.CriteriaColumnName = "RCON0EMP_ID"
        Me.cboEmployee.DisplayMember = "NameA"
        Me.cboEmployee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmployee.Location = New System.Drawing.Point(362, 67)
        Me.cboEmployee.Name = "cboEmployee"
        Me.cboEmployee.QueryManager = Me.qymContracts
        Me.cboEmployee.RowSource = "SELECT ID, NameA FROM RCON0EMP ORDER BY NameA"
        Me.cboEmployee.Size = New System.Drawing.Size(205, 21)
        Me.cboEmployee.TabIndex = 103
        Me.cboEmployee.ValueMember = "ID"
        '
        'EControlLabel1
        '
        Me.EControlLabel1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.EControlLabel1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الموظف", "Employee")
        Me.EControlLabel1.Location = New System.Drawing.Point(568, 71)
        Me.EControlLabel1.Name = "EControlLabel1"
        Me.EControlLabel1.Size = New System.Drawing.Size(56, 16)
        Me.EControlLabel1.TabIndex = 8
        '
        'frmLookupContracts
        '
        Me.AcceptButton = Me.btnShow
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اختيار عقود", "Contract Lookup")
        Me.ClientSize = New System.Drawing.Size(642, 465)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboEmployee, Me.cboRelaityUsage, Me.txtToDate, Me.cboAgentName, Me.txtFromDate, Me.lblRealityUsage, Me.rbMain, Me.pnlContractType, Me.lblUnitName, Me.txtToNo, Me.txtFromNo, Me.grpContractState, Me.btnShow, Me.btnPreview, Me.Label4, Me.dgResults, Me.Label10, Me.Label3, Me.Label2, Me.Label1, Me.pnlButtons, Me.EControlLabel1})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(376, 482)
        Me.Name = "frmLookupContracts"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpContractState.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlContractType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
