Partial Class frmAgents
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

    Friend WithEvents EControlLabel18 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel17 As SharedLibrary.eControlLabel
    Friend WithEvents ETextBox4 As SharedLibrary.eTextBox
    Friend WithEvents ETextBox3 As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel3 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel5 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel16 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel4 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel14 As SharedLibrary.eControlLabel
    Friend WithEvents EGroupBox5 As SharedLibrary.eGroupBox
    Friend WithEvents ETextBox1 As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel15 As SharedLibrary.eControlLabel
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents txtCode As SharedLibrary.eTextBox
    Friend WithEvents txtMilitaryIDNo As SharedLibrary.eTextBox
    Friend WithEvents btnOK As MRButton
    Friend WithEvents Label18 As SharedLibrary.eControlLabel
    Friend WithEvents Label19 As SharedLibrary.eControlLabel
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel13 As SharedLibrary.eControlLabel
    Friend WithEvents Label20 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents Label21 As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label23 As SharedLibrary.eControlLabel
    Friend WithEvents txtBankName As SharedLibrary.eTextBox
    Friend WithEvents Label24 As SharedLibrary.eControlLabel
    Friend WithEvents Label7 As SharedLibrary.eControlLabel
    Friend WithEvents txtID_No As SharedLibrary.eTextBox
    Friend WithEvents Label31 As SharedLibrary.eControlLabel
    Friend WithEvents txtNameA As SharedLibrary.eTextBox
    Friend WithEvents Label9 As SharedLibrary.eControlLabel
    Friend WithEvents txtSPN_Fax As SharedLibrary.eTextBox
    Friend WithEvents txtAddress As SharedLibrary.eTextBox
    Friend WithEvents txtSPN_Mobil As SharedLibrary.eTextBox
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents Label11 As SharedLibrary.eControlLabel
    Friend WithEvents txtSPN_Phone2 As SharedLibrary.eTextBox
    Friend WithEvents txtPhone1 As SharedLibrary.eTextBox
    Friend WithEvents Label12 As SharedLibrary.eControlLabel
    Friend WithEvents txtSPN_Phone1 As SharedLibrary.eTextBox
    Friend WithEvents Label13 As SharedLibrary.eControlLabel
    Friend WithEvents txtSPN_ID_Source As SharedLibrary.eTextBox
    Friend WithEvents txtPhone2 As SharedLibrary.eTextBox
    Friend WithEvents Label14 As SharedLibrary.eControlLabel
    Friend WithEvents txtSPN_ID_No As SharedLibrary.eTextBox
    Friend WithEvents Label15 As SharedLibrary.eControlLabel
    Friend WithEvents txtSPN_Name As SharedLibrary.eTextBox
    Friend WithEvents txtMobil As SharedLibrary.eTextBox
    Friend WithEvents Label26 As SharedLibrary.eControlLabel
    Friend WithEvents Label16 As SharedLibrary.eControlLabel
    Friend WithEvents cboDegree As SharedLibrary.eComboBox
    Friend WithEvents Label17 As SharedLibrary.eControlLabel
    Friend WithEvents txtFax As SharedLibrary.eTextBox
    Friend WithEvents cboNationality As SharedLibrary.eComboBox
    Friend WithEvents cboSPN_Nationality As SharedLibrary.eComboBox
    Friend WithEvents txtRemarks As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel1 As SharedLibrary.eControlLabel
    Friend WithEvents dbAgents As SharedLibrary.DataBinder
    Friend WithEvents EControlLabel2 As SharedLibrary.eControlLabel
    Friend WithEvents tcAgents As System.Windows.Forms.TabControl
    Friend WithEvents EControlLabel11 As SharedLibrary.eControlLabel
    Friend WithEvents tpAgent As SharedLibrary.eTabPage
    Friend WithEvents tpSponcer As SharedLibrary.eTabPage
    Friend WithEvents Label28 As SharedLibrary.eControlLabel
    Friend WithEvents Label29 As SharedLibrary.eControlLabel
    Friend WithEvents gidID As SharedLibrary.eGUIDBox
    Friend WithEvents Label33 As SharedLibrary.eControlLabel
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents ETextBox2 As SharedLibrary.eTextBox
    Friend WithEvents pnlCardButtons As System.Windows.Forms.Panel
    Friend WithEvents tpPictures As SharedLibrary.eTabPage
    Friend WithEvents ofdImage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtPOBox As SharedLibrary.eTextBox
    Friend WithEvents Label34 As SharedLibrary.eControlLabel
    Friend WithEvents gidAgentPicture_ID As SharedLibrary.eGUIDBox
    Friend WithEvents gidSponsorPicture_ID As SharedLibrary.eGUIDBox
    Friend WithEvents tpAgentAdditionalInfo As SharedLibrary.eTabPage
    Friend WithEvents Label35 As SharedLibrary.eControlLabel
    Friend WithEvents Label36 As SharedLibrary.eControlLabel
    Friend WithEvents picAgent As PictureManager
    Friend WithEvents picSponsor As PictureManager
    Friend WithEvents DateBox1 As DateBox
    Friend WithEvents EGroupBox1 As SharedLibrary.eGroupBox
    Friend WithEvents Label22 As SharedLibrary.eControlLabel
    Friend WithEvents txtSPN_ID_Date As DateBox
    Friend WithEvents cboAdditionalIDType As SharedLibrary.eComboBox
    Friend WithEvents txtResidencyNo As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel6 As SharedLibrary.eControlLabel
    Friend WithEvents txtPassportNo As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel12 As SharedLibrary.eControlLabel
    Friend WithEvents txtPassportIssueDate As DateBox
    Friend WithEvents txtPassportExpDate As DateBox
    Friend WithEvents txtResidencyIssueDate As DateBox
    Friend WithEvents EControlLabel8 As SharedLibrary.eControlLabel
    Friend WithEvents txtAdditionalIDNo As SharedLibrary.eTextBox
    Friend WithEvents txtProfession As SharedLibrary.eTextBox
    Friend WithEvents EGroupBox2 As SharedLibrary.eGroupBox
    Friend WithEvents EControlLabel9 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel7 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel10 As SharedLibrary.eControlLabel
    Friend WithEvents txtBirthPlace As SharedLibrary.eTextBox
    Friend WithEvents EGroupBox3 As SharedLibrary.eGroupBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAgents))
        Me.tcAgents = New System.Windows.Forms.TabControl
        Me.tpAgent = New SharedLibrary.eTabPage
        Me.EControlLabel14 = New SharedLibrary.eControlLabel
        Me.DateBox1 = New EvvaDor.DateBox
        Me.dbAgents = New SharedLibrary.DataBinder
        Me.EGroupBox1 = New SharedLibrary.eGroupBox
        Me.EControlLabel4 = New SharedLibrary.eControlLabel
        Me.txtPassportExpDate = New EvvaDor.DateBox
        Me.EControlLabel3 = New SharedLibrary.eControlLabel
        Me.txtPassportIssueDate = New EvvaDor.DateBox
        Me.EControlLabel2 = New SharedLibrary.eControlLabel
        Me.txtPassportNo = New SharedLibrary.eTextBox
        Me.cboNationality = New SharedLibrary.eComboBox
        Me.cboDegree = New SharedLibrary.eComboBox
        Me.Label26 = New SharedLibrary.eControlLabel
        Me.Label10 = New SharedLibrary.eControlLabel
        Me.EControlLabel8 = New SharedLibrary.eControlLabel
        Me.txtProfession = New SharedLibrary.eTextBox
        Me.EGroupBox2 = New SharedLibrary.eGroupBox
        Me.txtResidencyIssueDate = New EvvaDor.DateBox
        Me.EControlLabel5 = New SharedLibrary.eControlLabel
        Me.txtResidencyNo = New SharedLibrary.eTextBox
        Me.EControlLabel6 = New SharedLibrary.eControlLabel
        Me.EControlLabel9 = New SharedLibrary.eControlLabel
        Me.txtBirthPlace = New SharedLibrary.eTextBox
        Me.EControlLabel10 = New SharedLibrary.eControlLabel
        Me.EGroupBox3 = New SharedLibrary.eGroupBox
        Me.EControlLabel7 = New SharedLibrary.eControlLabel
        Me.txtAdditionalIDNo = New SharedLibrary.eTextBox
        Me.EControlLabel12 = New SharedLibrary.eControlLabel
        Me.cboAdditionalIDType = New SharedLibrary.eComboBox
        Me.EGroupBox5 = New SharedLibrary.eGroupBox
        Me.txtID_No = New SharedLibrary.eTextBox
        Me.txtMilitaryIDNo = New SharedLibrary.eTextBox
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.EControlLabel15 = New SharedLibrary.eControlLabel
        Me.tpAgentAdditionalInfo = New SharedLibrary.eTabPage
        Me.txtRemarks = New SharedLibrary.eTextBox
        Me.Label15 = New SharedLibrary.eControlLabel
        Me.Label14 = New SharedLibrary.eControlLabel
        Me.Label13 = New SharedLibrary.eControlLabel
        Me.Label12 = New SharedLibrary.eControlLabel
        Me.Label11 = New SharedLibrary.eControlLabel
        Me.Label9 = New SharedLibrary.eControlLabel
        Me.txtFax = New SharedLibrary.eTextBox
        Me.txtMobil = New SharedLibrary.eTextBox
        Me.txtPhone2 = New SharedLibrary.eTextBox
        Me.txtPhone1 = New SharedLibrary.eTextBox
        Me.txtAddress = New SharedLibrary.eTextBox
        Me.Label31 = New SharedLibrary.eControlLabel
        Me.Label7 = New SharedLibrary.eControlLabel
        Me.txtPOBox = New SharedLibrary.eTextBox
        Me.ETextBox2 = New SharedLibrary.eTextBox
        Me.EControlLabel11 = New SharedLibrary.eControlLabel
        Me.ETextBox4 = New SharedLibrary.eTextBox
        Me.EControlLabel17 = New SharedLibrary.eControlLabel
        Me.EControlLabel13 = New SharedLibrary.eControlLabel
        Me.ETextBox3 = New SharedLibrary.eTextBox
        Me.txtBankName = New SharedLibrary.eTextBox
        Me.EControlLabel16 = New SharedLibrary.eControlLabel
        Me.EControlLabel18 = New SharedLibrary.eControlLabel
        Me.tpSponcer = New SharedLibrary.eTabPage
        Me.EControlLabel1 = New SharedLibrary.eControlLabel
        Me.ETextBox1 = New SharedLibrary.eTextBox
        Me.Label28 = New SharedLibrary.eControlLabel
        Me.cboSPN_Nationality = New SharedLibrary.eComboBox
        Me.Label16 = New SharedLibrary.eControlLabel
        Me.Label17 = New SharedLibrary.eControlLabel
        Me.Label18 = New SharedLibrary.eControlLabel
        Me.Label19 = New SharedLibrary.eControlLabel
        Me.Label20 = New SharedLibrary.eControlLabel
        Me.Label21 = New SharedLibrary.eControlLabel
        Me.Label22 = New SharedLibrary.eControlLabel
        Me.Label23 = New SharedLibrary.eControlLabel
        Me.Label24 = New SharedLibrary.eControlLabel
        Me.txtSPN_Fax = New SharedLibrary.eTextBox
        Me.txtSPN_Mobil = New SharedLibrary.eTextBox
        Me.txtSPN_Phone2 = New SharedLibrary.eTextBox
        Me.txtSPN_Phone1 = New SharedLibrary.eTextBox
        Me.txtSPN_ID_Source = New SharedLibrary.eTextBox
        Me.txtSPN_ID_Date = New EvvaDor.DateBox
        Me.txtSPN_ID_No = New SharedLibrary.eTextBox
        Me.txtSPN_Name = New SharedLibrary.eTextBox
        Me.Label29 = New SharedLibrary.eControlLabel
        Me.tpPictures = New SharedLibrary.eTabPage
        Me.picAgent = New EvvaDor.PictureManager
        Me.gidSponsorPicture_ID = New SharedLibrary.eGUIDBox
        Me.Label35 = New SharedLibrary.eControlLabel
        Me.gidAgentPicture_ID = New SharedLibrary.eGUIDBox
        Me.Label34 = New SharedLibrary.eControlLabel
        Me.Label36 = New SharedLibrary.eControlLabel
        Me.picSponsor = New EvvaDor.PictureManager
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.txtNameA = New SharedLibrary.eTextBox
        Me.txtCode = New SharedLibrary.eTextBox
        Me.gidID = New SharedLibrary.eGUIDBox
        Me.Label33 = New SharedLibrary.eControlLabel
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.btnOK = New EvvaDor.MRButton
        Me.btnCancel = New EvvaDor.MRButton
        Me.pnlCardButtons = New System.Windows.Forms.Panel
        Me.ofdImage = New System.Windows.Forms.OpenFileDialog
        Me.tcAgents.SuspendLayout()
        Me.tpAgent.SuspendLayout()
        Me.EGroupBox1.SuspendLayout()
        Me.EGroupBox2.SuspendLayout()
        Me.EGroupBox3.SuspendLayout()
        Me.EGroupBox5.SuspendLayout()
        Me.tpAgentAdditionalInfo.SuspendLayout()
        Me.tpSponcer.SuspendLayout()
        Me.tpPictures.SuspendLayout()
        Me.pnlCardButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcAgents
        '
        Me.tcAgents.Controls.AddRange(New System.Windows.Forms.Control() {Me.tpAgent, Me.tpAgentAdditionalInfo, Me.tpSponcer, Me.tpPictures})
        Me.tcAgents.Location = New System.Drawing.Point(2, 39)
        Me.tcAgents.Name = "tcAgents"
        Me.tcAgents.SelectedIndex = 0
        Me.tcAgents.Size = New System.Drawing.Size(428, 387)
        Me.tcAgents.TabIndex = 2
        '
        'tpAgent
        '
        Me.tpAgent.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
        Me.tpAgent.Controls.AddRange(New System.Windows.Forms.Control() {Me.EControlLabel14, Me.DateBox1, Me.EGroupBox1, Me.cboNationality, Me.cboDegree, Me.Label26, Me.Label10, Me.EControlLabel8, Me.txtProfession, Me.EGroupBox2, Me.EControlLabel9, Me.txtBirthPlace, Me.EControlLabel10, Me.EGroupBox3, Me.EGroupBox5})
        Me.tpAgent.Location = New System.Drawing.Point(4, 22)
        Me.tpAgent.Name = "tpAgent"
        Me.tpAgent.Size = New System.Drawing.Size(420, 361)
        Me.tpAgent.TabIndex = 0
        '
        'EControlLabel14
        '
        Me.EControlLabel14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EControlLabel14.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.EControlLabel14.Location = New System.Drawing.Point(13, 104)
        Me.EControlLabel14.Name = "EControlLabel14"
        Me.EControlLabel14.Size = New System.Drawing.Size(394, 2)
        Me.EControlLabel14.TabIndex = 87
        '
        'DateBox1
        '
        Me.DateBox1.BoundColumnName = "BirthDate"
        Me.DateBox1.DataBinder = Me.dbAgents
        Me.DateBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.DateBox1.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.DateBox1.Location = New System.Drawing.Point(15, 52)
        Me.DateBox1.Name = "DateBox1"
        Me.DateBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DateBox1.Size = New System.Drawing.Size(97, 21)
        Me.DateBox1.TabIndex = 3
        Me.DateBox1.Text = ""
        '
        'dbAgents
        '
        Me.dbAgents.ContainerForm = Me
        Me.dbAgents.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbAgents.IndexColumnName = "Code"
        Me.dbAgents.InterNavigatingDelay = 1
        Me.dbAgents.IsContiniousNavigatingAllowed = False
        Me.dbAgents.Location = New System.Drawing.Point(0, 430)
        Me.dbAgents.Name = "dbAgents"
        Me.dbAgents.SelectStatment = "SELECT * FROM RCON0AGN WHERE IsOwner = 0 AND IsSpendDestination = 0 ORDER BY Code"
        Me.dbAgents.Size = New System.Drawing.Size(432, 30)
        Me.dbAgents.TabIndex = 1
        Me.dbAgents.TabStop = False
        Me.dbAgents.WhereClause = ""
        '
        'EGroupBox1
        '
        Me.EGroupBox1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("جواز السفر", "Passport")
        Me.EGroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.EControlLabel4, Me.txtPassportExpDate, Me.EControlLabel3, Me.txtPassportIssueDate, Me.EControlLabel2, Me.txtPassportNo})
        Me.EGroupBox1.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.EGroupBox1.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.EGroupBox1.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.EGroupBox1.Location = New System.Drawing.Point(7, 112)
        Me.EGroupBox1.Name = "EGroupBox1"
        Me.EGroupBox1.NoCriteriaValue = CType(100, Short)
        Me.EGroupBox1.Size = New System.Drawing.Size(193, 103)
        Me.EGroupBox1.TabIndex = 6
        Me.EGroupBox1.TabStop = False
        '
        'EControlLabel4
        '
        Me.EControlLabel4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ الإنتهاء", "Exp. Date")
        Me.EControlLabel4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.EControlLabel4.Location = New System.Drawing.Point(106, 77)
        Me.EControlLabel4.Name = "EControlLabel4"
        Me.EControlLabel4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EControlLabel4.Size = New System.Drawing.Size(75, 16)
        Me.EControlLabel4.TabIndex = 78
        '
        'txtPassportExpDate
        '
        Me.txtPassportExpDate.BoundColumnName = "PassportExpDate"
        Me.txtPassportExpDate.DataBinder = Me.dbAgents
        Me.txtPassportExpDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtPassportExpDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPassportExpDate.Location = New System.Drawing.Point(8, 73)
        Me.txtPassportExpDate.Name = "txtPassportExpDate"
        Me.txtPassportExpDate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtPassportExpDate.Size = New System.Drawing.Size(96, 21)
        Me.txtPassportExpDate.TabIndex = 2
        Me.txtPassportExpDate.Text = ""
        '
        'EControlLabel3
        '
        Me.EControlLabel3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ الإصدار", "Issue Date")
        Me.EControlLabel3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.EControlLabel3.Location = New System.Drawing.Point(110, 47)
        Me.EControlLabel3.Name = "EControlLabel3"
        Me.EControlLabel3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EControlLabel3.Size = New System.Drawing.Size(73, 16)
        Me.EControlLabel3.TabIndex = 76
        '
        'txtPassportIssueDate
        '
        Me.txtPassportIssueDate.BoundColumnName = "PassportIssueDate"
        Me.txtPassportIssueDate.DataBinder = Me.dbAgents
        Me.txtPassportIssueDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtPassportIssueDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPassportIssueDate.Location = New System.Drawing.Point(8, 45)
        Me.txtPassportIssueDate.Name = "txtPassportIssueDate"
        Me.txtPassportIssueDate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtPassportIssueDate.Size = New System.Drawing.Size(96, 21)
        Me.txtPassportIssueDate.TabIndex = 1
        Me.txtPassportIssueDate.Text = ""
        '
        'EControlLabel2
        '
        Me.EControlLabel2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الرقم", "No")
        Me.EControlLabel2.Location = New System.Drawing.Point(108, 21)
        Me.EControlLabel2.Name = "EControlLabel2"
        Me.EControlLabel2.Size = New System.Drawing.Size(74, 16)
        Me.EControlLabel2.TabIndex = 51
        '
        'txtPassportNo
        '
        Me.txtPassportNo.BoundColumnName = "PassportNo"
        Me.txtPassportNo.DataBinder = Me.dbAgents
        Me.txtPassportNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPassportNo.Location = New System.Drawing.Point(8, 18)
        Me.txtPassportNo.Name = "txtPassportNo"
        Me.txtPassportNo.Size = New System.Drawing.Size(96, 21)
        Me.txtPassportNo.TabIndex = 0
        Me.txtPassportNo.Text = ""
        '
        'cboNationality
        '
        Me.cboNationality.AddEmptyRow = True
        Me.cboNationality.BoundColumnName = "RCON0NAT_ID"
        Me.cboNationality.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.cboNationality.DataBinder = Me.dbAgents
        Me.cboNationality.DisplayMember = "NameA"
        Me.cboNationality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNationality.Location = New System.Drawing.Point(215, 24)
        Me.cboNationality.Name = "cboNationality"
        Me.cboNationality.RaiseNotInList = False
        Me.cboNationality.RowSource = "SELECT ID, NameA FROM RCON0NAT ORDER BY NameA"
        Me.cboNationality.Size = New System.Drawing.Size(108, 21)
        Me.cboNationality.TabIndex = 0
        Me.cboNationality.ValueMember = "ID"
        '
        'cboDegree
        '
        Me.cboDegree.BoundColumnName = "Degree"
        Me.cboDegree.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.cboDegree.DataBinder = Me.dbAgents
        Me.cboDegree.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDegree.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("جيد", "Good")), New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("مقبول", "Acceptable")), New SharedLibrary.eComboBox.ValueItem(2, New SharedLibrary.SharedLibraryShared.DualStrings("غير جيد", "Inconvenient"))})
        Me.cboDegree.Location = New System.Drawing.Point(14, 24)
        Me.cboDegree.Name = "cboDegree"
        Me.cboDegree.RaiseNotInList = False
        Me.cboDegree.Size = New System.Drawing.Size(97, 21)
        Me.cboDegree.TabIndex = 1
        '
        'Label26
        '
        Me.Label26.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الدرجة", "Rating")
        Me.Label26.Location = New System.Drawing.Point(112, 24)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(82, 16)
        Me.Label26.TabIndex = 68
        '
        'Label10
        '
        Me.Label10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الجنسية", "Nationality")
        Me.Label10.Location = New System.Drawing.Point(324, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 16)
        Me.Label10.TabIndex = 58
        '
        'EControlLabel8
        '
        Me.EControlLabel8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المهنة", "Profession")
        Me.EControlLabel8.Location = New System.Drawing.Point(330, 55)
        Me.EControlLabel8.Name = "EControlLabel8"
        Me.EControlLabel8.Size = New System.Drawing.Size(78, 16)
        Me.EControlLabel8.TabIndex = 54
        '
        'txtProfession
        '
        Me.txtProfession.BoundColumnName = "Profession"
        Me.txtProfession.DataBinder = Me.dbAgents
        Me.txtProfession.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtProfession.Location = New System.Drawing.Point(215, 52)
        Me.txtProfession.Name = "txtProfession"
        Me.txtProfession.Size = New System.Drawing.Size(108, 21)
        Me.txtProfession.TabIndex = 2
        Me.txtProfession.Text = ""
        '
        'EGroupBox2
        '
        Me.EGroupBox2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الإقامة", "Residency")
        Me.EGroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtResidencyIssueDate, Me.EControlLabel5, Me.txtResidencyNo, Me.EControlLabel6})
        Me.EGroupBox2.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.EGroupBox2.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.EGroupBox2.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.EGroupBox2.Location = New System.Drawing.Point(208, 216)
        Me.EGroupBox2.Name = "EGroupBox2"
        Me.EGroupBox2.NoCriteriaValue = CType(100, Short)
        Me.EGroupBox2.Size = New System.Drawing.Size(203, 78)
        Me.EGroupBox2.TabIndex = 7
        Me.EGroupBox2.TabStop = False
        '
        'txtResidencyIssueDate
        '
        Me.txtResidencyIssueDate.BoundColumnName = "ResidencyIssueDate"
        Me.txtResidencyIssueDate.DataBinder = Me.dbAgents
        Me.txtResidencyIssueDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtResidencyIssueDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtResidencyIssueDate.Location = New System.Drawing.Point(8, 48)
        Me.txtResidencyIssueDate.Name = "txtResidencyIssueDate"
        Me.txtResidencyIssueDate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtResidencyIssueDate.Size = New System.Drawing.Size(105, 21)
        Me.txtResidencyIssueDate.TabIndex = 1
        Me.txtResidencyIssueDate.Text = ""
        '
        'EControlLabel5
        '
        Me.EControlLabel5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الرقم", "No")
        Me.EControlLabel5.Location = New System.Drawing.Point(119, 20)
        Me.EControlLabel5.Name = "EControlLabel5"
        Me.EControlLabel5.Size = New System.Drawing.Size(72, 16)
        Me.EControlLabel5.TabIndex = 51
        '
        'txtResidencyNo
        '
        Me.txtResidencyNo.BoundColumnName = "ResidencyNo"
        Me.txtResidencyNo.DataBinder = Me.dbAgents
        Me.txtResidencyNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtResidencyNo.Location = New System.Drawing.Point(8, 18)
        Me.txtResidencyNo.Name = "txtResidencyNo"
        Me.txtResidencyNo.Size = New System.Drawing.Size(105, 21)
        Me.txtResidencyNo.TabIndex = 0
        Me.txtResidencyNo.Text = ""
        '
        'EControlLabel6
        '
        Me.EControlLabel6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ الإصدار", "Issue Date")
        Me.EControlLabel6.Location = New System.Drawing.Point(118, 48)
        Me.EControlLabel6.Name = "EControlLabel6"
        Me.EControlLabel6.Size = New System.Drawing.Size(74, 16)
        Me.EControlLabel6.TabIndex = 51
        '
        'EControlLabel9
        '
        Me.EControlLabel9.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("محل الميلاد", "Birth Place")
        Me.EControlLabel9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.EControlLabel9.Location = New System.Drawing.Point(115, 79)
        Me.EControlLabel9.Name = "EControlLabel9"
        Me.EControlLabel9.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EControlLabel9.Size = New System.Drawing.Size(81, 16)
        Me.EControlLabel9.TabIndex = 54
        '
        'txtBirthPlace
        '
        Me.txtBirthPlace.BoundColumnName = "BirthPlace"
        Me.txtBirthPlace.DataBinder = Me.dbAgents
        Me.txtBirthPlace.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtBirthPlace.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtBirthPlace.Location = New System.Drawing.Point(15, 76)
        Me.txtBirthPlace.Name = "txtBirthPlace"
        Me.txtBirthPlace.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtBirthPlace.Size = New System.Drawing.Size(97, 21)
        Me.txtBirthPlace.TabIndex = 4
        Me.txtBirthPlace.Text = ""
        '
        'EControlLabel10
        '
        Me.EControlLabel10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ الميلاد", "Birth Date")
        Me.EControlLabel10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.EControlLabel10.Location = New System.Drawing.Point(114, 54)
        Me.EControlLabel10.Name = "EControlLabel10"
        Me.EControlLabel10.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EControlLabel10.Size = New System.Drawing.Size(82, 16)
        Me.EControlLabel10.TabIndex = 54
        '
        'EGroupBox3
        '
        Me.EGroupBox3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("بطاقة تعريف إضافية", Nothing)
        Me.EGroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.EControlLabel7, Me.txtAdditionalIDNo, Me.EControlLabel12, Me.cboAdditionalIDType})
        Me.EGroupBox3.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.EGroupBox3.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.EGroupBox3.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.EGroupBox3.Location = New System.Drawing.Point(6, 216)
        Me.EGroupBox3.Name = "EGroupBox3"
        Me.EGroupBox3.NoCriteriaValue = CType(100, Short)
        Me.EGroupBox3.Size = New System.Drawing.Size(194, 78)
        Me.EGroupBox3.TabIndex = 8
        Me.EGroupBox3.TabStop = False
        '
        'EControlLabel7
        '
        Me.EControlLabel7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الرقم", "No")
        Me.EControlLabel7.Location = New System.Drawing.Point(106, 24)
        Me.EControlLabel7.Name = "EControlLabel7"
        Me.EControlLabel7.Size = New System.Drawing.Size(75, 16)
        Me.EControlLabel7.TabIndex = 51
        '
        'txtAdditionalIDNo
        '
        Me.txtAdditionalIDNo.BoundColumnName = "AdditionalIDNo"
        Me.txtAdditionalIDNo.DataBinder = Me.dbAgents
        Me.txtAdditionalIDNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtAdditionalIDNo.Location = New System.Drawing.Point(8, 21)
        Me.txtAdditionalIDNo.Name = "txtAdditionalIDNo"
        Me.txtAdditionalIDNo.Size = New System.Drawing.Size(97, 21)
        Me.txtAdditionalIDNo.TabIndex = 0
        Me.txtAdditionalIDNo.Text = ""
        '
        'EControlLabel12
        '
        Me.EControlLabel12.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("نوع البطاقة", "ID Type")
        Me.EControlLabel12.Location = New System.Drawing.Point(109, 50)
        Me.EControlLabel12.Name = "EControlLabel12"
        Me.EControlLabel12.Size = New System.Drawing.Size(73, 16)
        Me.EControlLabel12.TabIndex = 51
        '
        'cboAdditionalIDType
        '
        Me.cboAdditionalIDType.BoundColumnName = "RCON0IDT_ID"
        Me.cboAdditionalIDType.ColumnWidths = ""
        Me.cboAdditionalIDType.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.cboAdditionalIDType.DataBinder = Me.dbAgents
        Me.cboAdditionalIDType.DisplayMember = "NameA"
        Me.cboAdditionalIDType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAdditionalIDType.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("جيد", "Good")), New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("مقبول", "Acceptable")), New SharedLibrary.eComboBox.ValueItem(2, New SharedLibrary.SharedLibraryShared.DualStrings("غير جيد", "Inconvenient"))})
        Me.cboAdditionalIDType.Location = New System.Drawing.Point(8, 48)
        Me.cboAdditionalIDType.Name = "cboAdditionalIDType"
        Me.cboAdditionalIDType.RowSource = "SELECT ID, NameA FROM RCON0IDT"
        Me.cboAdditionalIDType.Size = New System.Drawing.Size(97, 21)
        Me.cboAdditionalIDType.TabIndex = 1
        Me.cboAdditionalIDType.ValueMember = "ID"
        '
        'EGroupBox5
        '
        Me.EGroupBox5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("بطاقات التعريف", "ID Cards")
        Me.EGroupBox5.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtID_No, Me.txtMilitaryIDNo, Me.Label3, Me.EControlLabel15})
        Me.EGroupBox5.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.EGroupBox5.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.EGroupBox5.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.EGroupBox5.Location = New System.Drawing.Point(208, 112)
        Me.EGroupBox5.Name = "EGroupBox5"
        Me.EGroupBox5.NoCriteriaValue = CType(100, Short)
        Me.EGroupBox5.Size = New System.Drawing.Size(203, 103)
        Me.EGroupBox5.TabIndex = 5
        Me.EGroupBox5.TabStop = False
        '
        'txtID_No
        '
        Me.txtID_No.BoundColumnName = "ID_No"
        Me.txtID_No.DataBinder = Me.dbAgents
        Me.txtID_No.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtID_No.Location = New System.Drawing.Point(8, 28)
        Me.txtID_No.Name = "txtID_No"
        Me.txtID_No.Size = New System.Drawing.Size(102, 21)
        Me.txtID_No.TabIndex = 0
        Me.txtID_No.Text = ""
        '
        'txtMilitaryIDNo
        '
        Me.txtMilitaryIDNo.BoundColumnName = "MilitaryIDNo"
        Me.txtMilitaryIDNo.DataBinder = Me.dbAgents
        Me.txtMilitaryIDNo.Location = New System.Drawing.Point(8, 68)
        Me.txtMilitaryIDNo.Name = "txtMilitaryIDNo"
        Me.txtMilitaryIDNo.Size = New System.Drawing.Size(101, 21)
        Me.txtMilitaryIDNo.TabIndex = 1
        Me.txtMilitaryIDNo.Text = ""
        '
        'Label3
        '
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البطاقة المدنية", "ID No.")
        Me.Label3.Location = New System.Drawing.Point(111, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 16)
        Me.Label3.TabIndex = 51
        '
        'EControlLabel15
        '
        Me.EControlLabel15.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البطاقة العسكرية", "Military ID")
        Me.EControlLabel15.Location = New System.Drawing.Point(110, 69)
        Me.EControlLabel15.Name = "EControlLabel15"
        Me.EControlLabel15.Size = New System.Drawing.Size(84, 16)
        Me.EControlLabel15.TabIndex = 51
        '
        'tpAgentAdditionalInfo
        '
        Me.tpAgentAdditionalInfo.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معلومات إضافية", "Additional Info")
        Me.tpAgentAdditionalInfo.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtRemarks, Me.Label15, Me.Label14, Me.Label13, Me.Label12, Me.Label11, Me.Label9, Me.txtFax, Me.txtMobil, Me.txtPhone2, Me.txtPhone1, Me.txtAddress, Me.Label31, Me.Label7, Me.txtPOBox, Me.ETextBox2, Me.EControlLabel11, Me.ETextBox4, Me.EControlLabel17, Me.EControlLabel13, Me.ETextBox3, Me.txtBankName, Me.EControlLabel16, Me.EControlLabel18})
        Me.tpAgentAdditionalInfo.Location = New System.Drawing.Point(4, 22)
        Me.tpAgentAdditionalInfo.Name = "tpAgentAdditionalInfo"
        Me.tpAgentAdditionalInfo.Size = New System.Drawing.Size(420, 361)
        Me.tpAgentAdditionalInfo.TabIndex = 3
        '
        'txtRemarks
        '
        Me.txtRemarks.BoundColumnName = "Remarks"
        Me.txtRemarks.DataBinder = Me.dbAgents
        Me.txtRemarks.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtRemarks.Location = New System.Drawing.Point(12, 240)
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(317, 21)
        Me.txtRemarks.TabIndex = 10
        Me.txtRemarks.Text = ""
        '
        'Label15
        '
        Me.Label15.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("ملاحظات", "Remarks")
        Me.Label15.Location = New System.Drawing.Point(329, 243)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 16)
        Me.Label15.TabIndex = 83
        '
        'Label14
        '
        Me.Label14.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الفاكس", "Fax")
        Me.Label14.Location = New System.Drawing.Point(127, 178)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 16)
        Me.Label14.TabIndex = 82
        '
        'Label13
        '
        Me.Label13.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الخليوي", "Mobile")
        Me.Label13.Location = New System.Drawing.Point(333, 179)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 16)
        Me.Label13.TabIndex = 81
        '
        'Label12
        '
        Me.Label12.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("هاتف العمل", "Work Phone")
        Me.Label12.Location = New System.Drawing.Point(127, 154)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(65, 16)
        Me.Label12.TabIndex = 80
        '
        'Label11
        '
        Me.Label11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("هاتف المنزل", "Home Phone")
        Me.Label11.Location = New System.Drawing.Point(334, 155)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(76, 16)
        Me.Label11.TabIndex = 79
        '
        'Label9
        '
        Me.Label9.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العنوان", "Address")
        Me.Label9.Location = New System.Drawing.Point(335, 122)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 16)
        Me.Label9.TabIndex = 78
        '
        'txtFax
        '
        Me.txtFax.BoundColumnName = "Fax"
        Me.txtFax.DataBinder = Me.dbAgents
        Me.txtFax.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFax.Location = New System.Drawing.Point(12, 176)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(110, 21)
        Me.txtFax.TabIndex = 7
        Me.txtFax.Text = ""
        '
        'txtMobil
        '
        Me.txtMobil.BoundColumnName = "Mobile"
        Me.txtMobil.DataBinder = Me.dbAgents
        Me.txtMobil.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtMobil.Location = New System.Drawing.Point(216, 176)
        Me.txtMobil.Name = "txtMobil"
        Me.txtMobil.Size = New System.Drawing.Size(113, 21)
        Me.txtMobil.TabIndex = 6
        Me.txtMobil.Text = ""
        '
        'txtPhone2
        '
        Me.txtPhone2.BoundColumnName = "Phone2"
        Me.txtPhone2.DataBinder = Me.dbAgents
        Me.txtPhone2.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPhone2.Location = New System.Drawing.Point(12, 151)
        Me.txtPhone2.Name = "txtPhone2"
        Me.txtPhone2.Size = New System.Drawing.Size(110, 21)
        Me.txtPhone2.TabIndex = 5
        Me.txtPhone2.Text = ""
        '
        'txtPhone1
        '
        Me.txtPhone1.BoundColumnName = "Phone1"
        Me.txtPhone1.DataBinder = Me.dbAgents
        Me.txtPhone1.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPhone1.Location = New System.Drawing.Point(216, 151)
        Me.txtPhone1.Name = "txtPhone1"
        Me.txtPhone1.Size = New System.Drawing.Size(113, 21)
        Me.txtPhone1.TabIndex = 4
        Me.txtPhone1.Text = ""
        '
        'txtAddress
        '
        Me.txtAddress.BoundColumnName = "Address"
        Me.txtAddress.DataBinder = Me.dbAgents
        Me.txtAddress.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtAddress.Location = New System.Drawing.Point(12, 120)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(317, 21)
        Me.txtAddress.TabIndex = 3
        Me.txtAddress.Text = ""
        '
        'Label31
        '
        Me.Label31.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label31.Location = New System.Drawing.Point(13, 232)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(394, 2)
        Me.Label31.TabIndex = 84
        '
        'Label7
        '
        Me.Label7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الرمز البريدي", "Zip code")
        Me.Label7.Location = New System.Drawing.Point(127, 204)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 16)
        Me.Label7.TabIndex = 59
        '
        'txtPOBox
        '
        Me.txtPOBox.BoundColumnName = "ZIPCODE"
        Me.txtPOBox.DataBinder = Me.dbAgents
        Me.txtPOBox.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPOBox.Location = New System.Drawing.Point(12, 200)
        Me.txtPOBox.Name = "txtPOBox"
        Me.txtPOBox.Size = New System.Drawing.Size(110, 21)
        Me.txtPOBox.TabIndex = 9
        Me.txtPOBox.Text = ""
        '
        'ETextBox2
        '
        Me.ETextBox2.BoundColumnName = "EMail"
        Me.ETextBox2.DataBinder = Me.dbAgents
        Me.ETextBox2.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.ETextBox2.Location = New System.Drawing.Point(216, 200)
        Me.ETextBox2.Name = "ETextBox2"
        Me.ETextBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ETextBox2.Size = New System.Drawing.Size(113, 21)
        Me.ETextBox2.TabIndex = 8
        Me.ETextBox2.Text = ""
        '
        'EControlLabel11
        '
        Me.EControlLabel11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البريد الإلكتروني", "eMail")
        Me.EControlLabel11.Location = New System.Drawing.Point(330, 204)
        Me.EControlLabel11.Name = "EControlLabel11"
        Me.EControlLabel11.Size = New System.Drawing.Size(79, 16)
        Me.EControlLabel11.TabIndex = 58
        '
        'ETextBox4
        '
        Me.ETextBox4.BoundColumnName = "BankAccountNo"
        Me.ETextBox4.DataBinder = Me.dbAgents
        Me.ETextBox4.Location = New System.Drawing.Point(216, 80)
        Me.ETextBox4.Name = "ETextBox4"
        Me.ETextBox4.Size = New System.Drawing.Size(113, 21)
        Me.ETextBox4.TabIndex = 2
        Me.ETextBox4.Text = ""
        '
        'EControlLabel17
        '
        Me.EControlLabel17.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم الحساب", "Bank")
        Me.EControlLabel17.Location = New System.Drawing.Point(335, 82)
        Me.EControlLabel17.Name = "EControlLabel17"
        Me.EControlLabel17.Size = New System.Drawing.Size(77, 16)
        Me.EControlLabel17.TabIndex = 78
        '
        'EControlLabel13
        '
        Me.EControlLabel13.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البنك", "Bank")
        Me.EControlLabel13.Location = New System.Drawing.Point(333, 26)
        Me.EControlLabel13.Name = "EControlLabel13"
        Me.EControlLabel13.Size = New System.Drawing.Size(77, 16)
        Me.EControlLabel13.TabIndex = 78
        '
        'ETextBox3
        '
        Me.ETextBox3.BoundColumnName = "BankBranch"
        Me.ETextBox3.DataBinder = Me.dbAgents
        Me.ETextBox3.Location = New System.Drawing.Point(216, 52)
        Me.ETextBox3.Name = "ETextBox3"
        Me.ETextBox3.Size = New System.Drawing.Size(113, 21)
        Me.ETextBox3.TabIndex = 1
        Me.ETextBox3.Text = ""
        '
        'txtBankName
        '
        Me.txtBankName.BoundColumnName = "BankName"
        Me.txtBankName.DataBinder = Me.dbAgents
        Me.txtBankName.Location = New System.Drawing.Point(216, 24)
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.Size = New System.Drawing.Size(113, 21)
        Me.txtBankName.TabIndex = 0
        Me.txtBankName.Text = ""
        '
        'EControlLabel16
        '
        Me.EControlLabel16.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الفرع", "Branch")
        Me.EControlLabel16.Location = New System.Drawing.Point(330, 56)
        Me.EControlLabel16.Name = "EControlLabel16"
        Me.EControlLabel16.Size = New System.Drawing.Size(81, 16)
        Me.EControlLabel16.TabIndex = 78
        '
        'EControlLabel18
        '
        Me.EControlLabel18.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EControlLabel18.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.EControlLabel18.Location = New System.Drawing.Point(14, 112)
        Me.EControlLabel18.Name = "EControlLabel18"
        Me.EControlLabel18.Size = New System.Drawing.Size(394, 2)
        Me.EControlLabel18.TabIndex = 84
        '
        'tpSponcer
        '
        Me.tpSponcer.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الكفيل", "Sponsor")
        Me.tpSponcer.Controls.AddRange(New System.Windows.Forms.Control() {Me.EControlLabel1, Me.ETextBox1, Me.Label28, Me.cboSPN_Nationality, Me.Label16, Me.Label17, Me.Label18, Me.Label19, Me.Label20, Me.Label21, Me.Label22, Me.Label23, Me.Label24, Me.txtSPN_Fax, Me.txtSPN_Mobil, Me.txtSPN_Phone2, Me.txtSPN_Phone1, Me.txtSPN_ID_Source, Me.txtSPN_ID_Date, Me.txtSPN_ID_No, Me.txtSPN_Name, Me.Label29})
        Me.tpSponcer.DockPadding.Bottom = 10
        Me.tpSponcer.DockPadding.Left = 1
        Me.tpSponcer.DockPadding.Right = 1
        Me.tpSponcer.DockPadding.Top = 1
        Me.tpSponcer.Location = New System.Drawing.Point(4, 22)
        Me.tpSponcer.Name = "tpSponcer"
        Me.tpSponcer.Size = New System.Drawing.Size(420, 361)
        Me.tpSponcer.TabIndex = 1
        '
        'EControlLabel1
        '
        Me.EControlLabel1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العنوان", "Address")
        Me.EControlLabel1.Location = New System.Drawing.Point(330, 177)
        Me.EControlLabel1.Name = "EControlLabel1"
        Me.EControlLabel1.Size = New System.Drawing.Size(69, 16)
        Me.EControlLabel1.TabIndex = 84
        '
        'ETextBox1
        '
        Me.ETextBox1.BoundColumnName = "SPN_Address"
        Me.ETextBox1.DataBinder = Me.dbAgents
        Me.ETextBox1.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.ETextBox1.Location = New System.Drawing.Point(19, 176)
        Me.ETextBox1.Name = "ETextBox1"
        Me.ETextBox1.Size = New System.Drawing.Size(307, 21)
        Me.ETextBox1.TabIndex = 83
        Me.ETextBox1.Text = ""
        '
        'Label28
        '
        Me.Label28.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label28.Location = New System.Drawing.Point(16, 48)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(384, 2)
        Me.Label28.TabIndex = 82
        '
        'cboSPN_Nationality
        '
        Me.cboSPN_Nationality.AddEmptyRow = True
        Me.cboSPN_Nationality.BoundColumnName = "SPN_RCON0NAT_ID"
        Me.cboSPN_Nationality.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.cboSPN_Nationality.DataBinder = Me.dbAgents
        Me.cboSPN_Nationality.DisplayMember = "NameA"
        Me.cboSPN_Nationality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSPN_Nationality.Location = New System.Drawing.Point(19, 24)
        Me.cboSPN_Nationality.Name = "cboSPN_Nationality"
        Me.cboSPN_Nationality.RaiseNotInList = False
        Me.cboSPN_Nationality.RowSource = "SELECT ID, NameA FROM RCON0NAT ORDER BY NameA"
        Me.cboSPN_Nationality.Size = New System.Drawing.Size(100, 21)
        Me.cboSPN_Nationality.TabIndex = 1
        Me.cboSPN_Nationality.ValueMember = "ID"
        '
        'Label16
        '
        Me.Label16.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الفاكس", "Fax")
        Me.Label16.Location = New System.Drawing.Point(123, 148)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 16)
        Me.Label16.TabIndex = 80
        '
        'Label17
        '
        Me.Label17.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الخليوي", "Mobile")
        Me.Label17.Location = New System.Drawing.Point(329, 148)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(69, 16)
        Me.Label17.TabIndex = 79
        '
        'Label18
        '
        Me.Label18.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("هاتف العمل", "Work phone")
        Me.Label18.Location = New System.Drawing.Point(121, 124)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(67, 16)
        Me.Label18.TabIndex = 78
        '
        'Label19
        '
        Me.Label19.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("هاتف المنزل", "Home phone")
        Me.Label19.Location = New System.Drawing.Point(330, 124)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(68, 16)
        Me.Label19.TabIndex = 77
        '
        'Label20
        '
        Me.Label20.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الجنسية", "Nationality")
        Me.Label20.Location = New System.Drawing.Point(120, 24)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(68, 16)
        Me.Label20.TabIndex = 76
        '
        'Label21
        '
        Me.Label21.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مصدر البطاقة", "ID source")
        Me.Label21.Location = New System.Drawing.Point(331, 83)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(66, 16)
        Me.Label21.TabIndex = 75
        '
        'Label22
        '
        Me.Label22.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ البطاقة", "ID date")
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label22.Location = New System.Drawing.Point(126, 59)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label22.Size = New System.Drawing.Size(62, 16)
        Me.Label22.TabIndex = 74
        '
        'Label23
        '
        Me.Label23.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم البطاقة", "ID No.")
        Me.Label23.Location = New System.Drawing.Point(335, 59)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(63, 16)
        Me.Label23.TabIndex = 73
        '
        'Label24
        '
        Me.Label24.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الاسم", "Name")
        Me.Label24.Location = New System.Drawing.Point(330, 24)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(66, 16)
        Me.Label24.TabIndex = 72
        '
        'txtSPN_Fax
        '
        Me.txtSPN_Fax.BoundColumnName = "SPN_Fax"
        Me.txtSPN_Fax.DataBinder = Me.dbAgents
        Me.txtSPN_Fax.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSPN_Fax.Location = New System.Drawing.Point(19, 144)
        Me.txtSPN_Fax.Name = "txtSPN_Fax"
        Me.txtSPN_Fax.TabIndex = 8
        Me.txtSPN_Fax.Text = ""
        '
        'txtSPN_Mobil
        '
        Me.txtSPN_Mobil.BoundColumnName = "SPN_Mobile"
        Me.txtSPN_Mobil.DataBinder = Me.dbAgents
        Me.txtSPN_Mobil.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSPN_Mobil.Location = New System.Drawing.Point(224, 144)
        Me.txtSPN_Mobil.Name = "txtSPN_Mobil"
        Me.txtSPN_Mobil.TabIndex = 7
        Me.txtSPN_Mobil.Text = ""
        '
        'txtSPN_Phone2
        '
        Me.txtSPN_Phone2.BoundColumnName = "SPN_Phone2"
        Me.txtSPN_Phone2.DataBinder = Me.dbAgents
        Me.txtSPN_Phone2.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSPN_Phone2.Location = New System.Drawing.Point(19, 120)
        Me.txtSPN_Phone2.Name = "txtSPN_Phone2"
        Me.txtSPN_Phone2.TabIndex = 6
        Me.txtSPN_Phone2.Text = ""
        '
        'txtSPN_Phone1
        '
        Me.txtSPN_Phone1.BoundColumnName = "SPN_Phone1"
        Me.txtSPN_Phone1.DataBinder = Me.dbAgents
        Me.txtSPN_Phone1.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSPN_Phone1.Location = New System.Drawing.Point(224, 120)
        Me.txtSPN_Phone1.Name = "txtSPN_Phone1"
        Me.txtSPN_Phone1.TabIndex = 5
        Me.txtSPN_Phone1.Text = ""
        '
        'txtSPN_ID_Source
        '
        Me.txtSPN_ID_Source.BoundColumnName = "SPN_ID_Source"
        Me.txtSPN_ID_Source.DataBinder = Me.dbAgents
        Me.txtSPN_ID_Source.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSPN_ID_Source.Location = New System.Drawing.Point(224, 80)
        Me.txtSPN_ID_Source.Name = "txtSPN_ID_Source"
        Me.txtSPN_ID_Source.TabIndex = 4
        Me.txtSPN_ID_Source.Text = ""
        '
        'txtSPN_ID_Date
        '
        Me.txtSPN_ID_Date.BoundColumnName = "SPN_ID_Date"
        Me.txtSPN_ID_Date.DataBinder = Me.dbAgents
        Me.txtSPN_ID_Date.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtSPN_ID_Date.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSPN_ID_Date.Location = New System.Drawing.Point(19, 56)
        Me.txtSPN_ID_Date.Name = "txtSPN_ID_Date"
        Me.txtSPN_ID_Date.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtSPN_ID_Date.TabIndex = 3
        Me.txtSPN_ID_Date.Text = ""
        '
        'txtSPN_ID_No
        '
        Me.txtSPN_ID_No.BoundColumnName = "SPN_ID_No"
        Me.txtSPN_ID_No.DataBinder = Me.dbAgents
        Me.txtSPN_ID_No.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSPN_ID_No.Location = New System.Drawing.Point(224, 56)
        Me.txtSPN_ID_No.Name = "txtSPN_ID_No"
        Me.txtSPN_ID_No.TabIndex = 2
        Me.txtSPN_ID_No.Text = ""
        '
        'txtSPN_Name
        '
        Me.txtSPN_Name.BoundColumnName = "SPN_Name"
        Me.txtSPN_Name.DataBinder = Me.dbAgents
        Me.txtSPN_Name.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtSPN_Name.Location = New System.Drawing.Point(224, 24)
        Me.txtSPN_Name.Name = "txtSPN_Name"
        Me.txtSPN_Name.TabIndex = 0
        Me.txtSPN_Name.Text = ""
        '
        'Label29
        '
        Me.Label29.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label29.Location = New System.Drawing.Point(14, 112)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(386, 2)
        Me.Label29.TabIndex = 82
        '
        'tpPictures
        '
        Me.tpPictures.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الصور", "Pictures")
        Me.tpPictures.Controls.AddRange(New System.Windows.Forms.Control() {Me.picAgent, Me.gidSponsorPicture_ID, Me.Label35, Me.gidAgentPicture_ID, Me.Label34, Me.Label36, Me.picSponsor})
        Me.tpPictures.Location = New System.Drawing.Point(4, 22)
        Me.tpPictures.Name = "tpPictures"
        Me.tpPictures.Size = New System.Drawing.Size(420, 361)
        Me.tpPictures.TabIndex = 2
        '
        'picAgent
        '
        Me.picAgent.BoundColumnName = "Picture_ID"
        Me.picAgent.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.None
        Me.picAgent.CriteriaColumnName = Nothing
        Me.picAgent.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.None
        Me.picAgent.DataBinder = Me.dbAgents
        Me.picAgent.Location = New System.Drawing.Point(224, 32)
        Me.picAgent.Name = "picAgent"
        Me.picAgent.QueryManager = Nothing
        Me.picAgent.RaiseChangedEvent = False
        Me.picAgent.ShowControls = True
        Me.picAgent.Size = New System.Drawing.Size(176, 248)
        Me.picAgent.TabIndex = 5
        Me.picAgent.Value = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.picAgent.ViewMode = mdlShared.ImageViewModesEnum.OriginalSize
        '
        'gidSponsorPicture_ID
        '
        Me.gidSponsorPicture_ID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidSponsorPicture_ID.BoundColumnName = "SPN_Picture_ID"
        Me.gidSponsorPicture_ID.DataBinder = Me.dbAgents
        Me.gidSponsorPicture_ID.Location = New System.Drawing.Point(240, 288)
        Me.gidSponsorPicture_ID.Name = "gidSponsorPicture_ID"
        Me.gidSponsorPicture_ID.Size = New System.Drawing.Size(92, 20)
        Me.gidSponsorPicture_ID.TabIndex = 3
        Me.gidSponsorPicture_ID.Text = "SPN_Picture_ID"
        Me.gidSponsorPicture_ID.Visible = False
        '
        'Label35
        '
        Me.Label35.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
        Me.Label35.Location = New System.Drawing.Point(283, 6)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(54, 20)
        Me.Label35.TabIndex = 4
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gidAgentPicture_ID
        '
        Me.gidAgentPicture_ID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidAgentPicture_ID.BoundColumnName = "Picture_ID"
        Me.gidAgentPicture_ID.Location = New System.Drawing.Point(144, 288)
        Me.gidAgentPicture_ID.Name = "gidAgentPicture_ID"
        Me.gidAgentPicture_ID.Size = New System.Drawing.Size(60, 20)
        Me.gidAgentPicture_ID.TabIndex = 3
        Me.gidAgentPicture_ID.Text = "Picture_ID"
        Me.gidAgentPicture_ID.Visible = False
        '
        'Label34
        '
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label34.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label34.Location = New System.Drawing.Point(207, 12)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(3, 276)
        Me.Label34.TabIndex = 2
        '
        'Label36
        '
        Me.Label36.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الكفيل", "Sponsor")
        Me.Label36.Location = New System.Drawing.Point(76, 6)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(54, 20)
        Me.Label36.TabIndex = 4
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picSponsor
        '
        Me.picSponsor.BoundColumnName = "SPN_Picture_ID"
        Me.picSponsor.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.None
        Me.picSponsor.CriteriaColumnName = Nothing
        Me.picSponsor.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.None
        Me.picSponsor.DataBinder = Me.dbAgents
        Me.picSponsor.Location = New System.Drawing.Point(16, 32)
        Me.picSponsor.Name = "picSponsor"
        Me.picSponsor.QueryManager = Nothing
        Me.picSponsor.RaiseChangedEvent = False
        Me.picSponsor.ShowControls = True
        Me.picSponsor.Size = New System.Drawing.Size(176, 248)
        Me.picSponsor.TabIndex = 5
        Me.picSponsor.Value = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.picSponsor.ViewMode = mdlShared.ImageViewModesEnum.OriginalSize
        '
        'Label2
        '
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الاسم", "Name")
        Me.Label2.Location = New System.Drawing.Point(204, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 16)
        Me.Label2.TabIndex = 50
        '
        'Label1
        '
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الرمز", "Code")
        Me.Label1.Location = New System.Drawing.Point(343, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 16)
        Me.Label1.TabIndex = 49
        '
        'txtNameA
        '
        Me.txtNameA.BoundColumnName = "NameA"
        Me.txtNameA.DataBinder = Me.dbAgents
        Me.txtNameA.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtNameA.Location = New System.Drawing.Point(68, 11)
        Me.txtNameA.Name = "txtNameA"
        Me.txtNameA.Size = New System.Drawing.Size(136, 21)
        Me.txtNameA.TabIndex = 1
        Me.txtNameA.Text = ""
        '
        'txtCode
        '
        Me.txtCode.BoundColumnName = "Code"
        Me.txtCode.DataBinder = Me.dbAgents
        Me.txtCode.ExtraDisAllowedChars = "+-"
        Me.txtCode.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtCode.Location = New System.Drawing.Point(294, 12)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(48, 21)
        Me.txtCode.TabIndex = 0
        Me.txtCode.Text = ""
        Me.txtCode.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
        '
        'gidID
        '
        Me.gidID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidID.BoundColumnName = "ID"
        Me.gidID.DataBinder = Me.dbAgents
        Me.gidID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.gidID.Location = New System.Drawing.Point(245, 22)
        Me.gidID.Name = "gidID"
        Me.gidID.Size = New System.Drawing.Size(28, 20)
        Me.gidID.TabIndex = 72
        Me.gidID.Text = "ID"
        Me.gidID.Visible = False
        '
        'Label33
        '
        Me.Label33.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label33.Image = CType(resources.GetObject("Label33.Image"), System.Drawing.Bitmap)
        Me.Label33.ImageIndex = 0
        Me.Label33.ImageList = Me.ilMain
        Me.Label33.Location = New System.Drawing.Point(13, 6)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(34, 28)
        Me.Label33.TabIndex = 73
        '
        'ilMain
        '
        Me.ilMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilMain.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.TransparentColor = System.Drawing.Color.Transparent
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
        Me.btnCancel.TabIndex = 1
        '
        'pnlCardButtons
        '
        Me.pnlCardButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel})
        Me.pnlCardButtons.Location = New System.Drawing.Point(4, 431)
        Me.pnlCardButtons.Name = "pnlCardButtons"
        Me.pnlCardButtons.Size = New System.Drawing.Size(166, 28)
        Me.pnlCardButtons.TabIndex = 75
        Me.pnlCardButtons.Visible = False
        '
        'ofdImage
        '
        Me.ofdImage.Filter = "ملف صورة (*.bmp,*.jpg,*.jpeg,*.gif,*.tif,*.png)|*.bmp;*.jpg;*.jpeg;*.gif;*.tif;*" & _
            ".png"
        Me.ofdImage.RestoreDirectory = True
        '
        'frmAgents
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("بطاقة العميل", "Agent")
        Me.ClientSize = New System.Drawing.Size(432, 460)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlCardButtons, Me.Label33, Me.dbAgents, Me.txtCode, Me.txtNameA, Me.tcAgents, Me.gidID, Me.Label2, Me.Label1})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAgents"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.tcAgents.ResumeLayout(False)
        Me.tpAgent.ResumeLayout(False)
        Me.EGroupBox1.ResumeLayout(False)
        Me.EGroupBox2.ResumeLayout(False)
        Me.EGroupBox3.ResumeLayout(False)
        Me.EGroupBox5.ResumeLayout(False)
        Me.tpAgentAdditionalInfo.ResumeLayout(False)
        Me.tpSponcer.ResumeLayout(False)
        Me.tpPictures.ResumeLayout(False)
        Me.pnlCardButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
