Partial Class frmOwners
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

    Friend WithEvents EControlLabel11 As SharedLibrary.eControlLabel
    Friend WithEvents ETextBox2 As SharedLibrary.eTextBox
    Friend WithEvents txtRemarks As SharedLibrary.eTextBox
    Friend WithEvents txtFax As SharedLibrary.eTextBox
    Friend WithEvents txtMobil As SharedLibrary.eTextBox
    Friend WithEvents txtPOBox As SharedLibrary.eTextBox
    Friend WithEvents txtPhone2 As SharedLibrary.eTextBox
    Friend WithEvents txtPhone1 As SharedLibrary.eTextBox
    Friend WithEvents txtAddress As SharedLibrary.eTextBox
    Friend WithEvents btnOK As MRButton
    Friend WithEvents txtNameA As SharedLibrary.eTextBox
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents tcMain As System.Windows.Forms.TabControl
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents tpGeneral As SharedLibrary.eTabPage
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents txtID_No As SharedLibrary.eTextBox
    Friend WithEvents txtZIPCode As SharedLibrary.eTextBox
    Friend WithEvents Label7 As SharedLibrary.eControlLabel
    Friend WithEvents dbOwners As SharedLibrary.DataBinder
    Friend WithEvents tpPicture As SharedLibrary.eTabPage
    Friend WithEvents Label9 As SharedLibrary.eControlLabel
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents Label11 As SharedLibrary.eControlLabel
    Friend WithEvents picAgent As PictureManager
    Friend WithEvents Label12 As SharedLibrary.eControlLabel
    Friend WithEvents cboNationality As SharedLibrary.eComboBox
    Friend WithEvents Label13 As SharedLibrary.eControlLabel
    Friend WithEvents Label14 As SharedLibrary.eControlLabel
    Friend WithEvents pnlCardButtons As System.Windows.Forms.Panel
    Friend WithEvents Label15 As SharedLibrary.eControlLabel
    Friend WithEvents Label16 As SharedLibrary.eControlLabel
    Friend WithEvents Label17 As SharedLibrary.eControlLabel
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents gidID As SharedLibrary.eGUIDBox
    Friend WithEvents txtCode As SharedLibrary.eTextBox
    Friend WithEvents Label18 As SharedLibrary.eControlLabel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOwners))
        Me.txtCode = New SharedLibrary.eTextBox
        Me.dbOwners = New SharedLibrary.DataBinder
        Me.txtNameA = New SharedLibrary.eTextBox
        Me.txtID_No = New SharedLibrary.eTextBox
        Me.txtZIPCode = New SharedLibrary.eTextBox
        Me.txtPOBox = New SharedLibrary.eTextBox
        Me.txtAddress = New SharedLibrary.eTextBox
        Me.txtPhone1 = New SharedLibrary.eTextBox
        Me.txtPhone2 = New SharedLibrary.eTextBox
        Me.txtMobil = New SharedLibrary.eTextBox
        Me.txtFax = New SharedLibrary.eTextBox
        Me.txtRemarks = New SharedLibrary.eTextBox
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.Label6 = New SharedLibrary.eControlLabel
        Me.Label7 = New SharedLibrary.eControlLabel
        Me.Label9 = New SharedLibrary.eControlLabel
        Me.Label10 = New SharedLibrary.eControlLabel
        Me.Label11 = New SharedLibrary.eControlLabel
        Me.Label12 = New SharedLibrary.eControlLabel
        Me.Label13 = New SharedLibrary.eControlLabel
        Me.Label14 = New SharedLibrary.eControlLabel
        Me.Label15 = New SharedLibrary.eControlLabel
        Me.gidID = New SharedLibrary.eGUIDBox
        Me.Label16 = New SharedLibrary.eControlLabel
        Me.Label17 = New SharedLibrary.eControlLabel
        Me.Label18 = New SharedLibrary.eControlLabel
        Me.cboNationality = New SharedLibrary.eComboBox
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlCardButtons = New System.Windows.Forms.Panel
        Me.btnOK = New EvvaDor.MRButton
        Me.btnCancel = New EvvaDor.MRButton
        Me.tcMain = New System.Windows.Forms.TabControl
        Me.tpGeneral = New SharedLibrary.eTabPage
        Me.ETextBox2 = New SharedLibrary.eTextBox
        Me.EControlLabel11 = New SharedLibrary.eControlLabel
        Me.tpPicture = New SharedLibrary.eTabPage
        Me.picAgent = New PictureManager
        Me.pnlCardButtons.SuspendLayout()
        Me.tcMain.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        Me.tpPicture.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCode
        '
        Me.txtCode.BoundColumnName = "Code"
        Me.txtCode.DataBinder = Me.dbOwners
        Me.txtCode.ExtraDisAllowedChars = "+-"
        Me.txtCode.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtCode.Location = New System.Drawing.Point(219, 8)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(111, 21)
        Me.txtCode.TabIndex = 0
        Me.txtCode.Text = ""
        Me.txtCode.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'dbOwners
        '
        Me.dbOwners.BackColor = System.Drawing.SystemColors.Control
        Me.dbOwners.ContainerForm = Me
        Me.dbOwners.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbOwners.Location = New System.Drawing.Point(0, 322)
        Me.dbOwners.Name = "dbOwners"
        Me.dbOwners.SelectStatment = "SELECT * FROM RCON0AGN WHERE IsOwner <> 0 ORDER BY Code"
        Me.dbOwners.Size = New System.Drawing.Size(432, 30)
        Me.dbOwners.TabIndex = 32
        Me.dbOwners.TabStop = False
        '
        'txtNameA
        '
        Me.txtNameA.BoundColumnName = "NameA"
        Me.txtNameA.DataBinder = Me.dbOwners
        Me.txtNameA.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtNameA.Location = New System.Drawing.Point(219, 35)
        Me.txtNameA.Name = "txtNameA"
        Me.txtNameA.Size = New System.Drawing.Size(112, 21)
        Me.txtNameA.TabIndex = 1
        Me.txtNameA.Text = ""
        '
        'txtID_No
        '
        Me.txtID_No.BoundColumnName = "ID_No"
        Me.txtID_No.DataBinder = Me.dbOwners
        Me.txtID_No.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtID_No.Location = New System.Drawing.Point(219, 62)
        Me.txtID_No.Name = "txtID_No"
        Me.txtID_No.Size = New System.Drawing.Size(112, 21)
        Me.txtID_No.TabIndex = 3
        Me.txtID_No.Text = ""
        '
        'txtZIPCode
        '
        Me.txtZIPCode.BoundColumnName = "POBox"
        Me.txtZIPCode.DataBinder = Me.dbOwners
        Me.txtZIPCode.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtZIPCode.Location = New System.Drawing.Point(12, 89)
        Me.txtZIPCode.Name = "txtZIPCode"
        Me.txtZIPCode.Size = New System.Drawing.Size(112, 21)
        Me.txtZIPCode.TabIndex = 6
        Me.txtZIPCode.Text = ""
        '
        'txtPOBox
        '
        Me.txtPOBox.BoundColumnName = "ZIPCODE"
        Me.txtPOBox.DataBinder = Me.dbOwners
        Me.txtPOBox.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPOBox.Location = New System.Drawing.Point(13, 48)
        Me.txtPOBox.Name = "txtPOBox"
        Me.txtPOBox.Size = New System.Drawing.Size(112, 21)
        Me.txtPOBox.TabIndex = 4
        Me.txtPOBox.Text = ""
        '
        'txtAddress
        '
        Me.txtAddress.BoundColumnName = "Address"
        Me.txtAddress.DataBinder = Me.dbOwners
        Me.txtAddress.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtAddress.Location = New System.Drawing.Point(12, 129)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(320, 21)
        Me.txtAddress.TabIndex = 9
        Me.txtAddress.Text = ""
        '
        'txtPhone1
        '
        Me.txtPhone1.BoundColumnName = "Phone1"
        Me.txtPhone1.DataBinder = Me.dbOwners
        Me.txtPhone1.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPhone1.Location = New System.Drawing.Point(218, 161)
        Me.txtPhone1.Name = "txtPhone1"
        Me.txtPhone1.Size = New System.Drawing.Size(114, 21)
        Me.txtPhone1.TabIndex = 10
        Me.txtPhone1.Text = ""
        '
        'txtPhone2
        '
        Me.txtPhone2.BoundColumnName = "Phone2"
        Me.txtPhone2.DataBinder = Me.dbOwners
        Me.txtPhone2.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPhone2.Location = New System.Drawing.Point(12, 161)
        Me.txtPhone2.Name = "txtPhone2"
        Me.txtPhone2.Size = New System.Drawing.Size(112, 21)
        Me.txtPhone2.TabIndex = 11
        Me.txtPhone2.Text = ""
        '
        'txtMobil
        '
        Me.txtMobil.BoundColumnName = "Mobile"
        Me.txtMobil.DataBinder = Me.dbOwners
        Me.txtMobil.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtMobil.Location = New System.Drawing.Point(218, 185)
        Me.txtMobil.Name = "txtMobil"
        Me.txtMobil.Size = New System.Drawing.Size(114, 21)
        Me.txtMobil.TabIndex = 12
        Me.txtMobil.Text = ""
        '
        'txtFax
        '
        Me.txtFax.BoundColumnName = "Fax"
        Me.txtFax.DataBinder = Me.dbOwners
        Me.txtFax.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFax.Location = New System.Drawing.Point(12, 185)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(112, 21)
        Me.txtFax.TabIndex = 13
        Me.txtFax.Text = ""
        '
        'txtRemarks
        '
        Me.txtRemarks.AutoSize = False
        Me.txtRemarks.BoundColumnName = "Remarks"
        Me.txtRemarks.DataBinder = Me.dbOwners
        Me.txtRemarks.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtRemarks.Location = New System.Drawing.Point(12, 225)
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(320, 55)
        Me.txtRemarks.TabIndex = 14
        Me.txtRemarks.Text = ""
        '
        'Label1
        '
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الرمز", "Code")
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(330, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الاسم", "Name")
        Me.Label2.Location = New System.Drawing.Point(336, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 16)
        Me.Label2.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم البطاقة", "ID No.")
        Me.Label3.Location = New System.Drawing.Point(332, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 16)
        Me.Label3.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("صندوق البريد", "P.O. box")
        Me.Label6.Location = New System.Drawing.Point(129, 93)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 16)
        Me.Label6.TabIndex = 21
        '
        'Label7
        '
        Me.Label7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الرمز البريدي", "Zip code")
        Me.Label7.Location = New System.Drawing.Point(126, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 16)
        Me.Label7.TabIndex = 22
        '
        'Label9
        '
        Me.Label9.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العنوان", "Address")
        Me.Label9.Location = New System.Drawing.Point(336, 129)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 16)
        Me.Label9.TabIndex = 24
        '
        'Label10
        '
        Me.Label10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الجنسية", "Nationality")
        Me.Label10.Location = New System.Drawing.Point(334, 94)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 16)
        Me.Label10.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("هاتف المنزل", "Home phone")
        Me.Label11.Location = New System.Drawing.Point(332, 161)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 16)
        Me.Label11.TabIndex = 26
        '
        'Label12
        '
        Me.Label12.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("هاتف العمل", "Work phone")
        Me.Label12.Location = New System.Drawing.Point(128, 164)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 16)
        Me.Label12.TabIndex = 27
        '
        'Label13
        '
        Me.Label13.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الخليوي", "Mobile")
        Me.Label13.Location = New System.Drawing.Point(337, 185)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 16)
        Me.Label13.TabIndex = 28
        '
        'Label14
        '
        Me.Label14.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الفاكس", "Fax")
        Me.Label14.Location = New System.Drawing.Point(128, 189)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 16)
        Me.Label14.TabIndex = 29
        '
        'Label15
        '
        Me.Label15.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("ملاحظات", "Remarks")
        Me.Label15.Location = New System.Drawing.Point(338, 225)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 16)
        Me.Label15.TabIndex = 30
        '
        'gidID
        '
        Me.gidID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidID.BoundColumnName = "ID"
        Me.gidID.DataBinder = Me.dbOwners
        Me.gidID.Location = New System.Drawing.Point(196, 1)
        Me.gidID.Name = "gidID"
        Me.gidID.Size = New System.Drawing.Size(44, 16)
        Me.gidID.TabIndex = 33
        Me.gidID.Text = "ID"
        Me.gidID.Visible = False
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label16.Location = New System.Drawing.Point(205, 14)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(2, 103)
        Me.Label16.TabIndex = 34
        '
        'Label17
        '
        Me.Label17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label17.Location = New System.Drawing.Point(0, 217)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(406, 2)
        Me.Label17.TabIndex = 35
        '
        'Label18
        '
        Me.Label18.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label18.Location = New System.Drawing.Point(1, 121)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(406, 2)
        Me.Label18.TabIndex = 35
        '
        'cboNationality
        '
        Me.cboNationality.AddEmptyRow = True
        Me.cboNationality.BoundColumnName = "RCON0NAT_ID"
        Me.cboNationality.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.cboNationality.DataBinder = Me.dbOwners
        Me.cboNationality.DisplayMember = "NameA"
        Me.cboNationality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNationality.Location = New System.Drawing.Point(219, 89)
        Me.cboNationality.Name = "cboNationality"
        Me.cboNationality.RaiseNotInList = False
        Me.cboNationality.RowSource = "SELECT ID, NameA FROM RCON0NAT ORDER BY NameA"
        Me.cboNationality.Size = New System.Drawing.Size(112, 21)
        Me.cboNationality.TabIndex = 1
        Me.cboNationality.ValueMember = "ID"
        '
        'ilMain
        '
        Me.ilMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilMain.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnlCardButtons
        '
        Me.pnlCardButtons.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlCardButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel})
        Me.pnlCardButtons.Location = New System.Drawing.Point(3, 324)
        Me.pnlCardButtons.Name = "pnlCardButtons"
        Me.pnlCardButtons.Size = New System.Drawing.Size(204, 28)
        Me.pnlCardButtons.TabIndex = 76
        Me.pnlCardButtons.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(95, 0)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 74
        '
        'btnCancel
        '
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(6, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 74
        '
        'tcMain
        '
        Me.tcMain.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.tpGeneral, Me.tpPicture})
        Me.tcMain.Location = New System.Drawing.Point(6, 4)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(419, 314)
        Me.tcMain.TabIndex = 0
        '
        'tpGeneral
        '
        Me.tpGeneral.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معلومات عامة", "General Info.")
        Me.tpGeneral.Controls.AddRange(New System.Windows.Forms.Control() {Me.ETextBox2, Me.EControlLabel11, Me.Label2, Me.Label3, Me.Label6, Me.Label7, Me.Label9, Me.Label10, Me.Label11, Me.Label12, Me.Label13, Me.Label14, Me.Label15, Me.gidID, Me.Label16, Me.Label17, Me.Label18, Me.txtPOBox, Me.txtAddress, Me.txtZIPCode, Me.txtPhone1, Me.txtPhone2, Me.txtID_No, Me.txtNameA, Me.txtMobil, Me.cboNationality, Me.txtFax, Me.txtCode, Me.txtRemarks, Me.Label1})
        Me.tpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Size = New System.Drawing.Size(411, 288)
        Me.tpGeneral.TabIndex = 0
        '
        'ETextBox2
        '
        Me.ETextBox2.BoundColumnName = "EMail"
        Me.ETextBox2.DataBinder = Me.dbOwners
        Me.ETextBox2.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.ETextBox2.Location = New System.Drawing.Point(13, 8)
        Me.ETextBox2.Name = "ETextBox2"
        Me.ETextBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ETextBox2.Size = New System.Drawing.Size(112, 21)
        Me.ETextBox2.TabIndex = 71
        Me.ETextBox2.Text = ""
        '
        'EControlLabel11
        '
        Me.EControlLabel11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البريد الإلكتروني", "eMail")
        Me.EControlLabel11.Location = New System.Drawing.Point(125, 11)
        Me.EControlLabel11.Name = "EControlLabel11"
        Me.EControlLabel11.Size = New System.Drawing.Size(79, 16)
        Me.EControlLabel11.TabIndex = 72
        '
        'tpPicture
        '
        Me.tpPicture.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الصورة", "Picture")
        Me.tpPicture.Controls.AddRange(New System.Windows.Forms.Control() {Me.picAgent})
        Me.tpPicture.Location = New System.Drawing.Point(4, 22)
        Me.tpPicture.Name = "tpPicture"
        Me.tpPicture.Size = New System.Drawing.Size(411, 288)
        Me.tpPicture.TabIndex = 1
        '
        'picAgent
        '
        Me.picAgent.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picAgent.BoundColumnName = "Picture_ID"
        Me.picAgent.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.picAgent.CriteriaColumnName = Nothing
        Me.picAgent.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.picAgent.DataBinder = Me.dbOwners
        Me.picAgent.Location = New System.Drawing.Point(117, 17)
        Me.picAgent.Name = "picAgent"
        Me.picAgent.QueryManager = Nothing
        Me.picAgent.RaiseChangedEvent = False
        Me.picAgent.ShowControls = True
        Me.picAgent.Size = New System.Drawing.Size(176, 248)
        Me.picAgent.TabIndex = 6
        Me.picAgent.Value = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.picAgent.ViewMode = mdlShared.ImageViewModesEnum.OriginalSize
        '
        'frmOwners
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("بطاقة المالك", "Landlord")
        Me.ClientSize = New System.Drawing.Size(432, 352)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlCardButtons, Me.dbOwners, Me.tcMain})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOwners"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.pnlCardButtons.ResumeLayout(False)
        Me.tcMain.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.tpPicture.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
