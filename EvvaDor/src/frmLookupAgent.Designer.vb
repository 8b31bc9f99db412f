Partial Class frmLookupAgent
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.qmMain = New SharedLibrary.QueryManager(Me.components)
        Me.lblNameA = New SharedLibrary.eControlLabel
        Me.lblCode = New SharedLibrary.eControlLabel
        Me.txtCode = New SharedLibrary.eTextBox
        Me.txtNameA = New SharedLibrary.eTextBox
        Me.Label26 = New SharedLibrary.eControlLabel
        Me.txtID_No = New SharedLibrary.eTextBox
        Me.cboNationality = New SharedLibrary.eComboBox
        Me.lblNationality = New SharedLibrary.eControlLabel
        Me.lblID_No = New SharedLibrary.eControlLabel
        Me.cboDegree = New SharedLibrary.eComboBox
        Me.lblSponser = New SharedLibrary.eControlLabel
        Me.txtSPN_Name = New SharedLibrary.eTextBox
        Me.btnOK = New MRButton
        Me.btnCancel = New MRButton
        Me.dgResults = New SharedLibrary.eDataGrid
        Me.btnShow = New MRButton
        Me.pnlAgent = New System.Windows.Forms.Panel
        Me.btnPreview = New MRButton
        Me.pnlButtons = New System.Windows.Forms.Panel
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAgent.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'qmMain
        '
        Me.qmMain.CriteriaTarget = SharedLibrary.SharedLibraryData.ConditionTargetEnum.ctMDB
        Me.qmMain.ParentForm = Me
        '
        'lblNameA
        '
        Me.lblNameA.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblNameA.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الاسم", "Name")
        Me.lblNameA.Location = New System.Drawing.Point(368, 12)
        Me.lblNameA.Name = "lblNameA"
        Me.lblNameA.Size = New System.Drawing.Size(48, 16)
        Me.lblNameA.TabIndex = 2
        '
        'lblCode
        '
        Me.lblCode.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblCode.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الرمز", "Code")
        Me.lblCode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblCode.Location = New System.Drawing.Point(208, 12)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(40, 16)
        Me.lblCode.TabIndex = 0
        '
        'txtCode
        '
        Me.txtCode.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtCode.CriteriaColumnName = "Code"
        Me.txtCode.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.txtCode.ExtraDisAllowedChars = "+-"
        Me.txtCode.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtCode.Location = New System.Drawing.Point(125, 10)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.QueryManager = Me.qmMain
        Me.txtCode.Size = New System.Drawing.Size(75, 21)
        Me.txtCode.TabIndex = 2
        Me.txtCode.Text = ""
        Me.txtCode.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'txtNameA
        '
        Me.txtNameA.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtNameA.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.txtNameA.CriteriaColumnName = "NameA"
        Me.txtNameA.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtNameA.Location = New System.Drawing.Point(264, 10)
        Me.txtNameA.Name = "txtNameA"
        Me.txtNameA.QueryManager = Me.qmMain
        Me.txtNameA.Size = New System.Drawing.Size(103, 21)
        Me.txtNameA.TabIndex = 1
        Me.txtNameA.Text = ""
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label26.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الدرجة", "Rating")
        Me.Label26.Location = New System.Drawing.Point(272, 8)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(48, 16)
        Me.Label26.TabIndex = 6
        '
        'txtID_No
        '
        Me.txtID_No.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtID_No.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.txtID_No.CriteriaColumnName = "ID_No"
        Me.txtID_No.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.txtID_No.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtID_No.Location = New System.Drawing.Point(429, 10)
        Me.txtID_No.Name = "txtID_No"
        Me.txtID_No.QueryManager = Me.qmMain
        Me.txtID_No.Size = New System.Drawing.Size(72, 21)
        Me.txtID_No.TabIndex = 0
        Me.txtID_No.Text = ""
        '
        'cboNationality
        '
        Me.cboNationality.AddEmptyRow = True
        Me.cboNationality.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cboNationality.CriteriaColumnName = "RCON0NAT_ID"
        Me.cboNationality.DisplayMember = "NameA"
        Me.cboNationality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNationality.ItemsIndexOffset = 0
        Me.cboNationality.Location = New System.Drawing.Point(331, 8)
        Me.cboNationality.Name = "cboNationality"
        Me.cboNationality.QueryManager = Me.qmMain
        Me.cboNationality.RaiseNotInList = False
        Me.cboNationality.RowSource = "SELECT ID, NameA FROM RCON0NAT ORDER BY NameA"
        Me.cboNationality.Size = New System.Drawing.Size(75, 21)
        Me.cboNationality.TabIndex = 0
        Me.cboNationality.ValueMember = "ID"
        '
        'lblNationality
        '
        Me.lblNationality.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblNationality.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الجنسية", "Nationality")
        Me.lblNationality.Location = New System.Drawing.Point(408, 10)
        Me.lblNationality.Name = "lblNationality"
        Me.lblNationality.Size = New System.Drawing.Size(64, 16)
        Me.lblNationality.TabIndex = 4
        '
        'lblID_No
        '
        Me.lblID_No.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblID_No.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم البطاقة", "ID No.")
        Me.lblID_No.Location = New System.Drawing.Point(504, 12)
        Me.lblID_No.Name = "lblID_No"
        Me.lblID_No.Size = New System.Drawing.Size(64, 16)
        Me.lblID_No.TabIndex = 8
        '
        'cboDegree
        '
        Me.cboDegree.AddEmptyRow = True
        Me.cboDegree.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cboDegree.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.cboDegree.CriteriaColumnName = "Degree"
        Me.cboDegree.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDegree.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("", "")), New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("جيد", "Good")), New SharedLibrary.eComboBox.ValueItem(2, New SharedLibrary.SharedLibraryShared.DualStrings("مقبول", "Acceptable")), New SharedLibrary.eComboBox.ValueItem(3, New SharedLibrary.SharedLibraryShared.DualStrings("غير جيد", "Inconvenient"))})
        Me.cboDegree.ItemsIndexOffset = 0
        Me.cboDegree.Location = New System.Drawing.Point(168, 8)
        Me.cboDegree.Name = "cboDegree"
        Me.cboDegree.QueryManager = Me.qmMain
        Me.cboDegree.RaiseNotInList = False
        Me.cboDegree.Size = New System.Drawing.Size(104, 21)
        Me.cboDegree.TabIndex = 1
        '
        'lblSponser
        '
        Me.lblSponser.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.lblSponser.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الكفيل", "Sponsor")
        Me.lblSponser.Location = New System.Drawing.Point(104, 8)
        Me.lblSponser.Name = "lblSponser"
        Me.lblSponser.Size = New System.Drawing.Size(48, 16)
        Me.lblSponser.TabIndex = 10
        '
        'txtSPN_Name
        '
        Me.txtSPN_Name.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.txtSPN_Name.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.txtSPN_Name.CriteriaColumnName = "SPN_Name"
        Me.txtSPN_Name.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSPN_Name.Location = New System.Drawing.Point(0, 8)
        Me.txtSPN_Name.Name = "txtSPN_Name"
        Me.txtSPN_Name.QueryManager = Me.qmMain
        Me.txtSPN_Name.Size = New System.Drawing.Size(104, 21)
        Me.txtSPN_Name.TabIndex = 2
        Me.txtSPN_Name.Text = ""
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(88, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(0, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 1
        '
        'dgResults
        '
        Me.dgResults.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.dgResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgResults.BackColor = System.Drawing.Color.LightSteelBlue
        Me.dgResults.CaptionVisible = False
        Me.dgResults.ChildCombos = New SharedLibrary.eComboBox(4) {Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.ChildCombosCount = 5
        Me.dgResults.ComboColumns = New String(5) {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.CriteriaImageList = Nothing
        Me.dgResults.DataMember = ""
        Me.dgResults.DBRAutoFill = False
        Me.dgResults.DBRReadOnly = True
        Me.dgResults.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResults.KeyColumns = New String(5) {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}
        Me.dgResults.Location = New System.Drawing.Point(10, 80)
        Me.dgResults.Name = "dgResults"
        Me.dgResults.QueryManager = Nothing
        Me.dgResults.ReadOnly = True
        Me.dgResults.RowHaederNumbersFont = New System.Drawing.Font("Arial", 9.0!)
        Me.dgResults.RowHeaderNumbersColor = System.Drawing.Color.Black
        Me.dgResults.RowHeadersVisible = False
        Me.dgResults.Size = New System.Drawing.Size(559, 360)
        Me.dgResults.TabIndex = 84
        Me.dgResults.TabStop = False
        '
        'btnShow
        '
        Me.btnShow.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عرض", "View")
        Me.btnShow.Location = New System.Drawing.Point(11, 10)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.TabIndex = 3
        '
        'pnlAgent
        '
        Me.pnlAgent.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.pnlAgent.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblNationality, Me.cboNationality, Me.Label26, Me.lblSponser, Me.txtSPN_Name, Me.cboDegree})
        Me.pnlAgent.Location = New System.Drawing.Point(96, 38)
        Me.pnlAgent.Name = "pnlAgent"
        Me.pnlAgent.Size = New System.Drawing.Size(472, 34)
        Me.pnlAgent.TabIndex = 91
        '
        'btnPreview
        '
        Me.btnPreview.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معاينة", "Preview")
        Me.btnPreview.Location = New System.Drawing.Point(11, 40)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.TabIndex = 4
        '
        'pnlButtons
        '
        Me.pnlButtons.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel})
        Me.pnlButtons.Location = New System.Drawing.Point(8, 446)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(192, 30)
        Me.pnlButtons.TabIndex = 92
        '
        'frmLookupAgent
        '
        Me.AcceptButton = Me.btnShow
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(577, 479)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnShow, Me.dgResults, Me.txtCode, Me.txtNameA, Me.lblNameA, Me.lblCode, Me.pnlAgent, Me.lblID_No, Me.txtID_No, Me.btnPreview, Me.pnlButtons})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(585, 513)
        Me.Name = "frmLookupAgent"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        CType(Me.dgResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAgent.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblCode As SharedLibrary.eControlLabel
    Friend WithEvents lblNationality As SharedLibrary.eControlLabel
    Friend WithEvents lblID_No As SharedLibrary.eControlLabel
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents pnlAgent As System.Windows.Forms.Panel
    Friend WithEvents lblNameA As SharedLibrary.eControlLabel
    Friend WithEvents lblSponser As SharedLibrary.eControlLabel
    Friend WithEvents qmMain As SharedLibrary.QueryManager
    Friend WithEvents btnPreview As MRButton
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents cboNationality As SharedLibrary.eComboBox
    Friend WithEvents dgResults As SharedLibrary.eDataGrid
    Friend WithEvents cboDegree As SharedLibrary.eComboBox
    Friend WithEvents btnOK As MRButton
    Friend WithEvents btnShow As MRButton
    Friend WithEvents txtCode As SharedLibrary.eTextBox
    Friend WithEvents txtID_No As SharedLibrary.eTextBox
    Friend WithEvents Label26 As SharedLibrary.eControlLabel
    Friend WithEvents txtNameA As SharedLibrary.eTextBox
    Friend WithEvents txtSPN_Name As SharedLibrary.eTextBox
End Class
