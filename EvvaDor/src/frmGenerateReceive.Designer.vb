Imports SharedLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGenerateReceive
    Inherits eForm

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnGenerate = New MRButton
        Me.btnCancel = New MRButton
        Me.gidRCON0BLD_ID = New eGUIDBox
        Me.txtToDate = New DateBox
        Me.qmMain = New QueryManager(Me.components)
        Me.txtFromDate = New DateBox
        Me.lblToDate = New eControlLabel
        Me.lblFromDate = New eControlLabel
        Me.Label1 = New eControlLabel
        Me.dgResults = New eDataGrid
        Me.btnShow = New MRButton
        Me.Label4 = New eControlLabel
        Me.chkIncludeChildBuildings = New eCheckBox
        Me.rbMain = New RealtyBrowser
        Me.cboContractState = New eComboBox
        Me.Label6 = New eControlLabel
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnGenerate
        '
        Me.btnGenerate.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("توليد", "Generate")
        Me.btnGenerate.Location = New System.Drawing.Point(96, 352)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إغلاق", "Close")
        Me.btnCancel.Location = New System.Drawing.Point(8, 352)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 4
        '
        'gidRCON0BLD_ID
        '
        Me.gidRCON0BLD_ID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidRCON0BLD_ID.BoundColumnName = ""
        Me.gidRCON0BLD_ID.Location = New System.Drawing.Point(8, 40)
        Me.gidRCON0BLD_ID.Name = "gidRCON0BLD_ID"
        Me.gidRCON0BLD_ID.Size = New System.Drawing.Size(54, 16)
        Me.gidRCON0BLD_ID.TabIndex = 98
        Me.gidRCON0BLD_ID.Text = "RCON0BLD_ID"
        Me.gidRCON0BLD_ID.Visible = False
        '
        'txtToDate
        '
        Me.txtToDate.BoundColumnName = "BillDate"
        Me.txtToDate.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtDate
        Me.txtToDate.CriteriaColumnName = "PayDate"
        Me.txtToDate.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
        Me.txtToDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtToDate.Location = New System.Drawing.Point(104, 64)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.QueryManager = Me.qmMain
        Me.txtToDate.Size = New System.Drawing.Size(120, 21)
        Me.txtToDate.TabIndex = 1
        Me.txtToDate.Text = ""
        '
        'qmMain
        '
        Me.qmMain.CriteriaTarget = SharedLibrary.SharedLibraryData.ConditionTargetEnum.ctMDB
        Me.qmMain.ParentForm = Me
        '
        'txtFromDate
        '
        Me.txtFromDate.BoundColumnName = "BillDate"
        Me.txtFromDate.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtDate
        Me.txtFromDate.CriteriaColumnName = "PayDate"
        Me.txtFromDate.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
        Me.txtFromDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFromDate.Location = New System.Drawing.Point(320, 64)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.QueryManager = Me.qmMain
        Me.txtFromDate.Size = New System.Drawing.Size(120, 21)
        Me.txtFromDate.TabIndex = 0
        Me.txtFromDate.Text = ""
        '
        'lblToDate
        '
        Me.lblToDate.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلى تاريخ", "To date")
        Me.lblToDate.Location = New System.Drawing.Point(232, 64)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(48, 16)
        Me.lblToDate.TabIndex = 101
        '
        'lblFromDate
        '
        Me.lblFromDate.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("من تاريخ", "From date")
        Me.lblFromDate.Location = New System.Drawing.Point(440, 64)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(56, 16)
        Me.lblFromDate.TabIndex = 99
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label1.Location = New System.Drawing.Point(11, 348)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(490, 2)
        Me.Label1.TabIndex = 103
        '
        'dgResults
        '
        Me.dgResults.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.dgResults.BackColor = System.Drawing.Color.LightSteelBlue
        Me.dgResults.CaptionVisible = False
        Me.dgResults.ChildCombos = New eComboBox(4) {Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.ChildCombosCount = 5
        Me.dgResults.ComboColumns = New String(5) {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.CriteriaImageList = Nothing
        Me.dgResults.DataMember = ""
        Me.dgResults.DBRAutoFill = False
        Me.dgResults.DBRReadOnly = True
        Me.dgResults.DBRSelectStatment = "SELECT ContractNo, UnitName, BuildingName, PayNo, BillNo, PayDate, PayValue, Agen" & _
            "tName  FROM Q_Receipts WHERE RDAT0PAY_ID IS NULL ORDER BY LEN(ContractNo), Contr" & _
            "actNo, PayNo"
        Me.dgResults.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResults.KeyColumns = New String(5) {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.Location = New System.Drawing.Point(8, 96)
        Me.dgResults.Name = "dgResults"
        Me.dgResults.QueryManager = Nothing
        Me.dgResults.ReadOnly = True
        Me.dgResults.RowHaederNumbersFont = New System.Drawing.Font("Arial", 9.0!)
        Me.dgResults.RowHeaderNumbersColor = System.Drawing.Color.Black
        Me.dgResults.Size = New System.Drawing.Size(496, 248)
        Me.dgResults.TabIndex = 2
        '
        'btnShow
        '
        Me.btnShow.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عرض", "View")
        Me.btnShow.Location = New System.Drawing.Point(8, 64)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.TabIndex = 105
        '
        'Label4
        '
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العقار", "Realty")
        Me.Label4.Location = New System.Drawing.Point(448, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 15)
        Me.Label4.TabIndex = 106
        '
        'chkIncludeChildBuildings
        '
        Me.chkIncludeChildBuildings.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إظهار بيانات الشقق والمحلات والمكاتب التابعة للبناء", "Show data for flats, shops and offices in the building")
        Me.chkIncludeChildBuildings.Checked = True
        Me.chkIncludeChildBuildings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeChildBuildings.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.chkIncludeChildBuildings.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.chkIncludeChildBuildings.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkIncludeChildBuildings.Location = New System.Drawing.Point(88, 38)
        Me.chkIncludeChildBuildings.Name = "chkIncludeChildBuildings"
        Me.chkIncludeChildBuildings.Size = New System.Drawing.Size(352, 18)
        Me.chkIncludeChildBuildings.TabIndex = 109
        '
        'rbMain
        '
        Me.rbMain.BuildingSelectionAllowed = True
        Me.rbMain.ContractID = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.rbMain.Location = New System.Drawing.Point(8, 8)
        Me.rbMain.Name = "rbMain"
        Me.rbMain.Size = New System.Drawing.Size(432, 24)
        Me.rbMain.TabIndex = 110
        '
        'cboContractState
        '
        Me.cboContractState.AddEmptyRow = True
        Me.cboContractState.ColumnWidths = ""
        Me.cboContractState.CriteriaColumnName = ""
        Me.cboContractState.DisplayMember = "ID"
        Me.cboContractState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContractState.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cboContractState.Items.AddRange(New Object() {New eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("العقود المفتوحة فقط", "Open contracts only")), New eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("العقود المغلقة فقط", "Closed contracts only")), New eComboBox.ValueItem(2, New SharedLibrary.SharedLibraryShared.DualStrings("العقود المفتوحة والمغلقة", "Open and closed contracts"))})
        Me.cboContractState.Location = New System.Drawing.Point(120, 104)
        Me.cboContractState.Name = "cboContractState"
        Me.cboContractState.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cboContractState.RowSource = ""
        Me.cboContractState.Size = New System.Drawing.Size(124, 21)
        Me.cboContractState.TabIndex = 107
        Me.cboContractState.ValueMember = "ID"
        Me.cboContractState.Visible = False
        '
        'Label6
        '
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حالة العقد", "Contract state")
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label6.Location = New System.Drawing.Point(256, 104)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label6.Size = New System.Drawing.Size(56, 18)
        Me.Label6.TabIndex = 108
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Visible = False
        '
        'frmGenerateReceive
        '
        Me.AcceptButton = Me.btnShow
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("توليد وصولات الإيجار", "Rent Receits Generation")
        Me.ClientSize = New System.Drawing.Size(512, 384)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbMain, Me.chkIncludeChildBuildings, Me.cboContractState, Me.txtToDate, Me.txtFromDate, Me.Label6, Me.Label4, Me.btnShow, Me.dgResults, Me.Label1, Me.lblToDate, Me.lblFromDate, Me.gidRCON0BLD_ID, Me.btnCancel, Me.btnGenerate})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGenerateReceive"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkIncludeChildBuildings As eCheckBox
    Friend WithEvents qmMain As QueryManager
    Friend WithEvents btnGenerate As MRButton
    Friend WithEvents btnShow As MRButton
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents gidRCON0BLD_ID As eGUIDBox
    Friend WithEvents lblToDate As eControlLabel
    Friend WithEvents lblFromDate As eControlLabel
    Friend WithEvents Label1 As eControlLabel
    Friend WithEvents rbMain As RealtyBrowser
    Friend WithEvents cboContractState As eComboBox
    Friend WithEvents Label4 As eControlLabel
    Friend WithEvents Label6 As eControlLabel
    Friend WithEvents dgResults As eDataGrid
    Friend WithEvents txtToDate As DateBox
    Friend WithEvents txtFromDate As DateBox
End Class
