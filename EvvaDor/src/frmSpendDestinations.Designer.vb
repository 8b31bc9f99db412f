<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpendDestinations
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

    Friend WithEvents Label13 As SharedLibrary.eControlLabel
    Friend WithEvents Label11 As SharedLibrary.eControlLabel
    Friend WithEvents txtRemarks As SharedLibrary.eTextBox
    Friend WithEvents txtPOBox As SharedLibrary.eTextBox
    Friend WithEvents Label9 As SharedLibrary.eControlLabel
    Friend WithEvents Label8 As SharedLibrary.eControlLabel
    Friend WithEvents Label14 As SharedLibrary.eControlLabel
    Friend WithEvents Label7 As SharedLibrary.eControlLabel
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents cboDegree As SharedLibrary.eComboBox
    Friend WithEvents txtFax As SharedLibrary.eTextBox
    Friend WithEvents gidID As SharedLibrary.eGUIDBox
    Friend WithEvents Label26 As SharedLibrary.eControlLabel
    Friend WithEvents Label15 As SharedLibrary.eControlLabel
    Friend WithEvents txtZIPCode As SharedLibrary.eTextBox
    Friend WithEvents txtPhone2 As SharedLibrary.eTextBox
    Friend WithEvents btnCancel As EvvaDor.MRButton
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents txtPhone1 As SharedLibrary.eTextBox
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents pnlCardButtons As System.Windows.Forms.Panel
    Friend WithEvents btnOK As EvvaDor.MRButton
    Friend WithEvents txtAddress As SharedLibrary.eTextBox
    Friend WithEvents txtNameA As SharedLibrary.eTextBox
    Friend WithEvents txtCity As SharedLibrary.eTextBox
    Friend WithEvents Label31 As SharedLibrary.eControlLabel
    Friend WithEvents ofdImage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtMobile As SharedLibrary.eTextBox
    Friend WithEvents dbSpendDestination As SharedLibrary.DataBinder
    Friend WithEvents Label12 As SharedLibrary.eControlLabel
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents Label27 As SharedLibrary.eControlLabel
    Friend WithEvents txtCode As SharedLibrary.eTextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSpendDestinations))
        Me.dbSpendDestination = New SharedLibrary.DataBinder
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.txtNameA = New SharedLibrary.eTextBox
        Me.txtCode = New SharedLibrary.eTextBox
        Me.gidID = New SharedLibrary.eGUIDBox
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.btnOK = New EvvaDor.MRButton
        Me.btnCancel = New EvvaDor.MRButton
        Me.pnlCardButtons = New System.Windows.Forms.Panel
        Me.ofdImage = New System.Windows.Forms.OpenFileDialog
        Me.Label27 = New SharedLibrary.eControlLabel
        Me.cboDegree = New SharedLibrary.eComboBox
        Me.Label26 = New SharedLibrary.eControlLabel
        Me.Label15 = New SharedLibrary.eControlLabel
        Me.Label14 = New SharedLibrary.eControlLabel
        Me.Label13 = New SharedLibrary.eControlLabel
        Me.Label12 = New SharedLibrary.eControlLabel
        Me.Label11 = New SharedLibrary.eControlLabel
        Me.Label9 = New SharedLibrary.eControlLabel
        Me.Label8 = New SharedLibrary.eControlLabel
        Me.Label7 = New SharedLibrary.eControlLabel
        Me.Label6 = New SharedLibrary.eControlLabel
        Me.txtFax = New SharedLibrary.eTextBox
        Me.txtMobile = New SharedLibrary.eTextBox
        Me.txtPhone2 = New SharedLibrary.eTextBox
        Me.txtPhone1 = New SharedLibrary.eTextBox
        Me.txtAddress = New SharedLibrary.eTextBox
        Me.txtCity = New SharedLibrary.eTextBox
        Me.txtPOBox = New SharedLibrary.eTextBox
        Me.txtZIPCode = New SharedLibrary.eTextBox
        Me.Label31 = New SharedLibrary.eControlLabel
        Me.txtRemarks = New SharedLibrary.eTextBox
        Me.pnlCardButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'dbSpendDestination
        '
        Me.dbSpendDestination.ContainerForm = Me
        Me.dbSpendDestination.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbSpendDestination.IndexColumnName = "Code"
        Me.dbSpendDestination.InterNavigatingDelay = 1
        Me.dbSpendDestination.Location = New System.Drawing.Point(0, 299)
        Me.dbSpendDestination.Name = "dbSpendDestination"
        Me.dbSpendDestination.SelectStatment = "SELECT * FROM RCON0AGN WHERE IsSpendDestination <> 0 ORDER BY Code"
        Me.dbSpendDestination.Size = New System.Drawing.Size(436, 30)
        Me.dbSpendDestination.TabIndex = 1
        Me.dbSpendDestination.TabStop = False
        Me.dbSpendDestination.WhereClause = ""
        '
        'Label2
        '
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الاسم", "Name")
        Me.Label2.Location = New System.Drawing.Point(376, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 16)
        Me.Label2.TabIndex = 50
        '
        'Label1
        '
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الرمز", "Code")
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(384, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 16)
        Me.Label1.TabIndex = 49
        '
        'txtNameA
        '
        Me.txtNameA.BoundColumnName = "NameA"
        Me.txtNameA.DataBinder = Me.dbSpendDestination
        Me.txtNameA.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtNameA.Location = New System.Drawing.Point(20, 14)
        Me.txtNameA.Name = "txtNameA"
        Me.txtNameA.Size = New System.Drawing.Size(330, 21)
        Me.txtNameA.TabIndex = 0
        Me.txtNameA.Text = ""
        '
        'txtCode
        '
        Me.txtCode.BoundColumnName = "Code"
        Me.txtCode.DataBinder = Me.dbSpendDestination
        Me.txtCode.ExtraDisAllowedChars = "+-"
        Me.txtCode.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtCode.Location = New System.Drawing.Point(288, 42)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(62, 21)
        Me.txtCode.TabIndex = 1
        Me.txtCode.Text = ""
        Me.txtCode.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'gidID
        '
        Me.gidID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidID.BoundColumnName = "ID"
        Me.gidID.DataBinder = Me.dbSpendDestination
        Me.gidID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.gidID.Location = New System.Drawing.Point(360, 284)
        Me.gidID.Name = "gidID"
        Me.gidID.Size = New System.Drawing.Size(28, 20)
        Me.gidID.TabIndex = 72
        Me.gidID.Text = "ID"
        Me.gidID.Visible = False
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
        Me.btnOK.Location = New System.Drawing.Point(104, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(17, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 1
        '
        'pnlCardButtons
        '
        Me.pnlCardButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel})
        Me.pnlCardButtons.Location = New System.Drawing.Point(-6, 300)
        Me.pnlCardButtons.Name = "pnlCardButtons"
        Me.pnlCardButtons.Size = New System.Drawing.Size(204, 28)
        Me.pnlCardButtons.TabIndex = 12
        Me.pnlCardButtons.Visible = False
        '
        'ofdImage
        '
        Me.ofdImage.Filter = "ملف صورة (*.bmp,*.jpg,*.jpeg,*.gif,*.tif,*.png)|*.bmp;*.jpg;*.jpeg;*.gif;*.tif;*.png"
        Me.ofdImage.RestoreDirectory = True
        '
        'Label27
        '
        Me.Label27.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label27.Location = New System.Drawing.Point(12, 70)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(412, 2)
        Me.Label27.TabIndex = 71
        '
        'cboDegree
        '
        Me.cboDegree.BoundColumnName = "Degree"
        Me.cboDegree.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.cboDegree.DataBinder = Me.dbSpendDestination
        Me.cboDegree.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDegree.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.cboDegree.Items.AddRange(New Object() { _
            New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("جيد", "Good")), _
            New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("مقبول", "Acceptable")), _
            New SharedLibrary.eComboBox.ValueItem(2, New SharedLibrary.SharedLibraryShared.DualStrings("غير جيد", "Inconvenient"))})
        Me.cboDegree.Location = New System.Drawing.Point(20, 40)
        Me.cboDegree.Name = "cboDegree"
        Me.cboDegree.RaiseNotInList = False
        Me.cboDegree.Size = New System.Drawing.Size(126, 21)
        Me.cboDegree.TabIndex = 2
        '
        'Label26
        '
        Me.Label26.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الدرجة", "Rating")
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label26.Location = New System.Drawing.Point(174, 42)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(38, 16)
        Me.Label26.TabIndex = 68
        '
        'Label15
        '
        Me.Label15.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("ملاحظات", "Remarks")
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label15.Location = New System.Drawing.Point(370, 231)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(48, 16)
        Me.Label15.TabIndex = 63
        '
        'Label14
        '
        Me.Label14.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الفاكس", "Fax")
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label14.Location = New System.Drawing.Point(375, 139)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 16)
        Me.Label14.TabIndex = 62
        '
        'Label13
        '
        Me.Label13.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("خليوي", "Mobile")
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label13.Location = New System.Drawing.Point(375, 196)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 16)
        Me.Label13.TabIndex = 61
        '
        'Label12
        '
        Me.Label12.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("هاتف2", "Phone 2")
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label12.Location = New System.Drawing.Point(172, 167)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 16)
        Me.Label12.TabIndex = 60
        '
        'Label11
        '
        Me.Label11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("هاتف1", "Phone 1")
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label11.Location = New System.Drawing.Point(378, 168)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 16)
        Me.Label11.TabIndex = 59
        '
        'Label9
        '
        Me.Label9.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العنوان", "Address")
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label9.Location = New System.Drawing.Point(379, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 16)
        Me.Label9.TabIndex = 57
        '
        'Label8
        '
        Me.Label8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المدينة", "City")
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label8.Location = New System.Drawing.Point(172, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.TabIndex = 56
        '
        'Label7
        '
        Me.Label7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الرمز البريدي", "zip code")
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label7.Location = New System.Drawing.Point(148, 114)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 16)
        Me.Label7.TabIndex = 55
        '
        'Label6
        '
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("صندوق البريد", "P.O. box")
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label6.Location = New System.Drawing.Point(352, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 16)
        Me.Label6.TabIndex = 54
        '
        'txtFax
        '
        Me.txtFax.BoundColumnName = "Fax"
        Me.txtFax.DataBinder = Me.dbSpendDestination
        Me.txtFax.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtFax.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtFax.Location = New System.Drawing.Point(238, 139)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(112, 21)
        Me.txtFax.TabIndex = 6
        Me.txtFax.Text = ""
        '
        'txtMobile
        '
        Me.txtMobile.BoundColumnName = "Mobile"
        Me.txtMobile.DataBinder = Me.dbSpendDestination
        Me.txtMobile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtMobile.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtMobile.Location = New System.Drawing.Point(224, 196)
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.Size = New System.Drawing.Size(126, 21)
        Me.txtMobile.TabIndex = 10
        Me.txtMobile.Text = ""
        '
        'txtPhone2
        '
        Me.txtPhone2.BoundColumnName = "Phone2"
        Me.txtPhone2.DataBinder = Me.dbSpendDestination
        Me.txtPhone2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtPhone2.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPhone2.Location = New System.Drawing.Point(30, 166)
        Me.txtPhone2.Name = "txtPhone2"
        Me.txtPhone2.Size = New System.Drawing.Size(116, 21)
        Me.txtPhone2.TabIndex = 9
        Me.txtPhone2.Text = ""
        '
        'txtPhone1
        '
        Me.txtPhone1.BoundColumnName = "Phone1"
        Me.txtPhone1.DataBinder = Me.dbSpendDestination
        Me.txtPhone1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtPhone1.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPhone1.Location = New System.Drawing.Point(238, 166)
        Me.txtPhone1.Name = "txtPhone1"
        Me.txtPhone1.Size = New System.Drawing.Size(112, 21)
        Me.txtPhone1.TabIndex = 8
        Me.txtPhone1.Text = ""
        '
        'txtAddress
        '
        Me.txtAddress.BoundColumnName = "Address"
        Me.txtAddress.DataBinder = Me.dbSpendDestination
        Me.txtAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtAddress.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtAddress.Location = New System.Drawing.Point(20, 80)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(330, 21)
        Me.txtAddress.TabIndex = 3
        Me.txtAddress.Text = ""
        '
        'txtCity
        '
        Me.txtCity.BoundColumnName = "City"
        Me.txtCity.DataBinder = Me.dbSpendDestination
        Me.txtCity.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtCity.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtCity.Location = New System.Drawing.Point(52, 140)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(94, 21)
        Me.txtCity.TabIndex = 7
        Me.txtCity.Text = ""
        '
        'txtPOBox
        '
        Me.txtPOBox.BoundColumnName = "ZIPCODE"
        Me.txtPOBox.DataBinder = Me.dbSpendDestination
        Me.txtPOBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtPOBox.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtPOBox.Location = New System.Drawing.Point(20, 114)
        Me.txtPOBox.Name = "txtPOBox"
        Me.txtPOBox.Size = New System.Drawing.Size(126, 21)
        Me.txtPOBox.TabIndex = 5
        Me.txtPOBox.Text = ""
        '
        'txtZIPCode
        '
        Me.txtZIPCode.BoundColumnName = "POBox"
        Me.txtZIPCode.DataBinder = Me.dbSpendDestination
        Me.txtZIPCode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtZIPCode.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtZIPCode.Location = New System.Drawing.Point(224, 112)
        Me.txtZIPCode.Name = "txtZIPCode"
        Me.txtZIPCode.Size = New System.Drawing.Size(126, 21)
        Me.txtZIPCode.TabIndex = 4
        Me.txtZIPCode.Text = ""
        '
        'Label31
        '
        Me.Label31.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label31.Location = New System.Drawing.Point(14, 223)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(408, 2)
        Me.Label31.TabIndex = 71
        '
        'txtRemarks
        '
        Me.txtRemarks.BoundColumnName = "Remarks"
        Me.txtRemarks.DataBinder = Me.dbSpendDestination
        Me.txtRemarks.Location = New System.Drawing.Point(20, 233)
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(330, 58)
        Me.txtRemarks.TabIndex = 11
        Me.txtRemarks.Text = ""
        '
        'frmSpendDestinations
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("جهات الصرف", "Pay Accounts")
        Me.ClientSize = New System.Drawing.Size(436, 329)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtRemarks, Me.pnlCardButtons, Me.dbSpendDestination, Me.txtCode, Me.txtNameA, Me.gidID, Me.Label2, Me.Label1, Me.Label6, Me.Label15, Me.Label7, Me.txtMobile, Me.Label8, Me.Label12, Me.Label11, Me.Label31, Me.Label14, Me.cboDegree, Me.txtCity, Me.txtPhone1, Me.Label27, Me.txtZIPCode, Me.Label26, Me.Label9, Me.txtAddress, Me.txtPOBox, Me.txtFax, Me.txtPhone2, Me.Label13})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSpendDestinations"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.pnlCardButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
