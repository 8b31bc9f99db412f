Imports SharedLibrary

Partial Class frmAllReceive_Spend
    Inherits eForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not _PrintManager Is Nothing Then
                _PrintManager.Dispose()
                _PrintManager = Nothing
            End If
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents Label11 As SharedLibrary.eControlLabel
    Friend WithEvents Label12 As SharedLibrary.eControlLabel
    Friend WithEvents ETextBox1 As SharedLibrary.eTextBox
    Friend WithEvents Label14 As SharedLibrary.eControlLabel
    Friend WithEvents Label15 As SharedLibrary.eControlLabel
    Friend WithEvents Label16 As SharedLibrary.eControlLabel
    Friend WithEvents txtReceiptNo As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel1 As SharedLibrary.eControlLabel
    Friend WithEvents lblPayType As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel2 As SharedLibrary.eControlLabel
    Friend WithEvents cboPayType As EvvaDor.PaymentTypeComboBox
    Friend WithEvents rbMain As EvvaDor.RealtyBrowser
    Friend WithEvents lblPaymentState As SharedLibrary.eControlLabel
    Friend WithEvents cboPaymentState As EvvaDor.PaymentStateComboBox
    Friend WithEvents gidRCON0BLD_ID As SharedLibrary.eGUIDBox
    Friend WithEvents btnShow As EvvaDor.MRButton
    Friend WithEvents btnPreview As EvvaDor.MRButton
    Friend WithEvents chkIncludeChildBuildings As SharedLibrary.eCheckBox
    Friend WithEvents qmMain As SharedLibrary.QueryManager
    Friend WithEvents pnlTotals As System.Windows.Forms.Panel
    Friend WithEvents lblTotalCredit As SharedLibrary.eControlLabel
    Friend WithEvents dgResults As SharedLibrary.eDataGrid
    Friend WithEvents lblTotalDebit As SharedLibrary.eControlLabel
    Friend WithEvents txtFromDate As EvvaDor.DateBox
    Friend WithEvents txtToDate As EvvaDor.DateBox
    Friend WithEvents lblTotalBalance As SharedLibrary.eControlLabel
    Friend WithEvents cboAgent As SharedLibrary.eComboBox
    Friend WithEvents pnlGrandTotals As System.Windows.Forms.Panel
    Friend WithEvents lblGrandTotalBalanceDescription As SharedLibrary.eControlLabel
    Friend WithEvents lblGrandTotalCredit As SharedLibrary.eControlLabel
    Friend WithEvents lblGrandTotalDebit As SharedLibrary.eControlLabel
    Friend WithEvents lblGrandTotalBalance As SharedLibrary.eControlLabel
    Friend WithEvents lblPreviousBalanceDescription As SharedLibrary.eControlLabel
    Friend WithEvents lblPreviousCredit As SharedLibrary.eControlLabel
    Friend WithEvents lblPreviousDebit As SharedLibrary.eControlLabel
    Friend WithEvents lblPreviousBalance As SharedLibrary.eControlLabel
    Friend WithEvents pnlPreviousTotal As System.Windows.Forms.Panel
    Friend WithEvents lblTotalBalanceDescription As SharedLibrary.eControlLabel
    Friend WithEvents pnlReceiveReportOptions As System.Windows.Forms.Panel
    Friend WithEvents btnPageSetup As EvvaDor.MRButton
    Friend WithEvents chkPrintOwnerVersion As SharedLibrary.eCheckBox
    Friend WithEvents chkPrintAsCards As SharedLibrary.eCheckBox
    Friend WithEvents btnPreviewCards As EvvaDor.MRButton
    Friend WithEvents lblAgent As SharedLibrary.eControlLabel
    Friend WithEvents numCardsOnPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCardsOnPage As SharedLibrary.eControlLabel
    Friend WithEvents lblBuilding As SharedLibrary.eControlLabel
    Friend WithEvents btnSetBillPaid As EvvaDor.MRButton
    Friend WithEvents btnSetBillUnPaid As EvvaDor.MRButton
    Friend WithEvents btnUndoChanges As EvvaDor.MRButton
    Friend WithEvents btnSaveChanges As EvvaDor.MRButton
    Friend WithEvents lblBalanceLabel As SharedLibrary.eControlLabel
    Friend WithEvents btnDelete As EvvaDor.MRButton
    Friend WithEvents cmSelection As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSelectAll As SharedLibrary.eMenuItem
    Friend WithEvents lblTotalDebitLabel As SharedLibrary.eControlLabel
    Friend WithEvents mnuUnSelectAll As SharedLibrary.eMenuItem
    Friend WithEvents mnuReverseSelection As SharedLibrary.eMenuItem
    Friend WithEvents cboContractState As SharedLibrary.eComboBox
    Friend WithEvents lblTotalCreditLabel As SharedLibrary.eControlLabel
    Friend WithEvents lblContractState As SharedLibrary.eControlLabel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.qmMain = New SharedLibrary.QueryManager(Me.components)
        Me.lblBuilding = New SharedLibrary.eControlLabel
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.btnPreview = New EvvaDor.MRButton
        Me.gidRCON0BLD_ID = New SharedLibrary.eGUIDBox
        Me.lblAgent = New SharedLibrary.eControlLabel
        Me.chkIncludeChildBuildings = New SharedLibrary.eCheckBox
        Me.dgResults = New SharedLibrary.eDataGrid
        Me.btnShow = New EvvaDor.MRButton
        Me.cboAgent = New SharedLibrary.eComboBox
        Me.lblTotalCredit = New SharedLibrary.eControlLabel
        Me.lblTotalDebit = New SharedLibrary.eControlLabel
        Me.lblTotalCreditLabel = New SharedLibrary.eControlLabel
        Me.lblTotalDebitLabel = New SharedLibrary.eControlLabel
        Me.lblBalanceLabel = New SharedLibrary.eControlLabel
        Me.lblTotalBalance = New SharedLibrary.eControlLabel
        Me.pnlTotals = New System.Windows.Forms.Panel
        Me.lblTotalBalanceDescription = New SharedLibrary.eControlLabel
        Me.pnlGrandTotals = New System.Windows.Forms.Panel
        Me.lblGrandTotalBalanceDescription = New SharedLibrary.eControlLabel
        Me.lblGrandTotalCredit = New SharedLibrary.eControlLabel
        Me.lblGrandTotalDebit = New SharedLibrary.eControlLabel
        Me.Label10 = New SharedLibrary.eControlLabel
        Me.Label11 = New SharedLibrary.eControlLabel
        Me.Label12 = New SharedLibrary.eControlLabel
        Me.lblGrandTotalBalance = New SharedLibrary.eControlLabel
        Me.pnlPreviousTotal = New System.Windows.Forms.Panel
        Me.lblPreviousBalanceDescription = New SharedLibrary.eControlLabel
        Me.lblPreviousCredit = New SharedLibrary.eControlLabel
        Me.lblPreviousDebit = New SharedLibrary.eControlLabel
        Me.Label14 = New SharedLibrary.eControlLabel
        Me.Label15 = New SharedLibrary.eControlLabel
        Me.Label16 = New SharedLibrary.eControlLabel
        Me.lblPreviousBalance = New SharedLibrary.eControlLabel
        Me.pnlReceiveReportOptions = New System.Windows.Forms.Panel
        Me.lblCardsOnPage = New SharedLibrary.eControlLabel
        Me.numCardsOnPage = New System.Windows.Forms.NumericUpDown
        Me.chkPrintOwnerVersion = New SharedLibrary.eCheckBox
        Me.chkPrintAsCards = New SharedLibrary.eCheckBox
        Me.btnPreviewCards = New EvvaDor.MRButton
        Me.btnSetBillPaid = New EvvaDor.MRButton
        Me.btnSetBillUnPaid = New EvvaDor.MRButton
        Me.btnUndoChanges = New EvvaDor.MRButton
        Me.btnSaveChanges = New EvvaDor.MRButton
        Me.btnDelete = New EvvaDor.MRButton
        Me.btnPageSetup = New EvvaDor.MRButton
        Me.txtToDate = New EvvaDor.DateBox
        Me.txtFromDate = New EvvaDor.DateBox
        Me.cmSelection = New System.Windows.Forms.ContextMenu
        Me.mnuSelectAll = New SharedLibrary.eMenuItem
        Me.mnuUnSelectAll = New SharedLibrary.eMenuItem
        Me.mnuReverseSelection = New SharedLibrary.eMenuItem
        Me.cboContractState = New SharedLibrary.eComboBox
        Me.lblContractState = New SharedLibrary.eControlLabel
        Me.rbMain = New EvvaDor.RealtyBrowser
        Me.cboPaymentState = New EvvaDor.PaymentStateComboBox
        Me.lblPaymentState = New SharedLibrary.eControlLabel
        Me.cboPayType = New EvvaDor.PaymentTypeComboBox
        Me.lblPayType = New SharedLibrary.eControlLabel
        Me.txtReceiptNo = New SharedLibrary.eTextBox
        Me.EControlLabel1 = New SharedLibrary.eControlLabel
        Me.ETextBox1 = New SharedLibrary.eTextBox
        Me.EControlLabel2 = New SharedLibrary.eControlLabel
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTotals.SuspendLayout()
        Me.pnlGrandTotals.SuspendLayout()
        Me.pnlPreviousTotal.SuspendLayout()
        Me.pnlReceiveReportOptions.SuspendLayout()
        CType(Me.numCardsOnPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'qmMain
        '
        Me.qmMain.CriteriaTarget = SharedLibrary.SharedLibraryData.ConditionTargetEnum.ctMDB
        Me.qmMain.ParentForm = Me
        '
        'lblBuilding
        '
        Me.lblBuilding.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العقار", "Realty")
        Me.lblBuilding.Location = New System.Drawing.Point(640, 12)
        Me.lblBuilding.Name = "lblBuilding"
        Me.lblBuilding.Size = New System.Drawing.Size(56, 16)
        Me.lblBuilding.TabIndex = 50
        '
        'Label3
        '
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("من تاريخ", "From date")
        Me.Label3.Location = New System.Drawing.Point(312, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 49
        '
        'Label2
        '
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلى تاريخ", "To date")
        Me.Label2.Location = New System.Drawing.Point(312, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 52
        '
        'btnPreview
        '
        Me.btnPreview.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معاينة", "Preview")
        Me.btnPreview.Location = New System.Drawing.Point(8, 104)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.TabIndex = 7
        '
        'gidRCON0BLD_ID
        '
        Me.gidRCON0BLD_ID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidRCON0BLD_ID.BoundColumnName = ""
        Me.gidRCON0BLD_ID.Location = New System.Drawing.Point(648, 40)
        Me.gidRCON0BLD_ID.Name = "gidRCON0BLD_ID"
        Me.gidRCON0BLD_ID.Size = New System.Drawing.Size(54, 16)
        Me.gidRCON0BLD_ID.TabIndex = 58
        Me.gidRCON0BLD_ID.Text = "RCON0BLD_ID"
        Me.gidRCON0BLD_ID.Visible = False
        '
        'lblAgent
        '
        Me.lblAgent.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
        Me.lblAgent.Location = New System.Drawing.Point(592, 72)
        Me.lblAgent.Name = "lblAgent"
        Me.lblAgent.Size = New System.Drawing.Size(104, 18)
        Me.lblAgent.TabIndex = 61
        Me.lblAgent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkIncludeChildBuildings
        '
        Me.chkIncludeChildBuildings.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إظهار بيانات الشقق والمكاتب والمحلات التابعة للبناء", "Show data for flats, shops and offices in the building")
        Me.chkIncludeChildBuildings.Checked = True
        Me.chkIncludeChildBuildings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeChildBuildings.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.chkIncludeChildBuildings.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.chkIncludeChildBuildings.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkIncludeChildBuildings.Enabled = False
        Me.chkIncludeChildBuildings.Location = New System.Drawing.Point(384, 40)
        Me.chkIncludeChildBuildings.Name = "chkIncludeChildBuildings"
        Me.chkIncludeChildBuildings.Size = New System.Drawing.Size(256, 24)
        Me.chkIncludeChildBuildings.TabIndex = 0
        '
        'dgResults
        '
        Me.dgResults.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.dgResults.BackColor = System.Drawing.Color.LightSteelBlue
        Me.dgResults.CaptionVisible = False
        Me.dgResults.ChildCombos = New SharedLibrary.eComboBox(4) {Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.ChildCombosCount = 5
        Me.dgResults.ComboColumns = New String(5) {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.CriteriaImageList = Nothing
        Me.dgResults.DataMember = ""
        Me.dgResults.DBRAutoFill = False
        Me.dgResults.DBRReadOnly = True
        Me.dgResults.DBRSelectStatment = "SELECT * FROM QR_AllSpend"
        Me.dgResults.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResults.KeyColumns = New String(5) {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.Location = New System.Drawing.Point(8, 160)
        Me.dgResults.Name = "dgResults"
        Me.dgResults.QueryManager = Nothing
        Me.dgResults.RowHaederNumbersFont = New System.Drawing.Font("Arial", 9.0!)
        Me.dgResults.RowHeaderNumbersColor = System.Drawing.Color.Black
        Me.dgResults.Size = New System.Drawing.Size(688, 240)
        Me.dgResults.TabIndex = 8
        '
        'btnShow
        '
        Me.btnShow.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عرض", "View")
        Me.btnShow.Location = New System.Drawing.Point(88, 104)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.TabIndex = 6
        '
        'cboAgent
        '
        Me.cboAgent.AddEmptyRow = True
        Me.cboAgent.ColumnWidths = "0;30;200"
        Me.cboAgent.CriteriaColumnName = "RCON0AGN.ID"
        Me.cboAgent.DisplayMember = "NameA"
        Me.cboAgent.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgent.DropDownWidth = 200
        Me.cboAgent.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cboAgent.Location = New System.Drawing.Point(448, 72)
        Me.cboAgent.Name = "cboAgent"
        Me.cboAgent.QueryManager = Me.qmMain
        Me.cboAgent.RowSource = "SELECT ID, Code, NameA FROM RCON0AGN WHERE IsOwner = 0 AND IsSpendDestination = 0" & _
            " ORDER BY NameA"
        Me.cboAgent.Size = New System.Drawing.Size(136, 22)
        Me.cboAgent.TabIndex = 4
        Me.cboAgent.ValueMember = "ID"
        '
        'lblTotalCredit
        '
        Me.lblTotalCredit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalCredit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotalCredit.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblTotalCredit.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTotalCredit.Location = New System.Drawing.Point(226, 6)
        Me.lblTotalCredit.Name = "lblTotalCredit"
        Me.lblTotalCredit.Size = New System.Drawing.Size(67, 20)
        Me.lblTotalCredit.TabIndex = 61
        '
        'lblTotalDebit
        '
        Me.lblTotalDebit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalDebit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotalDebit.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblTotalDebit.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTotalDebit.Location = New System.Drawing.Point(406, 6)
        Me.lblTotalDebit.Name = "lblTotalDebit"
        Me.lblTotalDebit.Size = New System.Drawing.Size(67, 20)
        Me.lblTotalDebit.TabIndex = 62
        '
        'lblTotalCreditLabel
        '
        Me.lblTotalCreditLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalCreditLabel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مجموع دائن", "Credit Total")
        Me.lblTotalCreditLabel.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTotalCreditLabel.Location = New System.Drawing.Point(296, 8)
        Me.lblTotalCreditLabel.Name = "lblTotalCreditLabel"
        Me.lblTotalCreditLabel.Size = New System.Drawing.Size(96, 16)
        Me.lblTotalCreditLabel.TabIndex = 59
        '
        'lblTotalDebitLabel
        '
        Me.lblTotalDebitLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalDebitLabel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مجموع مدين", "Debit Total")
        Me.lblTotalDebitLabel.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTotalDebitLabel.Location = New System.Drawing.Point(472, 8)
        Me.lblTotalDebitLabel.Name = "lblTotalDebitLabel"
        Me.lblTotalDebitLabel.Size = New System.Drawing.Size(96, 16)
        Me.lblTotalDebitLabel.TabIndex = 60
        '
        'lblBalanceLabel
        '
        Me.lblBalanceLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBalanceLabel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رصيد ", "Balance")
        Me.lblBalanceLabel.Location = New System.Drawing.Point(144, 6)
        Me.lblBalanceLabel.Name = "lblBalanceLabel"
        Me.lblBalanceLabel.Size = New System.Drawing.Size(64, 16)
        Me.lblBalanceLabel.TabIndex = 54
        '
        'lblTotalBalance
        '
        Me.lblTotalBalance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalBalance.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotalBalance.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblTotalBalance.Location = New System.Drawing.Point(72, 6)
        Me.lblTotalBalance.Name = "lblTotalBalance"
        Me.lblTotalBalance.Size = New System.Drawing.Size(67, 20)
        Me.lblTotalBalance.TabIndex = 57
        '
        'pnlTotals
        '
        Me.pnlTotals.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTotalBalanceDescription, Me.lblTotalCredit, Me.lblTotalDebit, Me.lblTotalCreditLabel, Me.lblTotalDebitLabel, Me.lblBalanceLabel, Me.lblTotalBalance})
        Me.pnlTotals.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlTotals.Location = New System.Drawing.Point(112, 416)
        Me.pnlTotals.Name = "pnlTotals"
        Me.pnlTotals.Size = New System.Drawing.Size(576, 31)
        Me.pnlTotals.TabIndex = 89
        '
        'lblTotalBalanceDescription
        '
        Me.lblTotalBalanceDescription.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblTotalBalanceDescription.Location = New System.Drawing.Point(0, 6)
        Me.lblTotalBalanceDescription.Name = "lblTotalBalanceDescription"
        Me.lblTotalBalanceDescription.Size = New System.Drawing.Size(57, 19)
        Me.lblTotalBalanceDescription.TabIndex = 63
        '
        'pnlGrandTotals
        '
        Me.pnlGrandTotals.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblGrandTotalBalanceDescription, Me.lblGrandTotalCredit, Me.lblGrandTotalDebit, Me.Label10, Me.Label11, Me.Label12, Me.lblGrandTotalBalance})
        Me.pnlGrandTotals.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlGrandTotals.Location = New System.Drawing.Point(112, 448)
        Me.pnlGrandTotals.Name = "pnlGrandTotals"
        Me.pnlGrandTotals.Size = New System.Drawing.Size(576, 31)
        Me.pnlGrandTotals.TabIndex = 89
        '
        'lblGrandTotalBalanceDescription
        '
        Me.lblGrandTotalBalanceDescription.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblGrandTotalBalanceDescription.Location = New System.Drawing.Point(8, 4)
        Me.lblGrandTotalBalanceDescription.Name = "lblGrandTotalBalanceDescription"
        Me.lblGrandTotalBalanceDescription.Size = New System.Drawing.Size(56, 19)
        Me.lblGrandTotalBalanceDescription.TabIndex = 63
        '
        'lblGrandTotalCredit
        '
        Me.lblGrandTotalCredit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblGrandTotalCredit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGrandTotalCredit.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblGrandTotalCredit.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblGrandTotalCredit.Location = New System.Drawing.Point(226, 4)
        Me.lblGrandTotalCredit.Name = "lblGrandTotalCredit"
        Me.lblGrandTotalCredit.Size = New System.Drawing.Size(67, 20)
        Me.lblGrandTotalCredit.TabIndex = 61
        '
        'lblGrandTotalDebit
        '
        Me.lblGrandTotalDebit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblGrandTotalDebit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGrandTotalDebit.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblGrandTotalDebit.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblGrandTotalDebit.Location = New System.Drawing.Point(406, 4)
        Me.lblGrandTotalDebit.Name = "lblGrandTotalDebit"
        Me.lblGrandTotalDebit.Size = New System.Drawing.Size(67, 20)
        Me.lblGrandTotalDebit.TabIndex = 62
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مجموع نهائي دائن", "Credit final total")
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label10.Location = New System.Drawing.Point(293, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(102, 16)
        Me.Label10.TabIndex = 59
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مجموع نهائي مدين", "Debit final total")
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(472, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(99, 16)
        Me.Label11.TabIndex = 60
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رصيد نهائي", "Final balance")
        Me.Label12.Location = New System.Drawing.Point(144, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 16)
        Me.Label12.TabIndex = 54
        '
        'lblGrandTotalBalance
        '
        Me.lblGrandTotalBalance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblGrandTotalBalance.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGrandTotalBalance.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblGrandTotalBalance.Location = New System.Drawing.Point(72, 4)
        Me.lblGrandTotalBalance.Name = "lblGrandTotalBalance"
        Me.lblGrandTotalBalance.Size = New System.Drawing.Size(67, 20)
        Me.lblGrandTotalBalance.TabIndex = 57
        '
        'pnlPreviousTotal
        '
        Me.pnlPreviousTotal.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPreviousBalanceDescription, Me.lblPreviousCredit, Me.lblPreviousDebit, Me.Label14, Me.Label15, Me.Label16, Me.lblPreviousBalance})
        Me.pnlPreviousTotal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlPreviousTotal.Location = New System.Drawing.Point(88, 128)
        Me.pnlPreviousTotal.Name = "pnlPreviousTotal"
        Me.pnlPreviousTotal.Size = New System.Drawing.Size(608, 31)
        Me.pnlPreviousTotal.TabIndex = 89
        '
        'lblPreviousBalanceDescription
        '
        Me.lblPreviousBalanceDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPreviousBalanceDescription.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblPreviousBalanceDescription.Location = New System.Drawing.Point(0, 6)
        Me.lblPreviousBalanceDescription.Name = "lblPreviousBalanceDescription"
        Me.lblPreviousBalanceDescription.Size = New System.Drawing.Size(57, 19)
        Me.lblPreviousBalanceDescription.TabIndex = 63
        '
        'lblPreviousCredit
        '
        Me.lblPreviousCredit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPreviousCredit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPreviousCredit.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblPreviousCredit.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblPreviousCredit.Location = New System.Drawing.Point(240, 6)
        Me.lblPreviousCredit.Name = "lblPreviousCredit"
        Me.lblPreviousCredit.Size = New System.Drawing.Size(60, 20)
        Me.lblPreviousCredit.TabIndex = 61
        '
        'lblPreviousDebit
        '
        Me.lblPreviousDebit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPreviousDebit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPreviousDebit.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblPreviousDebit.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblPreviousDebit.Location = New System.Drawing.Point(440, 6)
        Me.lblPreviousDebit.Name = "lblPreviousDebit"
        Me.lblPreviousDebit.Size = New System.Drawing.Size(60, 20)
        Me.lblPreviousDebit.TabIndex = 62
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label14.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مجموع سابق دائن", "Previous credit total")
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label14.Location = New System.Drawing.Point(304, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(105, 16)
        Me.Label14.TabIndex = 59
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label15.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مجموع سابق مدين", "Previous debit total")
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label15.Location = New System.Drawing.Point(504, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(104, 16)
        Me.Label15.TabIndex = 60
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label16.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رصيد سابق", "Previous balance")
        Me.Label16.Location = New System.Drawing.Point(128, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(88, 16)
        Me.Label16.TabIndex = 54
        '
        'lblPreviousBalance
        '
        Me.lblPreviousBalance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPreviousBalance.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPreviousBalance.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblPreviousBalance.Location = New System.Drawing.Point(64, 6)
        Me.lblPreviousBalance.Name = "lblPreviousBalance"
        Me.lblPreviousBalance.Size = New System.Drawing.Size(60, 20)
        Me.lblPreviousBalance.TabIndex = 57
        '
        'pnlReceiveReportOptions
        '
        Me.pnlReceiveReportOptions.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCardsOnPage, Me.numCardsOnPage, Me.chkPrintOwnerVersion, Me.chkPrintAsCards, Me.btnPreviewCards, Me.btnSetBillPaid, Me.btnSetBillUnPaid, Me.btnUndoChanges, Me.btnSaveChanges, Me.btnDelete, Me.btnPageSetup})
        Me.pnlReceiveReportOptions.Location = New System.Drawing.Point(8, 400)
        Me.pnlReceiveReportOptions.Name = "pnlReceiveReportOptions"
        Me.pnlReceiveReportOptions.Size = New System.Drawing.Size(688, 80)
        Me.pnlReceiveReportOptions.TabIndex = 90
        '
        'lblCardsOnPage
        '
        Me.lblCardsOnPage.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عدد الوصولات في الصفحة", "Receipts in page")
        Me.lblCardsOnPage.Enabled = False
        Me.lblCardsOnPage.Location = New System.Drawing.Point(525, 50)
        Me.lblCardsOnPage.Name = "lblCardsOnPage"
        Me.lblCardsOnPage.Size = New System.Drawing.Size(128, 16)
        Me.lblCardsOnPage.TabIndex = 2
        '
        'numCardsOnPage
        '
        Me.numCardsOnPage.Enabled = False
        Me.numCardsOnPage.Location = New System.Drawing.Point(475, 48)
        Me.numCardsOnPage.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numCardsOnPage.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numCardsOnPage.Name = "numCardsOnPage"
        Me.numCardsOnPage.Size = New System.Drawing.Size(48, 21)
        Me.numCardsOnPage.TabIndex = 1
        Me.numCardsOnPage.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkPrintOwnerVersion
        '
        Me.chkPrintOwnerVersion.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("طباعة نسخة للمالك ونسخة للعميل", "Print two versions, for the owner and the agent")
        Me.chkPrintOwnerVersion.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.chkPrintOwnerVersion.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.chkPrintOwnerVersion.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkPrintOwnerVersion.Enabled = False
        Me.chkPrintOwnerVersion.Location = New System.Drawing.Point(376, 27)
        Me.chkPrintOwnerVersion.Name = "chkPrintOwnerVersion"
        Me.chkPrintOwnerVersion.Size = New System.Drawing.Size(280, 16)
        Me.chkPrintOwnerVersion.TabIndex = 0
        '
        'chkPrintAsCards
        '
        Me.chkPrintAsCards.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("طباعة الوصولات كبطاقات", "Print receipts as cards")
        Me.chkPrintAsCards.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.chkPrintAsCards.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.chkPrintAsCards.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkPrintAsCards.Location = New System.Drawing.Point(456, 5)
        Me.chkPrintAsCards.Name = "chkPrintAsCards"
        Me.chkPrintAsCards.Size = New System.Drawing.Size(216, 17)
        Me.chkPrintAsCards.TabIndex = 0
        '
        'btnPreviewCards
        '
        Me.btnPreviewCards.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معاينة", "Preview")
        Me.btnPreviewCards.Enabled = False
        Me.btnPreviewCards.Location = New System.Drawing.Point(368, 4)
        Me.btnPreviewCards.Name = "btnPreviewCards"
        Me.btnPreviewCards.TabIndex = 54
        '
        'btnSetBillPaid
        '
        Me.btnSetBillPaid.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تسديد", "Mark as paid")
        Me.btnSetBillPaid.Enabled = False
        Me.btnSetBillPaid.Location = New System.Drawing.Point(96, 48)
        Me.btnSetBillPaid.Name = "btnSetBillPaid"
        Me.btnSetBillPaid.TabIndex = 54
        '
        'btnSetBillUnPaid
        '
        Me.btnSetBillUnPaid.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء التسديد", "Mark as unpaid")
        Me.btnSetBillUnPaid.Enabled = False
        Me.btnSetBillUnPaid.Location = New System.Drawing.Point(0, 48)
        Me.btnSetBillUnPaid.Name = "btnSetBillUnPaid"
        Me.btnSetBillUnPaid.Size = New System.Drawing.Size(88, 23)
        Me.btnSetBillUnPaid.TabIndex = 54
        '
        'btnUndoChanges
        '
        Me.btnUndoChanges.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تراجع", "Undo")
        Me.btnUndoChanges.Enabled = False
        Me.btnUndoChanges.Location = New System.Drawing.Point(368, 48)
        Me.btnUndoChanges.Name = "btnUndoChanges"
        Me.btnUndoChanges.TabIndex = 54
        '
        'btnSaveChanges
        '
        Me.btnSaveChanges.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حفظ", "Save")
        Me.btnSaveChanges.Enabled = False
        Me.btnSaveChanges.Location = New System.Drawing.Point(286, 48)
        Me.btnSaveChanges.Name = "btnSaveChanges"
        Me.btnSaveChanges.TabIndex = 54
        '
        'btnDelete
        '
        Me.btnDelete.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حذف", "Delete")
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(190, 48)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.TabIndex = 54
        '
        'btnPageSetup
        '
        Me.btnPageSetup.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إعدادت الصفحة", "Page Setup")
        Me.btnPageSetup.Enabled = False
        Me.btnPageSetup.Location = New System.Drawing.Point(273, 4)
        Me.btnPageSetup.Name = "btnPageSetup"
        Me.btnPageSetup.Size = New System.Drawing.Size(88, 23)
        Me.btnPageSetup.TabIndex = 54
        Me.btnPageSetup.Visible = False
        '
        'txtToDate
        '
        Me.txtToDate.BoundColumnName = "BillDate"
        Me.txtToDate.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtDate
        Me.txtToDate.CriteriaColumnName = "BillDate"
        Me.txtToDate.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
        Me.txtToDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtToDate.Location = New System.Drawing.Point(208, 40)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.QueryManager = Me.qmMain
        Me.txtToDate.Size = New System.Drawing.Size(104, 21)
        Me.txtToDate.TabIndex = 3
        Me.txtToDate.Text = ""
        '
        'txtFromDate
        '
        Me.txtFromDate.BoundColumnName = "BillDate"
        Me.txtFromDate.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtDate
        Me.txtFromDate.CriteriaColumnName = "BillDate"
        Me.txtFromDate.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
        Me.txtFromDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFromDate.Location = New System.Drawing.Point(208, 8)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.QueryManager = Me.qmMain
        Me.txtFromDate.Size = New System.Drawing.Size(104, 21)
        Me.txtFromDate.TabIndex = 2
        Me.txtFromDate.Text = ""
        '
        'cmSelection
        '
        Me.cmSelection.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSelectAll, Me.mnuUnSelectAll, Me.mnuReverseSelection})
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تحديد الكل", "Select All")
        Me.mnuSelectAll.Index = 0
        '
        'mnuUnSelectAll
        '
        Me.mnuUnSelectAll.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء التحديد", "Unselect")
        Me.mnuUnSelectAll.Index = 1
        '
        'mnuReverseSelection
        '
        Me.mnuReverseSelection.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عكس التحديد", "Invert Selection")
        Me.mnuReverseSelection.Index = 2
        '
        'cboContractState
        '
        Me.cboContractState.AddEmptyRow = True
        Me.cboContractState.ColumnWidths = ""
        Me.cboContractState.CriteriaColumnName = ""
        Me.cboContractState.DisplayMember = "ID"
        Me.cboContractState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContractState.DropDownWidth = 130
        Me.cboContractState.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cboContractState.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("العقود المفتوحة فقط", "Open contracts only")), New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("العقود المغلقة فقط", "Closed contracts only")), New SharedLibrary.eComboBox.ValueItem(2, New SharedLibrary.SharedLibraryShared.DualStrings("العقود المفتوحة والمغلقة", "Open and closed contracts"))})
        Me.cboContractState.Location = New System.Drawing.Point(208, 72)
        Me.cboContractState.Name = "cboContractState"
        Me.cboContractState.RowSource = ""
        Me.cboContractState.Size = New System.Drawing.Size(104, 21)
        Me.cboContractState.TabIndex = 1
        Me.cboContractState.ValueMember = "ID"
        '
        'lblContractState
        '
        Me.lblContractState.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حالة العقد", "Con. State")
        Me.lblContractState.Location = New System.Drawing.Point(312, 72)
        Me.lblContractState.Name = "lblContractState"
        Me.lblContractState.Size = New System.Drawing.Size(64, 18)
        Me.lblContractState.TabIndex = 61
        Me.lblContractState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbMain
        '
        Me.rbMain.BuildingSelectionAllowed = True
        Me.rbMain.ContractID = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.rbMain.Location = New System.Drawing.Point(392, 11)
        Me.rbMain.Name = "rbMain"
        Me.rbMain.Size = New System.Drawing.Size(248, 24)
        Me.rbMain.TabIndex = 0
        '
        'cboPaymentState
        '
        Me.cboPaymentState.CriteriaColumnName = "IsPaid"
        Me.cboPaymentState.Location = New System.Drawing.Point(8, 11)
        Me.cboPaymentState.Name = "cboPaymentState"
        Me.cboPaymentState.QueryManager = Me.qmMain
        Me.cboPaymentState.Size = New System.Drawing.Size(104, 21)
        Me.cboPaymentState.TabIndex = 98
        '
        'lblPaymentState
        '
        Me.lblPaymentState.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPaymentState.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حالة الوصل", "Rec. state")
        Me.lblPaymentState.Location = New System.Drawing.Point(120, 16)
        Me.lblPaymentState.Name = "lblPaymentState"
        Me.lblPaymentState.Size = New System.Drawing.Size(64, 16)
        Me.lblPaymentState.TabIndex = 97
        '
        'cboPayType
        '
        Me.cboPayType.CriteriaColumnName = "PaymentType"
        Me.cboPayType.Location = New System.Drawing.Point(8, 42)
        Me.cboPayType.Name = "cboPayType"
        Me.cboPayType.QueryManager = Me.qmMain
        Me.cboPayType.Size = New System.Drawing.Size(104, 21)
        Me.cboPayType.TabIndex = 99
        '
        'lblPayType
        '
        Me.lblPayType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPayType.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("طريقة الدفع", "Pay type")
        Me.lblPayType.Location = New System.Drawing.Point(120, 48)
        Me.lblPayType.Name = "lblPayType"
        Me.lblPayType.Size = New System.Drawing.Size(64, 16)
        Me.lblPayType.TabIndex = 96
        '
        'txtReceiptNo
        '
        Me.txtReceiptNo.BoundColumnName = ""
        Me.txtReceiptNo.CriteriaColumnName = "BillNo"
        Me.txtReceiptNo.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.txtReceiptNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtReceiptNo.Location = New System.Drawing.Point(472, 104)
        Me.txtReceiptNo.Name = "txtReceiptNo"
        Me.txtReceiptNo.QueryManager = Me.qmMain
        Me.txtReceiptNo.Size = New System.Drawing.Size(112, 21)
        Me.txtReceiptNo.TabIndex = 3
        Me.txtReceiptNo.Text = ""
        '
        'EControlLabel1
        '
        Me.EControlLabel1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم الوصل", "Rec. No")
        Me.EControlLabel1.Location = New System.Drawing.Point(592, 104)
        Me.EControlLabel1.Name = "EControlLabel1"
        Me.EControlLabel1.Size = New System.Drawing.Size(56, 16)
        Me.EControlLabel1.TabIndex = 52
        '
        'ETextBox1
        '
        Me.ETextBox1.BoundColumnName = ""
        Me.ETextBox1.CriteriaColumnName = "CheckNo"
        Me.ETextBox1.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.ETextBox1.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.ETextBox1.Location = New System.Drawing.Point(208, 104)
        Me.ETextBox1.Name = "ETextBox1"
        Me.ETextBox1.QueryManager = Me.qmMain
        Me.ETextBox1.Size = New System.Drawing.Size(104, 21)
        Me.ETextBox1.TabIndex = 3
        Me.ETextBox1.Text = ""
        '
        'EControlLabel2
        '
        Me.EControlLabel2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم الشيك", "Check No")
        Me.EControlLabel2.Location = New System.Drawing.Point(320, 107)
        Me.EControlLabel2.Name = "EControlLabel2"
        Me.EControlLabel2.Size = New System.Drawing.Size(56, 16)
        Me.EControlLabel2.TabIndex = 52
        '
        'frmAllReceive_Spend
        '
        Me.AcceptButton = Me.btnShow
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(704, 480)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlReceiveReportOptions, Me.cboPaymentState, Me.lblPaymentState, Me.cboPayType, Me.lblPayType, Me.rbMain, Me.txtToDate, Me.txtFromDate, Me.cboAgent, Me.cboContractState, Me.pnlTotals, Me.dgResults, Me.chkIncludeChildBuildings, Me.btnPreview, Me.Label2, Me.lblBuilding, Me.Label3, Me.btnShow, Me.gidRCON0BLD_ID, Me.lblAgent, Me.pnlGrandTotals, Me.pnlPreviousTotal, Me.lblContractState, Me.txtReceiptNo, Me.EControlLabel1, Me.ETextBox1, Me.EControlLabel2})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAllReceive_Spend"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTotals.ResumeLayout(False)
        Me.pnlGrandTotals.ResumeLayout(False)
        Me.pnlPreviousTotal.ResumeLayout(False)
        Me.pnlReceiveReportOptions.ResumeLayout(False)
        CType(Me.numCardsOnPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
