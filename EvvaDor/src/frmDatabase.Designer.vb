Partial Class frmDatabase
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDatabase))
        Me.btnOK = New MRButton
        Me.btnCancel = New MRButton
        Me.txtDatabaseFileName = New SharedLibrary.eTextBox
        Me.lblFileName = New SharedLibrary.eControlLabel
        Me.btnBrowseDatabaseFile = New MRButton
        Me.ofdDatabase = New System.Windows.Forms.OpenFileDialog
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.lblNewDatabase = New System.Windows.Forms.LinkLabel
        Me.lblCurrentDatabaseFileName = New SharedLibrary.eControlLabel
        Me.txtCurrentDatabaseFileName = New SharedLibrary.eTextBox
        Me.lblTip = New SharedLibrary.eControlLabel
        Me.pnlDatabaseFilename = New System.Windows.Forms.Panel
        Me.Label5 = New SharedLibrary.eControlLabel
        Me.chkConnectToTheNewDatabase = New SharedLibrary.eCheckBox
        Me.lblDatabaseVersion = New SharedLibrary.eControlLabel
        Me.lblDatabaseMainVersion = New SharedLibrary.eControlLabel
        Me.pnlImportData = New System.Windows.Forms.Panel
        Me.pbrImportData = New System.Windows.Forms.ProgressBar
        Me.lblImportingData = New SharedLibrary.eControlLabel
        Me.chkImportExistingData = New SharedLibrary.eCheckBox
        Me.txtImportedDatabaseFileName = New SharedLibrary.eTextBox
        Me.btnExploreImportedDatabase = New MRButton
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.dbCopyData = New SharedLibrary.DataBinder
        Me.pnlProperDatabaseVersion = New System.Windows.Forms.Panel
        Me.lblProperDatabaseVersion = New SharedLibrary.eControlLabel
        Me.Label4 = New SharedLibrary.eControlLabel
        Me.sfdDatabase = New System.Windows.Forms.SaveFileDialog
        Me.pnlDatabaseFilename.SuspendLayout()
        Me.pnlImportData.SuspendLayout()
        Me.pnlProperDatabaseVersion.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(88, 307)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(8, 307)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 2
        '
        'txtDatabaseFileName
        '
        Me.txtDatabaseFileName.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.txtDatabaseFileName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtDatabaseFileName.Location = New System.Drawing.Point(30, 53)
        Me.txtDatabaseFileName.Name = "txtDatabaseFileName"
        Me.txtDatabaseFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatabaseFileName.Size = New System.Drawing.Size(389, 21)
        Me.txtDatabaseFileName.TabIndex = 0
        Me.txtDatabaseFileName.Text = ""
        '
        'lblFileName
        '
        Me.lblFileName.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.lblFileName.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("ملف قاعدة البيانات", "Database file")
        Me.lblFileName.Location = New System.Drawing.Point(157, 33)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(262, 14)
        Me.lblFileName.TabIndex = 2
        '
        'btnBrowseDatabaseFile
        '
        Me.btnBrowseDatabaseFile.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.btnBrowseDatabaseFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseDatabaseFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseDatabaseFile.Location = New System.Drawing.Point(1, 53)
        Me.btnBrowseDatabaseFile.Name = "btnBrowseDatabaseFile"
        Me.btnBrowseDatabaseFile.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseDatabaseFile.TabIndex = 47
        Me.btnBrowseDatabaseFile.TabStop = False
        '
        'ofdDatabase
        '
        Me.ofdDatabase.AddExtension = False
        Me.ofdDatabase.CheckFileExists = False
        Me.ofdDatabase.CheckPathExists = False
        Me.ofdDatabase.Filter = "قاعدة بيانات|*.rdf;*.mdb"
        Me.ofdDatabase.RestoreDirectory = True
        Me.ofdDatabase.Title = "استعراض قاعدة البيانات"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label1.Location = New System.Drawing.Point(6, 298)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(423, 2)
        Me.Label1.TabIndex = 49
        '
        'lblNewDatabase
        '
        Me.lblNewDatabase.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.lblNewDatabase.AutoSize = True
        Me.lblNewDatabase.Location = New System.Drawing.Point(28, 35)
        Me.lblNewDatabase.Name = "lblNewDatabase"
        Me.lblNewDatabase.Size = New System.Drawing.Size(82, 14)
        Me.lblNewDatabase.TabIndex = 50
        Me.lblNewDatabase.TabStop = True
        Me.lblNewDatabase.Text = "اقتراح اسم جديد"
        '
        'lblCurrentDatabaseFileName
        '
        Me.lblCurrentDatabaseFileName.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قاعدة البيانات الحالية", "Current database")
        Me.lblCurrentDatabaseFileName.Location = New System.Drawing.Point(319, 64)
        Me.lblCurrentDatabaseFileName.Name = "lblCurrentDatabaseFileName"
        Me.lblCurrentDatabaseFileName.Size = New System.Drawing.Size(104, 14)
        Me.lblCurrentDatabaseFileName.TabIndex = 2
        '
        'txtCurrentDatabaseFileName
        '
        Me.txtCurrentDatabaseFileName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtCurrentDatabaseFileName.Location = New System.Drawing.Point(12, 86)
        Me.txtCurrentDatabaseFileName.Name = "txtCurrentDatabaseFileName"
        Me.txtCurrentDatabaseFileName.ReadOnly = True
        Me.txtCurrentDatabaseFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCurrentDatabaseFileName.Size = New System.Drawing.Size(412, 21)
        Me.txtCurrentDatabaseFileName.TabIndex = 0
        Me.txtCurrentDatabaseFileName.Text = ""
        '
        'lblTip
        '
        Me.lblTip.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblTip.Location = New System.Drawing.Point(12, 8)
        Me.lblTip.Name = "lblTip"
        Me.lblTip.Size = New System.Drawing.Size(412, 44)
        Me.lblTip.TabIndex = 51
        '
        'pnlDatabaseFilename
        '
        Me.pnlDatabaseFilename.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.pnlDatabaseFilename.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblNewDatabase, Me.btnBrowseDatabaseFile, Me.lblFileName, Me.txtDatabaseFileName, Me.Label5, Me.chkConnectToTheNewDatabase})
        Me.pnlDatabaseFilename.Location = New System.Drawing.Point(4, 144)
        Me.pnlDatabaseFilename.Name = "pnlDatabaseFilename"
        Me.pnlDatabaseFilename.Size = New System.Drawing.Size(427, 80)
        Me.pnlDatabaseFilename.TabIndex = 52
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label5.Location = New System.Drawing.Point(3, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(423, 2)
        Me.Label5.TabIndex = 49
        '
        'chkConnectToTheNewDatabase
        '
        Me.chkConnectToTheNewDatabase.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("ارتباط بالقاعدة الجديدة بعد إنشائها", "Connect to the created database")
        Me.chkConnectToTheNewDatabase.Checked = True
        Me.chkConnectToTheNewDatabase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkConnectToTheNewDatabase.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.chkConnectToTheNewDatabase.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.chkConnectToTheNewDatabase.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkConnectToTheNewDatabase.Location = New System.Drawing.Point(236, 8)
        Me.chkConnectToTheNewDatabase.Name = "chkConnectToTheNewDatabase"
        Me.chkConnectToTheNewDatabase.Size = New System.Drawing.Size(184, 17)
        Me.chkConnectToTheNewDatabase.TabIndex = 0
        '
        'lblDatabaseVersion
        '
        Me.lblDatabaseVersion.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إصدار قاعدة البيانات", "Database version")
        Me.lblDatabaseVersion.Location = New System.Drawing.Point(327, 116)
        Me.lblDatabaseVersion.Name = "lblDatabaseVersion"
        Me.lblDatabaseVersion.Size = New System.Drawing.Size(97, 18)
        Me.lblDatabaseVersion.TabIndex = 53
        '
        'lblDatabaseMainVersion
        '
        Me.lblDatabaseMainVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDatabaseMainVersion.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblDatabaseMainVersion.Location = New System.Drawing.Point(266, 115)
        Me.lblDatabaseMainVersion.Name = "lblDatabaseMainVersion"
        Me.lblDatabaseMainVersion.Size = New System.Drawing.Size(60, 19)
        Me.lblDatabaseMainVersion.TabIndex = 54
        '
        'pnlImportData
        '
        Me.pnlImportData.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
        Me.pnlImportData.Controls.AddRange(New System.Windows.Forms.Control() {Me.pbrImportData, Me.lblImportingData, Me.chkImportExistingData, Me.txtImportedDatabaseFileName, Me.btnExploreImportedDatabase, Me.Label3})
        Me.pnlImportData.Location = New System.Drawing.Point(5, 226)
        Me.pnlImportData.Name = "pnlImportData"
        Me.pnlImportData.Size = New System.Drawing.Size(426, 65)
        Me.pnlImportData.TabIndex = 55
        '
        'pbrImportData
        '
        Me.pbrImportData.Location = New System.Drawing.Point(3, 86)
        Me.pbrImportData.Name = "pbrImportData"
        Me.pbrImportData.Size = New System.Drawing.Size(416, 21)
        Me.pbrImportData.TabIndex = 51
        '
        'lblImportingData
        '
        Me.lblImportingData.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("جاري استيراد البيانات...", "Importing data...")
        Me.lblImportingData.Location = New System.Drawing.Point(298, 66)
        Me.lblImportingData.Name = "lblImportingData"
        Me.lblImportingData.Size = New System.Drawing.Size(123, 15)
        Me.lblImportingData.TabIndex = 50
        '
        'chkImportExistingData
        '
        Me.chkImportExistingData.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("استيراد البيانات من قاعدة موجودة", "Import data from an existing database")
        Me.chkImportExistingData.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.chkImportExistingData.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.chkImportExistingData.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkImportExistingData.Location = New System.Drawing.Point(136, 12)
        Me.chkImportExistingData.Name = "chkImportExistingData"
        Me.chkImportExistingData.Size = New System.Drawing.Size(280, 17)
        Me.chkImportExistingData.TabIndex = 0
        '
        'txtImportedDatabaseFileName
        '
        Me.txtImportedDatabaseFileName.Enabled = False
        Me.txtImportedDatabaseFileName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtImportedDatabaseFileName.Location = New System.Drawing.Point(29, 36)
        Me.txtImportedDatabaseFileName.Name = "txtImportedDatabaseFileName"
        Me.txtImportedDatabaseFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtImportedDatabaseFileName.Size = New System.Drawing.Size(390, 21)
        Me.txtImportedDatabaseFileName.TabIndex = 0
        Me.txtImportedDatabaseFileName.Text = ""
        '
        'btnExploreImportedDatabase
        '
        Me.btnExploreImportedDatabase.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnExploreImportedDatabase.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnExploreImportedDatabase.Enabled = False
        Me.btnExploreImportedDatabase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnExploreImportedDatabase.Location = New System.Drawing.Point(0, 36)
        Me.btnExploreImportedDatabase.Name = "btnExploreImportedDatabase"
        Me.btnExploreImportedDatabase.Size = New System.Drawing.Size(24, 19)
        Me.btnExploreImportedDatabase.TabIndex = 47
        Me.btnExploreImportedDatabase.TabStop = False
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label3.Location = New System.Drawing.Point(3, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(423, 2)
        Me.Label3.TabIndex = 49
        '
        'dbCopyData
        '
        Me.dbCopyData.AutoFill = SharedLibrary.DataBinder.AutoFillEnum.No
        Me.dbCopyData.AutoInitialize = False
        Me.dbCopyData.ContainerForm = Me
        Me.dbCopyData.IsAdditionAllowed = False
        Me.dbCopyData.Location = New System.Drawing.Point(7, 48)
        Me.dbCopyData.Name = "dbCopyData"
        Me.dbCopyData.Size = New System.Drawing.Size(108, 22)
        Me.dbCopyData.TabIndex = 56
        Me.dbCopyData.TabStop = False
        Me.dbCopyData.Visible = False
        '
        'pnlProperDatabaseVersion
        '
        Me.pnlProperDatabaseVersion.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblProperDatabaseVersion, Me.Label4})
        Me.pnlProperDatabaseVersion.Location = New System.Drawing.Point(10, 114)
        Me.pnlProperDatabaseVersion.Name = "pnlProperDatabaseVersion"
        Me.pnlProperDatabaseVersion.Size = New System.Drawing.Size(206, 24)
        Me.pnlProperDatabaseVersion.TabIndex = 57
        Me.pnlProperDatabaseVersion.Visible = False
        '
        'lblProperDatabaseVersion
        '
        Me.lblProperDatabaseVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProperDatabaseVersion.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblProperDatabaseVersion.Location = New System.Drawing.Point(2, 2)
        Me.lblProperDatabaseVersion.Name = "lblProperDatabaseVersion"
        Me.lblProperDatabaseVersion.Size = New System.Drawing.Size(59, 19)
        Me.lblProperDatabaseVersion.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إصدار قاعدة البيانات الملائم", "Proper database version")
        Me.Label4.Location = New System.Drawing.Point(72, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(132, 19)
        Me.Label4.TabIndex = 0
        '
        'sfdDatabase
        '
        Me.sfdDatabase.DefaultExt = "rdf"
        Me.sfdDatabase.FileName = "doc1"
        Me.sfdDatabase.Filter = "قاعدة بيانات|*.rdf;*.mdb"
        Me.sfdDatabase.OverwritePrompt = False
        Me.sfdDatabase.RestoreDirectory = True
        '
        'frmDatabase
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قاعدة البيانات", "Database")
        Me.ClientSize = New System.Drawing.Size(434, 336)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlProperDatabaseVersion, Me.dbCopyData, Me.pnlImportData, Me.lblDatabaseMainVersion, Me.lblDatabaseVersion, Me.lblTip, Me.Label1, Me.btnOK, Me.btnCancel, Me.lblCurrentDatabaseFileName, Me.txtCurrentDatabaseFileName, Me.pnlDatabaseFilename})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabase"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.pnlDatabaseFilename.ResumeLayout(False)
        Me.pnlImportData.ResumeLayout(False)
        Me.pnlProperDatabaseVersion.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents sfdDatabase As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents lblProperDatabaseVersion As SharedLibrary.eControlLabel
    Friend WithEvents pnlProperDatabaseVersion As System.Windows.Forms.Panel
    Friend WithEvents dbCopyData As SharedLibrary.DataBinder
    Friend WithEvents pbrImportData As System.Windows.Forms.ProgressBar
    Friend WithEvents lblImportingData As SharedLibrary.eControlLabel
    Friend WithEvents ofdDatabase As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkConnectToTheNewDatabase As SharedLibrary.eCheckBox
    Friend WithEvents pnlImportData As System.Windows.Forms.Panel
    Friend WithEvents btnExploreImportedDatabase As MRButton
    Friend WithEvents txtImportedDatabaseFileName As SharedLibrary.eTextBox
    Friend WithEvents btnOK As MRButton
    Friend WithEvents chkImportExistingData As SharedLibrary.eCheckBox
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents btnBrowseDatabaseFile As MRButton
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents lblDatabaseMainVersion As SharedLibrary.eControlLabel
    Friend WithEvents lblDatabaseVersion As SharedLibrary.eControlLabel
    Friend WithEvents txtDatabaseFileName As SharedLibrary.eTextBox
    Friend WithEvents Label5 As SharedLibrary.eControlLabel
    Friend WithEvents pnlDatabaseFilename As System.Windows.Forms.Panel
    Friend WithEvents lblCurrentDatabaseFileName As SharedLibrary.eControlLabel
    Friend WithEvents lblNewDatabase As System.Windows.Forms.LinkLabel
    Friend WithEvents lblFileName As SharedLibrary.eControlLabel
    Friend WithEvents txtCurrentDatabaseFileName As SharedLibrary.eTextBox
    Friend WithEvents lblTip As SharedLibrary.eControlLabel
End Class
