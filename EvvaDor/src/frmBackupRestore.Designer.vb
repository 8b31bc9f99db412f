Partial Class frmBackupRestore
    Inherits SharedLibrary.eForm

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents chkRepairDatabase As SharedLibrary.eCheckBox
    Friend WithEvents rdoNewDatabase As SharedLibrary.eRadioButton
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents lblStatus As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents Label8 As SharedLibrary.eControlLabel
    Friend WithEvents Label9 As SharedLibrary.eControlLabel
    Friend WithEvents ofdDatabase As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtBackupDescription As SharedLibrary.eTextBox
    Friend WithEvents btnAbort As MRButton
    Friend WithEvents txtBackupName As SharedLibrary.eTextBox
    Friend WithEvents lblWarning As SharedLibrary.eControlLabel
    Friend WithEvents Label5 As SharedLibrary.eControlLabel
    Friend WithEvents lblCompressionRatio As SharedLibrary.eControlLabel
    Friend WithEvents cboCompressionRatio As SharedLibrary.eComboBox
    Friend WithEvents lblAllDataWillBeLostWarning As SharedLibrary.eControlLabel
    Friend WithEvents btnBrowseDatabaseFile As MRButton
    Friend WithEvents btnStart As MRButton
    Friend WithEvents txtDatabaseFileName As SharedLibrary.eTextBox
    Friend WithEvents rdoChooseDatabase As SharedLibrary.eRadioButton
    Friend WithEvents rdoCurrentDatabase As SharedLibrary.eRadioButton
    Friend WithEvents btnCancel As MRButton

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtBackupName = New SharedLibrary.eTextBox
        Me.txtBackupDescription = New SharedLibrary.eTextBox
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.btnStart = New MRButton
        Me.btnAbort = New MRButton
        Me.lblAllDataWillBeLostWarning = New SharedLibrary.eControlLabel
        Me.lblStatus = New SharedLibrary.eControlLabel
        Me.Label5 = New SharedLibrary.eControlLabel
        Me.Label6 = New SharedLibrary.eControlLabel
        Me.chkRepairDatabase = New SharedLibrary.eCheckBox
        Me.cboCompressionRatio = New SharedLibrary.eComboBox
        Me.lblCompressionRatio = New SharedLibrary.eControlLabel
        Me.Label8 = New SharedLibrary.eControlLabel
        Me.Label9 = New SharedLibrary.eControlLabel
        Me.rdoCurrentDatabase = New SharedLibrary.eRadioButton
        Me.rdoChooseDatabase = New SharedLibrary.eRadioButton
        Me.txtDatabaseFileName = New SharedLibrary.eTextBox
        Me.btnBrowseDatabaseFile = New MRButton
        Me.lblWarning = New SharedLibrary.eControlLabel
        Me.ofdDatabase = New System.Windows.Forms.OpenFileDialog
        Me.rdoNewDatabase = New SharedLibrary.eRadioButton
        Me.btnCancel = New MRButton
        Me.SuspendLayout()
        '
        'txtBackupName
        '
        Me.txtBackupName.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtBackupName.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.txtBackupName.CriteriaConvertion = SharedLibrary.SharedLibraryData.DataTypeConvertionEnum.tcNone
        Me.txtBackupName.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.txtBackupName.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.txtBackupName.DateFormat = SharedLibrary.SharedLibraryShared.DateTimeFormatEnum.ShortDate
        Me.txtBackupName.DisplayCalendarButton = SharedLibrary.eTextBox.DisplayCalendarDropDownButtonEnum.Never
        Me.txtBackupName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.None
        Me.txtBackupName.Location = New System.Drawing.Point(166, 167)
        Me.txtBackupName.Name = "txtBackupName"
        Me.txtBackupName.Size = New System.Drawing.Size(156, 21)
        Me.txtBackupName.TabIndex = 5
        Me.txtBackupName.Text = ""
        Me.txtBackupName.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
        '
        'txtBackupDescription
        '
        Me.txtBackupDescription.AcceptsReturn = True
        Me.txtBackupDescription.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtBackupDescription.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.txtBackupDescription.CriteriaConvertion = SharedLibrary.SharedLibraryData.DataTypeConvertionEnum.tcNone
        Me.txtBackupDescription.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.txtBackupDescription.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.txtBackupDescription.DateFormat = SharedLibrary.SharedLibraryShared.DateTimeFormatEnum.ShortDate
        Me.txtBackupDescription.DisplayCalendarButton = SharedLibrary.eTextBox.DisplayCalendarDropDownButtonEnum.Never
        Me.txtBackupDescription.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.None
        Me.txtBackupDescription.Location = New System.Drawing.Point(12, 199)
        Me.txtBackupDescription.Multiline = True
        Me.txtBackupDescription.Name = "txtBackupDescription"
        Me.txtBackupDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBackupDescription.Size = New System.Drawing.Size(310, 66)
        Me.txtBackupDescription.TabIndex = 6
        Me.txtBackupDescription.Text = ""
        Me.txtBackupDescription.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الاسم", "Name")
        Me.Label1.Location = New System.Drawing.Point(332, 167)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 20)
        Me.Label1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الوصف", "Description")
        Me.Label2.Location = New System.Drawing.Point(330, 199)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 18)
        Me.Label2.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("أدخل اسم ووصف النسخة الاحتياطية لقاعدة البيانات الحالية لتوضع على الأقراص المرنة", "Enter name and description for the current database backup")
        Me.Label3.Location = New System.Drawing.Point(18, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(304, 32)
        Me.Label3.TabIndex = 4
        '
        'btnStart
        '
        Me.btnStart.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnStart.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("ابدأ", "Start")
        Me.btnStart.Location = New System.Drawing.Point(237, 369)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.TabIndex = 9
        '
        'btnAbort
        '
        Me.btnAbort.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnAbort.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إنهاء", "Abort")
        Me.btnAbort.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbort.Enabled = False
        Me.btnAbort.Location = New System.Drawing.Point(155, 369)
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.TabIndex = 10
        '
        'lblAllDataWillBeLostWarning
        '
        Me.lblAllDataWillBeLostWarning.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("سوف يتم حذف كل البيانات الموجودة على الأقراص قبل النسخ", "All data on the floppy diskette will be erased")
        Me.lblAllDataWillBeLostWarning.Location = New System.Drawing.Point(20, 48)
        Me.lblAllDataWillBeLostWarning.Name = "lblAllDataWillBeLostWarning"
        Me.lblAllDataWillBeLostWarning.Size = New System.Drawing.Size(302, 24)
        Me.lblAllDataWillBeLostWarning.TabIndex = 6
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblStatus.Location = New System.Drawing.Point(12, 331)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(312, 20)
        Me.lblStatus.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label5.Location = New System.Drawing.Point(12, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(290, 2)
        Me.Label5.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label6.Location = New System.Drawing.Point(12, 361)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(358, 2)
        Me.Label6.TabIndex = 8
        '
        'chkRepairDatabase
        '
        Me.chkRepairDatabase.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkRepairDatabase.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اصلاح قاعدة البيانات قبل النسخ", "Fix database before copy")
        Me.chkRepairDatabase.Checked = True
        Me.chkRepairDatabase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRepairDatabase.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.chkRepairDatabase.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.chkRepairDatabase.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.chkRepairDatabase.Location = New System.Drawing.Point(96, 307)
        Me.chkRepairDatabase.Name = "chkRepairDatabase"
        Me.chkRepairDatabase.Size = New System.Drawing.Size(224, 16)
        Me.chkRepairDatabase.TabIndex = 8
        '
        'cboCompressionRatio
        '
        Me.cboCompressionRatio.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboCompressionRatio.AutoFill = SharedLibrary.eComboBox.AutoFillEnum.OnLoad
        Me.cboCompressionRatio.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.cboCompressionRatio.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
        Me.cboCompressionRatio.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.cboCompressionRatio.DisplayComboButton = SharedLibrary.eComboBox.DisplayComboButtonEnum.Always
        Me.cboCompressionRatio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompressionRatio.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.None
        Me.cboCompressionRatio.Items.AddRange(New Object() { _
            New SharedLibrary.eComboBox.ValueItem(0, New SharedLibrary.SharedLibraryShared.DualStrings("قليل", "Minimum")), _
            New SharedLibrary.eComboBox.ValueItem(1, New SharedLibrary.SharedLibraryShared.DualStrings("عادي", "Normal")), _
            New SharedLibrary.eComboBox.ValueItem(2, New SharedLibrary.SharedLibraryShared.DualStrings("كبير", "High")), _
            New SharedLibrary.eComboBox.ValueItem(3, New SharedLibrary.SharedLibraryShared.DualStrings("عالي", "Maximum"))})
        Me.cboCompressionRatio.Location = New System.Drawing.Point(212, 275)
        Me.cboCompressionRatio.Name = "cboCompressionRatio"
        Me.cboCompressionRatio.Size = New System.Drawing.Size(110, 21)
        Me.cboCompressionRatio.TabIndex = 7
        '
        'lblCompressionRatio
        '
        Me.lblCompressionRatio.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblCompressionRatio.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الضغط", "Compression")
        Me.lblCompressionRatio.Location = New System.Drawing.Point(326, 276)
        Me.lblCompressionRatio.Name = "lblCompressionRatio"
        Me.lblCompressionRatio.Size = New System.Drawing.Size(46, 18)
        Me.lblCompressionRatio.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label8.Location = New System.Drawing.Point(12, 159)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(356, 2)
        Me.Label8.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label9.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قاعدة البيانات", "Database")
        Me.Label9.Location = New System.Drawing.Point(304, 78)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 17)
        Me.Label9.TabIndex = 12
        '
        'rdoCurrentDatabase
        '
        Me.rdoCurrentDatabase.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.rdoCurrentDatabase.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("القاعدة الحالية", "Current database")
        Me.rdoCurrentDatabase.Checked = True
        Me.rdoCurrentDatabase.CriteriaColumnName = Nothing
        Me.rdoCurrentDatabase.Location = New System.Drawing.Point(124, 104)
        Me.rdoCurrentDatabase.Name = "rdoCurrentDatabase"
        Me.rdoCurrentDatabase.OptionValue = 0
        Me.rdoCurrentDatabase.Size = New System.Drawing.Size(90, 18)
        Me.rdoCurrentDatabase.TabIndex = 1
        Me.rdoCurrentDatabase.TabStop = True
        '
        'rdoChooseDatabase
        '
        Me.rdoChooseDatabase.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.rdoChooseDatabase.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اختيار قاعدة...", "Existing database...")
        Me.rdoChooseDatabase.CriteriaColumnName = Nothing
        Me.rdoChooseDatabase.Location = New System.Drawing.Point(232, 103)
        Me.rdoChooseDatabase.Name = "rdoChooseDatabase"
        Me.rdoChooseDatabase.OptionValue = 0
        Me.rdoChooseDatabase.Size = New System.Drawing.Size(90, 18)
        Me.rdoChooseDatabase.TabIndex = 0
        '
        'txtDatabaseFileName
        '
        Me.txtDatabaseFileName.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtDatabaseFileName.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.txtDatabaseFileName.CriteriaConvertion = SharedLibrary.SharedLibraryData.DataTypeConvertionEnum.tcNone
        Me.txtDatabaseFileName.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.txtDatabaseFileName.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.txtDatabaseFileName.DateFormat = SharedLibrary.SharedLibraryShared.DateTimeFormatEnum.ShortDate
        Me.txtDatabaseFileName.DisplayCalendarButton = SharedLibrary.eTextBox.DisplayCalendarDropDownButtonEnum.Never
        Me.txtDatabaseFileName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.None
        Me.txtDatabaseFileName.Location = New System.Drawing.Point(40, 127)
        Me.txtDatabaseFileName.Name = "txtDatabaseFileName"
        Me.txtDatabaseFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatabaseFileName.Size = New System.Drawing.Size(282, 21)
        Me.txtDatabaseFileName.TabIndex = 3
        Me.txtDatabaseFileName.Text = ""
        Me.txtDatabaseFileName.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
        '
        'btnBrowseDatabaseFile
        '
        Me.btnBrowseDatabaseFile.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnBrowseDatabaseFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseDatabaseFile.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseDatabaseFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseDatabaseFile.Location = New System.Drawing.Point(12, 128)
        Me.btnBrowseDatabaseFile.Name = "btnBrowseDatabaseFile"
        Me.btnBrowseDatabaseFile.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseDatabaseFile.TabIndex = 4
        Me.btnBrowseDatabaseFile.TabStop = False
        Me.btnBrowseDatabaseFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWarning
        '
        Me.lblWarning.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تنبيه!", "Caution")
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(324, 48)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(46, 16)
        Me.lblWarning.TabIndex = 66
        '
        'ofdDatabase
        '
        Me.ofdDatabase.DefaultExt = "rdf"
        Me.ofdDatabase.Filter = "قاعدة بيانات (*.rdf)|*.rdf"
        Me.ofdDatabase.Title = "اختيار قاعدة البيانات"
        '
        'rdoNewDatabase
        '
        Me.rdoNewDatabase.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.rdoNewDatabase.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("قاعدة جديدة...", "New database")
        Me.rdoNewDatabase.CriteriaColumnName = Nothing
        Me.rdoNewDatabase.Location = New System.Drawing.Point(13, 104)
        Me.rdoNewDatabase.Name = "rdoNewDatabase"
        Me.rdoNewDatabase.OptionValue = 0
        Me.rdoNewDatabase.Size = New System.Drawing.Size(94, 18)
        Me.rdoNewDatabase.TabIndex = 2
        Me.rdoNewDatabase.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.Location = New System.Drawing.Point(72, 369)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 67
        '
        'frmBackupRestore
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnAbort
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("النسخ الاحتياطي", "Backup")
        Me.ClientSize = New System.Drawing.Size(384, 399)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnCancel, Me.lblWarning, Me.btnBrowseDatabaseFile, Me.txtDatabaseFileName, Me.rdoCurrentDatabase, Me.Label9, Me.lblCompressionRatio, Me.cboCompressionRatio, Me.chkRepairDatabase, Me.Label5, Me.lblStatus, Me.lblAllDataWillBeLostWarning, Me.btnStart, Me.Label3, Me.Label2, Me.Label1, Me.txtBackupDescription, Me.txtBackupName, Me.btnAbort, Me.Label6, Me.Label8, Me.rdoChooseDatabase, Me.rdoNewDatabase})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBackupRestore"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
