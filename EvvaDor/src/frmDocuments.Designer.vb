Partial Class frmDocuments
    Inherits SharedLibrary.eForm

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

    Friend WithEvents EControlLabel7 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel4 As SharedLibrary.eControlLabel
    Friend WithEvents txtBankName As SharedLibrary.eTextBox
    Friend WithEvents btnBuildContractFile As MRButton
    Friend WithEvents dbMain As SharedLibrary.DataBinder
    Friend WithEvents datDocumentDate As DateBox
    Friend WithEvents EControlLabel1 As SharedLibrary.eControlLabel
    Friend WithEvents dgAdditionalFieldValues As System.Windows.Forms.DataGrid
    Friend WithEvents rdoSpecifyAgent As SharedLibrary.eRadioButton
    Friend WithEvents EControlLabel5 As SharedLibrary.eControlLabel
    Friend WithEvents txtDocumentFileName As SharedLibrary.eTextBox
    Friend WithEvents ilFile As System.Windows.Forms.ImageList
    Friend WithEvents rdoSpecifyContract As SharedLibrary.eRadioButton
    Friend WithEvents rtbTemplateFile As MRRichTextBox
    Friend WithEvents EControlLabel3 As SharedLibrary.eControlLabel
    Friend WithEvents btnOpenDocumentFile As MRButton
    Friend WithEvents rbBuilding As RealtyBrowser
    Friend WithEvents rbContract As RealtyBrowser
    Friend WithEvents txtContractValue As SharedLibrary.eTextBox
    Friend WithEvents txtCheckNo As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel8 As SharedLibrary.eControlLabel
    Friend WithEvents cboAgent As SharedLibrary.eComboBox
    Friend WithEvents EControlLabel2 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel6 As SharedLibrary.eControlLabel
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents txtCode As SharedLibrary.eTextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDocuments))
        Me.txtCode = New SharedLibrary.eTextBox
        Me.dbMain = New SharedLibrary.DataBinder
        Me.EControlLabel1 = New SharedLibrary.eControlLabel
        Me.EControlLabel2 = New SharedLibrary.eControlLabel
        Me.datDocumentDate = New DateBox
        Me.dgAdditionalFieldValues = New System.Windows.Forms.DataGrid
        Me.cboAgent = New SharedLibrary.eComboBox
        Me.EControlLabel3 = New SharedLibrary.eControlLabel
        Me.txtDocumentFileName = New SharedLibrary.eTextBox
        Me.btnBuildContractFile = New MRButton
        Me.Label6 = New SharedLibrary.eControlLabel
        Me.rdoSpecifyAgent = New SharedLibrary.eRadioButton
        Me.rdoSpecifyContract = New SharedLibrary.eRadioButton
        Me.rbBuilding = New RealtyBrowser
        Me.EControlLabel4 = New SharedLibrary.eControlLabel
        Me.rtbTemplateFile = New MRRichTextBox
        Me.ilFile = New System.Windows.Forms.ImageList(Me.components)
        Me.btnOpenDocumentFile = New MRButton
        Me.EControlLabel5 = New SharedLibrary.eControlLabel
        Me.rbContract = New RealtyBrowser
        Me.EControlLabel6 = New SharedLibrary.eControlLabel
        Me.txtContractValue = New SharedLibrary.eTextBox
        Me.EControlLabel7 = New SharedLibrary.eControlLabel
        Me.txtCheckNo = New SharedLibrary.eTextBox
        Me.txtBankName = New SharedLibrary.eTextBox
        Me.EControlLabel8 = New SharedLibrary.eControlLabel
        CType(Me.dgAdditionalFieldValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtCode
        '
        Me.txtCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCode.BoundColumnName = "Code"
        Me.txtCode.DataBinder = Me.dbMain
        Me.txtCode.Location = New System.Drawing.Point(240, 16)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(120, 21)
        Me.txtCode.TabIndex = 0
        Me.txtCode.Text = ""
        '
        'dbMain
        '
        Me.dbMain.AutoInitialize = False
        Me.dbMain.ContainerForm = Me
        Me.dbMain.DisplaySearch = False
        Me.dbMain.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbMain.Location = New System.Drawing.Point(0, 412)
        Me.dbMain.Name = "dbMain"
        Me.dbMain.SelectStatment = ""
        Me.dbMain.Size = New System.Drawing.Size(450, 28)
        Me.dbMain.TabIndex = 3
        Me.dbMain.TabStop = False
        '
        'EControlLabel1
        '
        Me.EControlLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم الوثيقة", "Docuument No.")
        Me.EControlLabel1.Location = New System.Drawing.Point(360, 20)
        Me.EControlLabel1.Name = "EControlLabel1"
        Me.EControlLabel1.TabIndex = 4
        '
        'EControlLabel2
        '
        Me.EControlLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ الوثيقة", "Docuument Date")
        Me.EControlLabel2.Location = New System.Drawing.Point(128, 18)
        Me.EControlLabel2.Name = "EControlLabel2"
        Me.EControlLabel2.Size = New System.Drawing.Size(64, 14)
        Me.EControlLabel2.TabIndex = 4
        '
        'datDocumentDate
        '
        Me.datDocumentDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.datDocumentDate.BoundColumnName = "DocDate"
        Me.datDocumentDate.DataBinder = Me.dbMain
        Me.datDocumentDate.Location = New System.Drawing.Point(8, 16)
        Me.datDocumentDate.Name = "datDocumentDate"
        Me.datDocumentDate.Size = New System.Drawing.Size(120, 21)
        Me.datDocumentDate.TabIndex = 0
        Me.datDocumentDate.Text = ""
        '
        'dgAdditionalFieldValues
        '
        Me.dgAdditionalFieldValues.AllowSorting = False
        Me.dgAdditionalFieldValues.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgAdditionalFieldValues.CaptionText = "الحقول المخصصة"
        Me.dgAdditionalFieldValues.DataMember = ""
        Me.dgAdditionalFieldValues.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgAdditionalFieldValues.Location = New System.Drawing.Point(8, 208)
        Me.dgAdditionalFieldValues.Name = "dgAdditionalFieldValues"
        Me.dgAdditionalFieldValues.Size = New System.Drawing.Size(432, 144)
        Me.dgAdditionalFieldValues.TabIndex = 5
        '
        'cboAgent
        '
        Me.cboAgent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAgent.BoundColumnName = "RCON0AGN_ID"
        Me.cboAgent.DataBinder = Me.dbMain
        Me.cboAgent.DisplayMember = "NameA"
        Me.cboAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgent.Enabled = False
        Me.cboAgent.Location = New System.Drawing.Point(224, 144)
        Me.cboAgent.Name = "cboAgent"
        Me.cboAgent.Required = True
        Me.cboAgent.RowSource = "SELECT ID, Code, NameA From RCON0AGN WHERE IsOwner = 0 AND IsSpendDestination = " & _
        "0 ORDER BY NameA"
        Me.cboAgent.Size = New System.Drawing.Size(136, 21)
        Me.cboAgent.TabIndex = 6
        Me.cboAgent.ValueMember = "ID"
        '
        'EControlLabel3
        '
        Me.EControlLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
        Me.EControlLabel3.Location = New System.Drawing.Point(365, 147)
        Me.EControlLabel3.Name = "EControlLabel3"
        Me.EControlLabel3.Size = New System.Drawing.Size(59, 14)
        Me.EControlLabel3.TabIndex = 4
        '
        'txtDocumentFileName
        '
        Me.txtDocumentFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDocumentFileName.BoundColumnName = "FileName"
        Me.txtDocumentFileName.DataBinder = Me.dbMain
        Me.txtDocumentFileName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtDocumentFileName.Location = New System.Drawing.Point(32, 360)
        Me.txtDocumentFileName.Name = "txtDocumentFileName"
        Me.txtDocumentFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDocumentFileName.Size = New System.Drawing.Size(328, 21)
        Me.txtDocumentFileName.TabIndex = 50
        Me.txtDocumentFileName.Text = ""
        Me.txtDocumentFileName.TreatEnterAsTab = True
        '
        'btnBuildContractFile
        '
        Me.btnBuildContractFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBuildContractFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إنشاء الملف", "Create File")
        Me.btnBuildContractFile.Location = New System.Drawing.Point(288, 384)
        Me.btnBuildContractFile.Name = "btnBuildContractFile"
        Me.btnBuildContractFile.TabIndex = 54
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("ملف الوثيقة", "Document file")
        Me.Label6.Location = New System.Drawing.Point(360, 368)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 51
        '
        'rdoSpecifyAgent
        '
        Me.rdoSpecifyAgent.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تحديد عميل وعقار", "Specify agent and realty")
        Me.rdoSpecifyAgent.CriteriaColumnName = Nothing
        Me.rdoSpecifyAgent.Location = New System.Drawing.Point(296, 93)
        Me.rdoSpecifyAgent.Name = "rdoSpecifyAgent"
        Me.rdoSpecifyAgent.OptionValue = 0
        Me.rdoSpecifyAgent.Size = New System.Drawing.Size(144, 16)
        Me.rdoSpecifyAgent.TabIndex = 55
        '
        'rdoSpecifyContract
        '
        Me.rdoSpecifyContract.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تحديد عقد", "Specify contract")
        Me.rdoSpecifyContract.Checked = True
        Me.rdoSpecifyContract.CriteriaColumnName = Nothing
        Me.rdoSpecifyContract.Location = New System.Drawing.Point(296, 44)
        Me.rdoSpecifyContract.Name = "rdoSpecifyContract"
        Me.rdoSpecifyContract.OptionValue = 0
        Me.rdoSpecifyContract.Size = New System.Drawing.Size(144, 16)
        Me.rdoSpecifyContract.TabIndex = 55
        Me.rdoSpecifyContract.TabStop = True
        '
        'rbBuilding
        '
        Me.rbBuilding.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbBuilding.BuildingSelectionAllowed = True
        Me.rbBuilding.ContractID = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.rbBuilding.DeleteVisible = False
        Me.rbBuilding.Enabled = False
        Me.rbBuilding.Location = New System.Drawing.Point(8, 120)
        Me.rbBuilding.Name = "rbBuilding"
        Me.rbBuilding.Size = New System.Drawing.Size(352, 22)
        Me.rbBuilding.TabIndex = 63
        '
        'EControlLabel4
        '
        Me.EControlLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العقار", "Realty")
        Me.EControlLabel4.Location = New System.Drawing.Point(368, 124)
        Me.EControlLabel4.Name = "EControlLabel4"
        Me.EControlLabel4.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel4.TabIndex = 4
        '
        'rtbTemplateFile
        '
        Me.rtbTemplateFile.BackColor = System.Drawing.SystemColors.Info
        Me.rtbTemplateFile.Location = New System.Drawing.Point(0, 296)
        Me.rtbTemplateFile.Name = "rtbTemplateFile"
        Me.rtbTemplateFile.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtbTemplateFile.ShowSelectionMargin = True
        Me.rtbTemplateFile.Size = New System.Drawing.Size(1925, 40)
        Me.rtbTemplateFile.TabIndex = 64
        Me.rtbTemplateFile.Text = ""
        Me.rtbTemplateFile.Visible = False
        '
        'ilFile
        '
        Me.ilFile.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilFile.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilFile.ImageStream = CType(resources.GetObject("ilFile.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilFile.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnOpenDocumentFile
        '
        Me.btnOpenDocumentFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOpenDocumentFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.btnOpenDocumentFile.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.btnOpenDocumentFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnOpenDocumentFile.Image = CType(resources.GetObject("btnOpenDocumentFile.Image"), System.Drawing.Bitmap)
        Me.btnOpenDocumentFile.ImageIndex = 0
        Me.btnOpenDocumentFile.ImageList = Me.ilFile
        Me.btnOpenDocumentFile.Location = New System.Drawing.Point(8, 360)
        Me.btnOpenDocumentFile.Name = "btnOpenDocumentFile"
        Me.btnOpenDocumentFile.Size = New System.Drawing.Size(25, 20)
        Me.btnOpenDocumentFile.TabIndex = 65
        '
        'EControlLabel5
        '
        Me.EControlLabel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العقد", "Contract")
        Me.EControlLabel5.Location = New System.Drawing.Point(368, 64)
        Me.EControlLabel5.Name = "EControlLabel5"
        Me.EControlLabel5.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel5.TabIndex = 4
        '
        'rbContract
        '
        Me.rbContract.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbContract.BuildingSelectionAllowed = True
        Me.rbContract.ContractID = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.rbContract.ContractMode = True
        Me.rbContract.DeleteVisible = False
        Me.rbContract.Location = New System.Drawing.Point(8, 64)
        Me.rbContract.Name = "rbContract"
        Me.rbContract.Size = New System.Drawing.Size(352, 22)
        Me.rbContract.TabIndex = 63
        '
        'EControlLabel6
        '
        Me.EControlLabel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("القيمة", "Value")
        Me.EControlLabel6.Location = New System.Drawing.Point(123, 147)
        Me.EControlLabel6.Name = "EControlLabel6"
        Me.EControlLabel6.Size = New System.Drawing.Size(48, 14)
        Me.EControlLabel6.TabIndex = 4
        '
        'txtContractValue
        '
        Me.txtContractValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtContractValue.BoundColumnName = "TheValue"
        Me.txtContractValue.DataBinder = Me.dbMain
        Me.txtContractValue.Location = New System.Drawing.Point(34, 144)
        Me.txtContractValue.Name = "txtContractValue"
        Me.txtContractValue.Size = New System.Drawing.Size(86, 21)
        Me.txtContractValue.TabIndex = 0
        Me.txtContractValue.Text = ""
        '
        'EControlLabel7
        '
        Me.EControlLabel7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم الشيك", "Check No.")
        Me.EControlLabel7.Location = New System.Drawing.Point(360, 180)
        Me.EControlLabel7.Name = "EControlLabel7"
        Me.EControlLabel7.Size = New System.Drawing.Size(64, 14)
        Me.EControlLabel7.TabIndex = 4
        '
        'txtCheckNo
        '
        Me.txtCheckNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCheckNo.BoundColumnName = "CheckNo"
        Me.txtCheckNo.DataBinder = Me.dbMain
        Me.txtCheckNo.Location = New System.Drawing.Point(272, 176)
        Me.txtCheckNo.Name = "txtCheckNo"
        Me.txtCheckNo.Size = New System.Drawing.Size(88, 21)
        Me.txtCheckNo.TabIndex = 0
        Me.txtCheckNo.Text = ""
        Me.txtCheckNo.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Numeric
        '
        'txtBankName
        '
        Me.txtBankName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBankName.BoundColumnName = "BankName"
        Me.txtBankName.DataBinder = Me.dbMain
        Me.txtBankName.Location = New System.Drawing.Point(34, 176)
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.Size = New System.Drawing.Size(86, 21)
        Me.txtBankName.TabIndex = 0
        Me.txtBankName.Text = ""
        '
        'EControlLabel8
        '
        Me.EControlLabel8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البنك", "Bank")
        Me.EControlLabel8.Location = New System.Drawing.Point(116, 180)
        Me.EControlLabel8.Name = "EControlLabel8"
        Me.EControlLabel8.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel8.TabIndex = 4
        '
        'frmDocuments
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الوثائق", "Documents")
        Me.ClientSize = New System.Drawing.Size(450, 440)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOpenDocumentFile, Me.rbBuilding, Me.rdoSpecifyAgent, Me.txtDocumentFileName, Me.btnBuildContractFile, Me.Label6, Me.cboAgent, Me.dbMain, Me.datDocumentDate, Me.dgAdditionalFieldValues, Me.EControlLabel1, Me.txtCode, Me.EControlLabel2, Me.EControlLabel3, Me.rdoSpecifyContract, Me.EControlLabel4, Me.rtbTemplateFile, Me.EControlLabel5, Me.rbContract, Me.EControlLabel6, Me.txtContractValue, Me.EControlLabel7, Me.txtCheckNo, Me.txtBankName, Me.EControlLabel8})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmDocuments"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.dgAdditionalFieldValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
