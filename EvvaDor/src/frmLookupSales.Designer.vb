Partial Class frmLookupSales
    Inherits SharedLibrary.eForm
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtFromNo As SharedLibrary.eTextBox
    Friend WithEvents txtToNo As SharedLibrary.eTextBox
    Friend WithEvents qymContracts As SharedLibrary.QueryManager
    Friend WithEvents btnShow As MRButton
    Friend WithEvents btnPreview As MRButton
    Friend WithEvents lblUnitName As SharedLibrary.eControlLabel
    Friend WithEvents dgResults As SharedLibrary.eDataGrid
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents rbMain As RealtyBrowser
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents txtFromDate As DateBox
    Friend WithEvents cboAgentName As SharedLibrary.eComboBox
    Friend WithEvents txtToDate As DateBox
    Friend WithEvents Label10 As SharedLibrary.eControlLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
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
        Me.lblUnitName = New SharedLibrary.eControlLabel
        Me.rbMain = New EvvaDor.RealtyBrowser
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'qymContracts
        '
        Me.qymContracts.CriteriaTarget = SharedLibrary.SharedLibraryData.ConditionTargetEnum.ctMDB
        Me.qymContracts.ParentForm = Me
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("من تاريخ", "From date")
        Me.Label2.Location = New System.Drawing.Point(360, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("من رقم عقد", "From contract No.")
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(469, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 0
        '
        'txtFromNo
        '
        Me.txtFromNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFromNo.CriteriaColumnName = "ContractNo"
        Me.txtFromNo.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
        Me.txtFromNo.ExtraDisAllowedChars = "+-"
        Me.txtFromNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFromNo.Location = New System.Drawing.Point(416, 12)
        Me.txtFromNo.Name = "txtFromNo"
        Me.txtFromNo.QueryManager = Me.qymContracts
        Me.txtFromNo.Size = New System.Drawing.Size(53, 21)
        Me.txtFromNo.TabIndex = 1
        Me.txtFromNo.Text = ""
        Me.txtFromNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Integers
        '
        'txtFromDate
        '
        Me.txtFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFromDate.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtDate
        Me.txtFromDate.CriteriaColumnName = "ContractFromDate"
        Me.txtFromDate.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
        Me.txtFromDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFromDate.Location = New System.Drawing.Point(248, 12)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.QueryManager = Me.qymContracts
        Me.txtFromDate.Size = New System.Drawing.Size(104, 21)
        Me.txtFromDate.TabIndex = 3
        Me.txtFromDate.Text = ""
        '
        'txtToNo
        '
        Me.txtToNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToNo.CriteriaColumnName = "ContractNo"
        Me.txtToNo.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
        Me.txtToNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtToNo.Location = New System.Drawing.Point(416, 41)
        Me.txtToNo.Name = "txtToNo"
        Me.txtToNo.QueryManager = Me.qymContracts
        Me.txtToNo.Size = New System.Drawing.Size(53, 21)
        Me.txtToNo.TabIndex = 9
        Me.txtToNo.Text = ""
        '
        'cboAgentName
        '
        Me.cboAgentName.AddEmptyRow = True
        Me.cboAgentName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAgentName.ColumnWidths = "0;30;200"
        Me.cboAgentName.CriteriaColumnName = "AgentID"
        Me.cboAgentName.DisplayMember = "NameA"
        Me.cboAgentName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAgentName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgentName.ItemsIndexOffset = 0
        Me.cboAgentName.Location = New System.Drawing.Point(8, 40)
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
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
        Me.Label10.Location = New System.Drawing.Point(200, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 16)
        Me.Label10.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلى رقم عقد", "To contract No.")
        Me.Label3.Location = New System.Drawing.Point(469, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 8
        '
        'dgResults
        '
        Me.dgResults.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.dgResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgResults.BackColor = System.Drawing.Color.LightSteelBlue
        Me.dgResults.CaptionVisible = False
        Me.dgResults.ChildCombos = New SharedLibrary.eComboBox() {Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.ChildCombosCount = 5
        Me.dgResults.ComboColumns = New String() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.CriteriaImageList = Nothing
        Me.dgResults.DataMember = ""
        Me.dgResults.DBRAutoFill = False
        Me.dgResults.DBRReadOnly = True
        Me.dgResults.DBRSelectStatment = "SELECT * FROM Q_Sales"
        Me.dgResults.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResults.IsSerialized = False
        Me.dgResults.KeyColumns = New String() {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.Location = New System.Drawing.Point(10, 112)
        Me.dgResults.Name = "dgResults"
        Me.dgResults.QueryManager = Nothing
        Me.dgResults.ReadOnly = True
        Me.dgResults.RowHaederNumbersFont = New System.Drawing.Font("Arial", 9.0!)
        Me.dgResults.RowHeaderNumbersColor = System.Drawing.Color.Black
        Me.dgResults.RowHeadersVisible = False
        Me.dgResults.Size = New System.Drawing.Size(526, 344)
        Me.dgResults.TabIndex = 84
        Me.dgResults.TabStop = False
        '
        'txtToDate
        '
        Me.txtToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToDate.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtDate
        Me.txtToDate.CriteriaColumnName = "ContractToDate"
        Me.txtToDate.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
        Me.txtToDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtToDate.Location = New System.Drawing.Point(248, 41)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.QueryManager = Me.qymContracts
        Me.txtToDate.Size = New System.Drawing.Size(104, 21)
        Me.txtToDate.TabIndex = 86
        Me.txtToDate.Text = ""
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلى تاريخ", "To date")
        Me.Label4.Location = New System.Drawing.Point(360, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 85
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معاينة", "Preview")
        Me.btnPreview.Location = New System.Drawing.Point(371, 80)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.TabIndex = 88
        '
        'btnShow
        '
        Me.btnShow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShow.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عرض", "View")
        Me.btnShow.Location = New System.Drawing.Point(459, 80)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.TabIndex = 89
        '
        'lblUnitName
        '
        Me.lblUnitName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUnitName.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العقار", "Realty")
        Me.lblUnitName.Location = New System.Drawing.Point(200, 16)
        Me.lblUnitName.Name = "lblUnitName"
        Me.lblUnitName.Size = New System.Drawing.Size(40, 16)
        Me.lblUnitName.TabIndex = 93
        '
        'rbMain
        '
        Me.rbMain.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbMain.BuildingSelectionAllowed = True
        Me.rbMain.ContractID = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.rbMain.Location = New System.Drawing.Point(8, 13)
        Me.rbMain.Name = "rbMain"
        Me.rbMain.Size = New System.Drawing.Size(184, 22)
        Me.rbMain.TabIndex = 100
        '
        'frmLookupSales
        '
        Me.AcceptButton = Me.btnShow
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اختيار عقود", "Contract Lookup")
        Me.ClientSize = New System.Drawing.Size(546, 465)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbMain, Me.lblUnitName, Me.txtToDate, Me.cboAgentName, Me.txtFromDate, Me.txtToNo, Me.txtFromNo, Me.btnShow, Me.btnPreview, Me.Label4, Me.dgResults, Me.Label10, Me.Label3, Me.Label2, Me.Label1})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(376, 482)
        Me.Name = "frmLookupSales"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
