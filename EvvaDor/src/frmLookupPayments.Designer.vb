Partial Class frmLookupPayments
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.qymMeritingPayments = New SharedLibrary.QueryManager(Me.components)
        Me.Label1 = New SharedLibrary.eControlLabel()
        Me.cboAgentName = New SharedLibrary.eComboBox()
        Me.Label10 = New SharedLibrary.eControlLabel()
        Me.Label3 = New SharedLibrary.eControlLabel()
        Me.dgResults = New SharedLibrary.eDataGrid()
        Me.btnPreview = New EvvaDor.MRButton()
        Me.btnShow = New EvvaDor.MRButton()
        Me.txtToDate = New EvvaDor.DateBox()
        Me.cboBuildingName = New SharedLibrary.eComboBox()
        Me.Label2 = New SharedLibrary.eControlLabel()
        Me.txtFromDate = New EvvaDor.DateBox()
        Me.Label4 = New SharedLibrary.eControlLabel()
        Me.lblPaid = New System.Windows.Forms.Label()
        Me.Label5 = New SharedLibrary.eControlLabel()
        Me.lblUnPaid = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.Label7 = New SharedLibrary.eControlLabel()
        Me.cboPaymentState = New EvvaDor.PaymentStateComboBox()
        Me.EControlLabel1 = New SharedLibrary.eControlLabel()
        Me.cboPayType = New EvvaDor.PaymentTypeComboBox()
        Me.EControlLabel2 = New SharedLibrary.eControlLabel()
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'qymMeritingPayments
        '
        Me.qymMeritingPayments.CriteriaTarget = SharedLibrary.SharedLibraryData.ConditionTargetEnum.ctMDB
        Me.qymMeritingPayments.ParentForm = Me
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البناء", "Building")
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(552, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.TabIndex = 0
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
        Me.cboAgentName.Location = New System.Drawing.Point(408, 41)
        Me.cboAgentName.Name = "cboAgentName"
        Me.cboAgentName.QueryManager = Me.qymMeritingPayments
        Me.cboAgentName.RaiseNotInList = False
        Me.cboAgentName.RowSource = "SELECT ID, Code, NameA FROM RCON0AGN WHERE IsOwner = 0  AND IsSpendDestination = " & _
            "0  ORDER BY NameA"
        Me.cboAgentName.Size = New System.Drawing.Size(136, 22)
        Me.cboAgentName.TabIndex = 5
        Me.cboAgentName.ValueMember = "ID"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
        Me.Label10.Location = New System.Drawing.Point(552, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 16)
        Me.Label10.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلى تاريخ", "To date")
        Me.Label3.Location = New System.Drawing.Point(120, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 8
        '
        'dgResults
        '
        Me.dgResults.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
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
        Me.dgResults.DBRSelectStatment = "SELECT * FROM QR_Payments"
        Me.dgResults.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResults.IsSerialized = False
        Me.dgResults.KeyColumns = New String() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.Location = New System.Drawing.Point(10, 95)
        Me.dgResults.Name = "dgResults"
        Me.dgResults.QueryManager = Nothing
        Me.dgResults.ReadOnly = True
        Me.dgResults.RowHaederNumbersFont = New System.Drawing.Font("Arial", 9.0!)
        Me.dgResults.RowHeaderNumbersColor = System.Drawing.Color.Black
        Me.dgResults.RowHeadersVisible = False
        Me.dgResults.Size = New System.Drawing.Size(596, 345)
        Me.dgResults.TabIndex = 84
        Me.dgResults.TabStop = False
        '
        'btnPreview
        '
        Me.btnPreview.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معاينة", "Preview")
        Me.btnPreview.Location = New System.Drawing.Point(12, 68)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.TabIndex = 88
        '
        'btnShow
        '
        Me.btnShow.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عرض", "View")
        Me.btnShow.Location = New System.Drawing.Point(94, 68)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.TabIndex = 89
        '
        'txtToDate
        '
        Me.txtToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToDate.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtDate
        Me.txtToDate.CriteriaColumnName = "PayDate"
        Me.txtToDate.CriteriaExtra = " OR PayDate IS NULL"
        Me.txtToDate.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
        Me.txtToDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtToDate.Location = New System.Drawing.Point(12, 40)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.QueryManager = Me.qymMeritingPayments
        Me.txtToDate.Size = New System.Drawing.Size(106, 21)
        Me.txtToDate.TabIndex = 90
        Me.txtToDate.Text = ""
        '
        'cboBuildingName
        '
        Me.cboBuildingName.AddEmptyRow = True
        Me.cboBuildingName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBuildingName.ColumnWidths = "0;30;200"
        Me.cboBuildingName.CriteriaColumnName = "Building_RCON0BLD_ID"
        Me.cboBuildingName.DisplayMember = "NameA"
        Me.cboBuildingName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboBuildingName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBuildingName.ItemsIndexOffset = 0
        Me.cboBuildingName.Location = New System.Drawing.Point(408, 11)
        Me.cboBuildingName.Name = "cboBuildingName"
        Me.cboBuildingName.QueryManager = Me.qymMeritingPayments
        Me.cboBuildingName.RaiseNotInList = False
        Me.cboBuildingName.RowSource = "SELECT ID, Code, NameA FROM Q_Buildings"
        Me.cboBuildingName.Size = New System.Drawing.Size(136, 22)
        Me.cboBuildingName.TabIndex = 91
        Me.cboBuildingName.ValueMember = "ID"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("من تاريخ", "From date")
        Me.Label2.Location = New System.Drawing.Point(120, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 8
        '
        'txtFromDate
        '
        Me.txtFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFromDate.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtDate
        Me.txtFromDate.CriteriaColumnName = "PayDate"
        Me.txtFromDate.CriteriaExtra = " OR PayDate IS NULL"
        Me.txtFromDate.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
        Me.txtFromDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFromDate.Location = New System.Drawing.Point(12, 12)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.QueryManager = Me.qymMeritingPayments
        Me.txtFromDate.Size = New System.Drawing.Size(106, 21)
        Me.txtFromDate.TabIndex = 90
        Me.txtFromDate.Text = ""
        '
        'Label4
        '
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مدفوع:", "Paid:")
        Me.Label4.Location = New System.Drawing.Point(560, 448)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.TabIndex = 93
        '
        'lblPaid
        '
        Me.lblPaid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPaid.Location = New System.Drawing.Point(480, 448)
        Me.lblPaid.Name = "lblPaid"
        Me.lblPaid.Size = New System.Drawing.Size(72, 24)
        Me.lblPaid.TabIndex = 94
        '
        'Label5
        '
        Me.Label5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("غير مدفوع:", "Unpaid:")
        Me.Label5.Location = New System.Drawing.Point(392, 448)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 93
        '
        'lblUnPaid
        '
        Me.lblUnPaid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUnPaid.Location = New System.Drawing.Point(320, 448)
        Me.lblUnPaid.Name = "lblUnPaid"
        Me.lblUnPaid.Size = New System.Drawing.Size(72, 24)
        Me.lblUnPaid.TabIndex = 94
        '
        'lblTotal
        '
        Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal.Location = New System.Drawing.Point(160, 448)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(72, 24)
        Me.lblTotal.TabIndex = 94
        '
        'Label7
        '
        Me.Label7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المجموع:", "Total:")
        Me.Label7.Location = New System.Drawing.Point(232, 448)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 16)
        Me.Label7.TabIndex = 93
        '
        'cboPaymentState
        '
        Me.cboPaymentState.CriteriaColumnName = "IsPaid"
        Me.cboPaymentState.Location = New System.Drawing.Point(208, 12)
        Me.cboPaymentState.Name = "cboPaymentState"
        Me.cboPaymentState.QueryManager = Me.qymMeritingPayments
        Me.cboPaymentState.Size = New System.Drawing.Size(112, 21)
        Me.cboPaymentState.TabIndex = 95
        '
        'EControlLabel1
        '
        Me.EControlLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حالة الدفعة", "State")
        Me.EControlLabel1.Location = New System.Drawing.Point(320, 12)
        Me.EControlLabel1.Name = "EControlLabel1"
        Me.EControlLabel1.Size = New System.Drawing.Size(64, 16)
        Me.EControlLabel1.TabIndex = 8
        '
        'cboPayType
        '
        Me.cboPayType.CriteriaColumnName = "PaymentType"
        Me.cboPayType.Location = New System.Drawing.Point(208, 40)
        Me.cboPayType.Name = "cboPayType"
        Me.cboPayType.QueryManager = Me.qymMeritingPayments
        Me.cboPayType.Size = New System.Drawing.Size(112, 21)
        Me.cboPayType.TabIndex = 95
        '
        'EControlLabel2
        '
        Me.EControlLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("طريقة الدفع", "Pay type")
        Me.EControlLabel2.Location = New System.Drawing.Point(320, 40)
        Me.EControlLabel2.Name = "EControlLabel2"
        Me.EControlLabel2.Size = New System.Drawing.Size(64, 16)
        Me.EControlLabel2.TabIndex = 8
        '
        'frmLookupPayments
        '
        Me.AcceptButton = Me.btnShow
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اختيار دفعات", "Payment Lookup")
        Me.ClientSize = New System.Drawing.Size(616, 482)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboPaymentState, Me.lblPaid, Me.Label4, Me.cboBuildingName, Me.txtToDate, Me.cboAgentName, Me.txtFromDate, Me.btnShow, Me.btnPreview, Me.dgResults, Me.Label10, Me.Label3, Me.Label1, Me.Label2, Me.Label5, Me.lblUnPaid, Me.lblTotal, Me.Label7, Me.EControlLabel1, Me.cboPayType, Me.EControlLabel2})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(376, 482)
        Me.Name = "frmLookupPayments"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents qymMeritingPayments As SharedLibrary.QueryManager
    Friend WithEvents lblPaid As System.Windows.Forms.Label
    Friend WithEvents Label5 As SharedLibrary.eControlLabel
    Friend WithEvents lblUnPaid As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents EControlLabel2 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel1 As SharedLibrary.eControlLabel
    Friend WithEvents cboAgentName As SharedLibrary.eComboBox
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents btnPreview As EvvaDor.MRButton
    Friend WithEvents txtToDate As EvvaDor.DateBox
    Friend WithEvents cboBuildingName As SharedLibrary.eComboBox
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents txtFromDate As EvvaDor.DateBox
    Friend WithEvents dgResults As SharedLibrary.eDataGrid
    Friend WithEvents btnShow As EvvaDor.MRButton
    Friend WithEvents Label7 As SharedLibrary.eControlLabel
    Friend WithEvents cboPaymentState As EvvaDor.PaymentStateComboBox
    Friend WithEvents cboPayType As EvvaDor.PaymentTypeComboBox
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
End Class
