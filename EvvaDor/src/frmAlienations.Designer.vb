Partial Class frmAlienations
    Inherits MRForm

    Friend WithEvents Label5 As SharedLibrary.eControlLabel
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label7 As SharedLibrary.eControlLabel
    Friend WithEvents btnOK As MRButton
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents ID As SharedLibrary.eGUIDBox
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents ofdAlienation As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dbAlienations As SharedLibrary.DataBinder
    Friend WithEvents txtDate As DateBox
    Friend WithEvents cboAgentName As SharedLibrary.eComboBox
    Friend WithEvents txtAgent_ID_No As SharedLibrary.eTextBox
    Friend WithEvents txtStartDate As DateBox
    Friend WithEvents gidRCON0BLD_ID As SharedLibrary.eGUIDBox
    Friend WithEvents rbMain As RealtyBrowser
    Friend WithEvents txtAgent_Name As SharedLibrary.eTextBox
    Friend WithEvents btnBuildAlienationFile As MRButton
    Friend WithEvents txtAlienationNo As SharedLibrary.eTextBox
    Friend WithEvents txtBuildingName As SharedLibrary.eTextBox
    Friend WithEvents btnBrowseAlienationFile As MRButton
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents btnCommit As MRButton
    Friend WithEvents btnOpenAlienationFile As MRButton
    Friend WithEvents rtbAlienation As MRRichTextBox
    Friend WithEvents cboIdendityType As SharedLibrary.eComboBox
    Friend WithEvents pnlCardPanel As System.Windows.Forms.Panel
    Friend WithEvents txtAlienationFileName As SharedLibrary.eTextBox
    Friend WithEvents Label2 As SharedLibrary.eControlLabel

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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAlienations))
        Me.dbAlienations = New SharedLibrary.DataBinder
        Me.Label5 = New SharedLibrary.eControlLabel
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.ID = New SharedLibrary.eGUIDBox
        Me.cboAgentName = New SharedLibrary.eComboBox
        Me.Label6 = New SharedLibrary.eControlLabel
        Me.txtAlienationNo = New SharedLibrary.eTextBox
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.txtDate = New DateBox
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.cboIdendityType = New SharedLibrary.eComboBox
        Me.txtAgent_ID_No = New SharedLibrary.eTextBox
        Me.Label4 = New SharedLibrary.eControlLabel
        Me.txtStartDate = New DateBox
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.gidRCON0BLD_ID = New SharedLibrary.eGUIDBox
        Me.txtAgent_Name = New SharedLibrary.eTextBox
        Me.btnBuildAlienationFile = New MRButton
        Me.btnBrowseAlienationFile = New MRButton
        Me.Label7 = New SharedLibrary.eControlLabel
        Me.txtAlienationFileName = New SharedLibrary.eTextBox
        Me.btnOpenAlienationFile = New MRButton
        Me.rtbAlienation = New MRRichTextBox
        Me.ofdAlienation = New System.Windows.Forms.OpenFileDialog
        Me.pnlCardPanel = New System.Windows.Forms.Panel
        Me.btnOK = New MRButton
        Me.btnCancel = New MRButton
        Me.btnCommit = New MRButton
        Me.txtBuildingName = New SharedLibrary.eTextBox
        Me.rbMain = New RealtyBrowser
        Me.pnlCardPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'dbAlienations
        '
        Me.dbAlienations.ContainerForm = Me
        Me.dbAlienations.DisplaySearch = False
        Me.dbAlienations.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbAlienations.Location = New System.Drawing.Point(0, 241)
        Me.dbAlienations.Name = "dbAlienations"
        Me.dbAlienations.SelectStatment = "SELECT * FROM RDAT0ALN"
        Me.dbAlienations.Size = New System.Drawing.Size(418, 30)
        Me.dbAlienations.TabIndex = 0
        Me.dbAlienations.TabStop = False
        '
        'Label5
        '
        Me.Label5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Bitmap)
        Me.Label5.Location = New System.Drawing.Point(5, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 35)
        Me.Label5.TabIndex = 14
        '
        'ilMain
        '
        Me.ilMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilMain.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.TransparentColor = System.Drawing.Color.Transparent
        '
        'ID
        '
        Me.ID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ID.BoundColumnName = "ID"
        Me.ID.DataBinder = Me.dbAlienations
        Me.ID.Location = New System.Drawing.Point(78, 159)
        Me.ID.Name = "ID"
        Me.ID.Size = New System.Drawing.Size(24, 16)
        Me.ID.TabIndex = 15
        Me.ID.Text = "ID"
        Me.ID.Visible = False
        '
        'cboAgentName
        '
        Me.cboAgentName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAgentName.BoundColumnName = ""
        Me.cboAgentName.ColumnWidths = "0;0;30;200"
        Me.cboAgentName.DisplayMember = "NameA"
        Me.cboAgentName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAgentName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgentName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.cboAgentName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.cboAgentName.Location = New System.Drawing.Point(145, 47)
        Me.cboAgentName.Name = "cboAgentName"
        Me.cboAgentName.RowSource = "SELECT ID, ID_No, Code, NameA  FROM RCON0AGN Where IsOwner = 0 AND IsSpendDestina" & _
            "tion = 0 Order By NameA"
        Me.cboAgentName.Size = New System.Drawing.Size(211, 22)
        Me.cboAgentName.TabIndex = 16
        Me.cboAgentName.ValueMember = "NameA"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label6.Location = New System.Drawing.Point(363, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 16)
        Me.Label6.TabIndex = 19
        '
        'txtAlienationNo
        '
        Me.txtAlienationNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAlienationNo.BoundColumnName = "Code"
        Me.txtAlienationNo.DataBinder = Me.dbAlienations
        Me.txtAlienationNo.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtAlienationNo.Location = New System.Drawing.Point(292, 16)
        Me.txtAlienationNo.Name = "txtAlienationNo"
        Me.txtAlienationNo.Size = New System.Drawing.Size(64, 21)
        Me.txtAlienationNo.TabIndex = 52
        Me.txtAlienationNo.Text = ""
        Me.txtAlienationNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الرقم", "Alienation No.")
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label2.Location = New System.Drawing.Point(360, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 53
        '
        'txtDate
        '
        Me.txtDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDate.BoundColumnName = "Alienation_Date"
        Me.txtDate.DataBinder = Me.dbAlienations
        Me.txtDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtDate.Location = New System.Drawing.Point(96, 16)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(112, 21)
        Me.txtDate.TabIndex = 54
        Me.txtDate.Text = ""
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("التاريخ", "Date")
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label3.Location = New System.Drawing.Point(200, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 55
        '
        'cboIdendityType
        '
        Me.cboIdendityType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboIdendityType.BoundColumnName = ""
        Me.cboIdendityType.DisplayMember = "NameA"
        Me.cboIdendityType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIdendityType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.cboIdendityType.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.cboIdendityType.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("البطاقة المدنية", "ID")), New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("جواز السفر", "Passport"))})
        Me.cboIdendityType.Location = New System.Drawing.Point(146, 73)
        Me.cboIdendityType.Name = "cboIdendityType"
        Me.cboIdendityType.Required = True
        Me.cboIdendityType.RowSource = ""
        Me.cboIdendityType.Size = New System.Drawing.Size(88, 21)
        Me.cboIdendityType.TabIndex = 56
        Me.cboIdendityType.ValueMember = "ID"
        '
        'txtAgent_ID_No
        '
        Me.txtAgent_ID_No.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAgent_ID_No.BoundColumnName = "Agent_ID_No"
        Me.txtAgent_ID_No.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.txtAgent_ID_No.DataBinder = Me.dbAlienations
        Me.txtAgent_ID_No.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtAgent_ID_No.Location = New System.Drawing.Point(34, 73)
        Me.txtAgent_ID_No.Name = "txtAgent_ID_No"
        Me.txtAgent_ID_No.Size = New System.Drawing.Size(112, 21)
        Me.txtAgent_ID_No.TabIndex = 57
        Me.txtAgent_ID_No.Text = ""
        Me.txtAgent_ID_No.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العقار", "Realty")
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label4.Location = New System.Drawing.Point(362, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 16)
        Me.Label4.TabIndex = 58
        '
        'txtStartDate
        '
        Me.txtStartDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStartDate.BoundColumnName = "StartDate"
        Me.txtStartDate.DataBinder = Me.dbAlienations
        Me.txtStartDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtStartDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtStartDate.Location = New System.Drawing.Point(242, 155)
        Me.txtStartDate.Name = "txtStartDate"
        Me.txtStartDate.Size = New System.Drawing.Size(114, 21)
        Me.txtStartDate.TabIndex = 60
        Me.txtStartDate.Text = ""
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اعتباراً من", "From date")
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(359, 157)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 61
        '
        'gidRCON0BLD_ID
        '
        Me.gidRCON0BLD_ID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidRCON0BLD_ID.BoundColumnName = "RCON0BLD_ID"
        Me.gidRCON0BLD_ID.DataBinder = Me.dbAlienations
        Me.gidRCON0BLD_ID.Location = New System.Drawing.Point(-2, 159)
        Me.gidRCON0BLD_ID.Name = "gidRCON0BLD_ID"
        Me.gidRCON0BLD_ID.Size = New System.Drawing.Size(72, 16)
        Me.gidRCON0BLD_ID.TabIndex = 63
        Me.gidRCON0BLD_ID.Text = "gidRCON0BLD_ID"
        Me.gidRCON0BLD_ID.Visible = False
        '
        'txtAgent_Name
        '
        Me.txtAgent_Name.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAgent_Name.BoundColumnName = "Agent_Name"
        Me.txtAgent_Name.DataBinder = Me.dbAlienations
        Me.txtAgent_Name.ExtraDisAllowedChars = "+-"
        Me.txtAgent_Name.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtAgent_Name.Location = New System.Drawing.Point(234, 73)
        Me.txtAgent_Name.Name = "txtAgent_Name"
        Me.txtAgent_Name.Size = New System.Drawing.Size(122, 21)
        Me.txtAgent_Name.TabIndex = 64
        Me.txtAgent_Name.Text = ""
        Me.txtAgent_Name.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
        '
        'btnBuildAlienationFile
        '
        Me.btnBuildAlienationFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إنشاء الملف", "Create File")
        Me.btnBuildAlienationFile.Location = New System.Drawing.Point(282, 210)
        Me.btnBuildAlienationFile.Name = "btnBuildAlienationFile"
        Me.btnBuildAlienationFile.TabIndex = 65
        '
        'btnBrowseAlienationFile
        '
        Me.btnBrowseAlienationFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseAlienationFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseAlienationFile.Location = New System.Drawing.Point(32, 183)
        Me.btnBrowseAlienationFile.Name = "btnBrowseAlienationFile"
        Me.btnBrowseAlienationFile.Size = New System.Drawing.Size(25, 20)
        Me.btnBrowseAlienationFile.TabIndex = 69
        Me.btnBrowseAlienationFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اسم الملف", "File name")
        Me.Label7.Location = New System.Drawing.Point(359, 185)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 67
        '
        'txtAlienationFileName
        '
        Me.txtAlienationFileName.BoundColumnName = "AlienationFileName"
        Me.txtAlienationFileName.DataBinder = Me.dbAlienations
        Me.txtAlienationFileName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtAlienationFileName.Location = New System.Drawing.Point(60, 183)
        Me.txtAlienationFileName.Name = "txtAlienationFileName"
        Me.txtAlienationFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAlienationFileName.Size = New System.Drawing.Size(296, 21)
        Me.txtAlienationFileName.TabIndex = 66
        Me.txtAlienationFileName.Text = ""
        Me.txtAlienationFileName.TreatEnterAsTab = True
        '
        'btnOpenAlienationFile
        '
        Me.btnOpenAlienationFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.btnOpenAlienationFile.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.btnOpenAlienationFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnOpenAlienationFile.Image = CType(resources.GetObject("btnOpenAlienationFile.Image"), System.Drawing.Bitmap)
        Me.btnOpenAlienationFile.Location = New System.Drawing.Point(6, 183)
        Me.btnOpenAlienationFile.Name = "btnOpenAlienationFile"
        Me.btnOpenAlienationFile.Size = New System.Drawing.Size(25, 20)
        Me.btnOpenAlienationFile.TabIndex = 68
        '
        'rtbAlienation
        '
        Me.rtbAlienation.BackColor = System.Drawing.SystemColors.Info
        Me.rtbAlienation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.rtbAlienation.Location = New System.Drawing.Point(0, 207)
        Me.rtbAlienation.Name = "rtbAlienation"
        Me.rtbAlienation.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtbAlienation.ShowSelectionMargin = True
        Me.rtbAlienation.Size = New System.Drawing.Size(80, 24)
        Me.rtbAlienation.TabIndex = 70
        Me.rtbAlienation.Text = ""
        Me.rtbAlienation.Visible = False
        '
        'ofdAlienation
        '
        Me.ofdAlienation.Filter = "RTF (*.rtf)|*.rtf"
        Me.ofdAlienation.RestoreDirectory = True
        '
        'pnlCardPanel
        '
        Me.pnlCardPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel})
        Me.pnlCardPanel.Location = New System.Drawing.Point(8, 242)
        Me.pnlCardPanel.Name = "pnlCardPanel"
        Me.pnlCardPanel.Size = New System.Drawing.Size(168, 28)
        Me.pnlCardPanel.TabIndex = 78
        Me.pnlCardPanel.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(88, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 74
        '
        'btnCancel
        '
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(0, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 74
        '
        'btnCommit
        '
        Me.btnCommit.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حفظ", "Save")
        Me.btnCommit.Location = New System.Drawing.Point(200, 210)
        Me.btnCommit.Name = "btnCommit"
        Me.btnCommit.TabIndex = 80
        Me.btnCommit.Visible = False
        '
        'txtBuildingName
        '
        Me.txtBuildingName.BoundColumnName = "TheBuilding"
        Me.txtBuildingName.DataBinder = Me.dbAlienations
        Me.txtBuildingName.Location = New System.Drawing.Point(34, 124)
        Me.txtBuildingName.Name = "txtBuildingName"
        Me.txtBuildingName.Size = New System.Drawing.Size(322, 21)
        Me.txtBuildingName.TabIndex = 81
        Me.txtBuildingName.Text = ""
        '
        'rbMain
        '
        Me.rbMain.BuildingSelectionAllowed = True
        Me.rbMain.ContractID = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.rbMain.DeleteVisible = False
        Me.rbMain.Location = New System.Drawing.Point(36, 97)
        Me.rbMain.Name = "rbMain"
        Me.rbMain.Size = New System.Drawing.Size(320, 24)
        Me.rbMain.TabIndex = 82
        '
        'frmAlienations
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("التنازلات", "Alienation")
        Me.ClientSize = New System.Drawing.Size(418, 271)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbMain, Me.txtBuildingName, Me.btnCommit, Me.pnlCardPanel, Me.rtbAlienation, Me.btnBrowseAlienationFile, Me.txtAlienationFileName, Me.btnOpenAlienationFile, Me.btnBuildAlienationFile, Me.txtAgent_Name, Me.gidRCON0BLD_ID, Me.txtStartDate, Me.cboIdendityType, Me.txtDate, Me.cboAgentName, Me.dbAlienations, Me.Label1, Me.Label4, Me.txtAgent_ID_No, Me.Label3, Me.txtAlienationNo, Me.Label2, Me.Label6, Me.ID, Me.Label5, Me.Label7})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlienations"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.pnlCardPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
