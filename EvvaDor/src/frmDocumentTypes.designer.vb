Partial Class frmDocumentTypes
    Inherits SharedLibrary.eForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents EControlLabel7 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel12 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel10 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel11 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel13 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel9 As SharedLibrary.eControlLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtName = New SharedLibrary.eTextBox
        Me.dbMain = New SharedLibrary.DataBinder
        Me.EControlLabel1 = New SharedLibrary.eControlLabel
        Me.EControlLabel2 = New SharedLibrary.eControlLabel
        Me.txtTemplateFileName = New SharedLibrary.eTextBox
        Me.btnBrowseTemplateFile = New MRButton
        Me.EControlLabel3 = New SharedLibrary.eControlLabel
        Me.txtPath = New SharedLibrary.eTextBox
        Me.btnBrowseForPath = New MRButton
        Me.EGroupBox1 = New SharedLibrary.eGroupBox
        Me.txtFieldCaption1 = New SharedLibrary.eTextBox
        Me.EControlLabel4 = New SharedLibrary.eControlLabel
        Me.EControlLabel5 = New SharedLibrary.eControlLabel
        Me.txtFieldCaption2 = New SharedLibrary.eTextBox
        Me.txtFieldCaption3 = New SharedLibrary.eTextBox
        Me.EControlLabel6 = New SharedLibrary.eControlLabel
        Me.EControlLabel7 = New SharedLibrary.eControlLabel
        Me.txtFieldCaption4 = New SharedLibrary.eTextBox
        Me.EControlLabel8 = New SharedLibrary.eControlLabel
        Me.txtFieldCaption5 = New SharedLibrary.eTextBox
        Me.EControlLabel9 = New SharedLibrary.eControlLabel
        Me.txtFieldCaption6 = New SharedLibrary.eTextBox
        Me.EControlLabel10 = New SharedLibrary.eControlLabel
        Me.EControlLabel11 = New SharedLibrary.eControlLabel
        Me.txtFieldCaption9 = New SharedLibrary.eTextBox
        Me.txtFieldCaption7 = New SharedLibrary.eTextBox
        Me.EControlLabel12 = New SharedLibrary.eControlLabel
        Me.EControlLabel13 = New SharedLibrary.eControlLabel
        Me.txtFieldCaption10 = New SharedLibrary.eTextBox
        Me.txtFieldCaption8 = New SharedLibrary.eTextBox
        Me.EGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.BoundColumnName = "NameA"
        Me.txtName.DataBinder = Me.dbMain
        Me.txtName.Location = New System.Drawing.Point(176, 16)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(128, 21)
        Me.txtName.TabIndex = 0
        Me.txtName.Text = ""
        '
        'dbMain
        '
        Me.dbMain.ContainerForm = Me
        Me.dbMain.DisplaySearch = False
        Me.dbMain.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbMain.Location = New System.Drawing.Point(0, 308)
        Me.dbMain.Name = "dbMain"
        Me.dbMain.SelectStatment = "SELECT * FROM RCON0DTP"
        Me.dbMain.Size = New System.Drawing.Size(386, 28)
        Me.dbMain.TabIndex = 2
        Me.dbMain.TabStop = False
        '
        'EControlLabel1
        '
        Me.EControlLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الاسم", "Name")
        Me.EControlLabel1.Location = New System.Drawing.Point(320, 19)
        Me.EControlLabel1.Name = "EControlLabel1"
        Me.EControlLabel1.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel1.TabIndex = 1
        '
        'EControlLabel2
        '
        Me.EControlLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("ملف القالب", "Template file")
        Me.EControlLabel2.Location = New System.Drawing.Point(312, 50)
        Me.EControlLabel2.Name = "EControlLabel2"
        Me.EControlLabel2.Size = New System.Drawing.Size(64, 14)
        Me.EControlLabel2.TabIndex = 1
        '
        'txtTemplateFileName
        '
        Me.txtTemplateFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTemplateFileName.BoundColumnName = "TemplateFileName"
        Me.txtTemplateFileName.DataBinder = Me.dbMain
        Me.txtTemplateFileName.Location = New System.Drawing.Point(40, 48)
        Me.txtTemplateFileName.Name = "txtTemplateFileName"
        Me.txtTemplateFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTemplateFileName.Size = New System.Drawing.Size(264, 21)
        Me.txtTemplateFileName.TabIndex = 1
        Me.txtTemplateFileName.Text = ""
        '
        'btnBrowseTemplateFile
        '
        Me.btnBrowseTemplateFile.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseTemplateFile.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseTemplateFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseTemplateFile.Location = New System.Drawing.Point(8, 48)
        Me.btnBrowseTemplateFile.Name = "btnBrowseTemplateFile"
        Me.btnBrowseTemplateFile.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseTemplateFile.TabIndex = 96
        Me.btnBrowseTemplateFile.TabStop = False
        '
        'EControlLabel3
        '
        Me.EControlLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مسار التخزين", "Storage path")
        Me.EControlLabel3.Location = New System.Drawing.Point(304, 82)
        Me.EControlLabel3.Name = "EControlLabel3"
        Me.EControlLabel3.Size = New System.Drawing.Size(72, 14)
        Me.EControlLabel3.TabIndex = 1
        '
        'txtPath
        '
        Me.txtPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPath.BoundColumnName = "Path"
        Me.txtPath.DataBinder = Me.dbMain
        Me.txtPath.Location = New System.Drawing.Point(40, 80)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPath.Size = New System.Drawing.Size(264, 21)
        Me.txtPath.TabIndex = 2
        Me.txtPath.Text = ""
        '
        'btnBrowseForPath
        '
        Me.btnBrowseForPath.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
        Me.btnBrowseForPath.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseForPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnBrowseForPath.Location = New System.Drawing.Point(8, 80)
        Me.btnBrowseForPath.Name = "btnBrowseForPath"
        Me.btnBrowseForPath.Size = New System.Drawing.Size(24, 19)
        Me.btnBrowseForPath.TabIndex = 96
        Me.btnBrowseForPath.TabStop = False
        '
        'EGroupBox1
        '
        Me.EGroupBox1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("أسماء الحقول المخصصة", Nothing)
        Me.EGroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtFieldCaption1, Me.EControlLabel4, Me.EControlLabel5, Me.txtFieldCaption2, Me.txtFieldCaption3, Me.EControlLabel6, Me.EControlLabel7, Me.txtFieldCaption4, Me.EControlLabel8, Me.txtFieldCaption5, Me.EControlLabel9, Me.txtFieldCaption6, Me.EControlLabel10, Me.EControlLabel11, Me.txtFieldCaption9, Me.txtFieldCaption7, Me.EControlLabel12, Me.EControlLabel13, Me.txtFieldCaption10, Me.txtFieldCaption8})
        Me.EGroupBox1.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.EGroupBox1.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.None
        Me.EGroupBox1.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.EGroupBox1.Location = New System.Drawing.Point(8, 112)
        Me.EGroupBox1.Name = "EGroupBox1"
        Me.EGroupBox1.NoCriteriaValue = CType(100, Short)
        Me.EGroupBox1.Size = New System.Drawing.Size(368, 184)
        Me.EGroupBox1.TabIndex = 3
        Me.EGroupBox1.TabStop = False
        '
        'txtFieldCaption1
        '
        Me.txtFieldCaption1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldCaption1.BoundColumnName = "FieldCaption1"
        Me.txtFieldCaption1.DataBinder = Me.dbMain
        Me.txtFieldCaption1.Location = New System.Drawing.Point(200, 24)
        Me.txtFieldCaption1.Name = "txtFieldCaption1"
        Me.txtFieldCaption1.Size = New System.Drawing.Size(80, 21)
        Me.txtFieldCaption1.TabIndex = 0
        Me.txtFieldCaption1.Text = ""
        '
        'EControlLabel4
        '
        Me.EControlLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحقل 1", "Field 1")
        Me.EControlLabel4.Location = New System.Drawing.Point(288, 24)
        Me.EControlLabel4.Name = "EControlLabel4"
        Me.EControlLabel4.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel4.TabIndex = 1
        '
        'EControlLabel5
        '
        Me.EControlLabel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحقل 2", "Field 2")
        Me.EControlLabel5.Location = New System.Drawing.Point(104, 24)
        Me.EControlLabel5.Name = "EControlLabel5"
        Me.EControlLabel5.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel5.TabIndex = 1
        '
        'txtFieldCaption2
        '
        Me.txtFieldCaption2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldCaption2.BoundColumnName = "FieldCaption2"
        Me.txtFieldCaption2.DataBinder = Me.dbMain
        Me.txtFieldCaption2.Location = New System.Drawing.Point(16, 24)
        Me.txtFieldCaption2.Name = "txtFieldCaption2"
        Me.txtFieldCaption2.Size = New System.Drawing.Size(80, 21)
        Me.txtFieldCaption2.TabIndex = 1
        Me.txtFieldCaption2.Text = ""
        '
        'txtFieldCaption3
        '
        Me.txtFieldCaption3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldCaption3.BoundColumnName = "FieldCaption3"
        Me.txtFieldCaption3.DataBinder = Me.dbMain
        Me.txtFieldCaption3.Location = New System.Drawing.Point(200, 56)
        Me.txtFieldCaption3.Name = "txtFieldCaption3"
        Me.txtFieldCaption3.Size = New System.Drawing.Size(80, 21)
        Me.txtFieldCaption3.TabIndex = 2
        Me.txtFieldCaption3.Text = ""
        '
        'EControlLabel6
        '
        Me.EControlLabel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحقل 3", "Field 3")
        Me.EControlLabel6.Location = New System.Drawing.Point(288, 56)
        Me.EControlLabel6.Name = "EControlLabel6"
        Me.EControlLabel6.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel6.TabIndex = 1
        '
        'EControlLabel7
        '
        Me.EControlLabel7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحقل 4", "Field 4")
        Me.EControlLabel7.Location = New System.Drawing.Point(104, 56)
        Me.EControlLabel7.Name = "EControlLabel7"
        Me.EControlLabel7.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel7.TabIndex = 1
        '
        'txtFieldCaption4
        '
        Me.txtFieldCaption4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldCaption4.BoundColumnName = "FieldCaption4"
        Me.txtFieldCaption4.DataBinder = Me.dbMain
        Me.txtFieldCaption4.Location = New System.Drawing.Point(16, 56)
        Me.txtFieldCaption4.Name = "txtFieldCaption4"
        Me.txtFieldCaption4.Size = New System.Drawing.Size(80, 21)
        Me.txtFieldCaption4.TabIndex = 3
        Me.txtFieldCaption4.Text = ""
        '
        'EControlLabel8
        '
        Me.EControlLabel8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحقل 5", "Field 5")
        Me.EControlLabel8.Location = New System.Drawing.Point(288, 88)
        Me.EControlLabel8.Name = "EControlLabel8"
        Me.EControlLabel8.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel8.TabIndex = 1
        '
        'txtFieldCaption5
        '
        Me.txtFieldCaption5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldCaption5.BoundColumnName = "FieldCaption5"
        Me.txtFieldCaption5.DataBinder = Me.dbMain
        Me.txtFieldCaption5.Location = New System.Drawing.Point(200, 88)
        Me.txtFieldCaption5.Name = "txtFieldCaption5"
        Me.txtFieldCaption5.Size = New System.Drawing.Size(80, 21)
        Me.txtFieldCaption5.TabIndex = 4
        Me.txtFieldCaption5.Text = ""
        '
        'EControlLabel9
        '
        Me.EControlLabel9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel9.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحقل 6", "Field 6")
        Me.EControlLabel9.Location = New System.Drawing.Point(104, 88)
        Me.EControlLabel9.Name = "EControlLabel9"
        Me.EControlLabel9.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel9.TabIndex = 1
        '
        'txtFieldCaption6
        '
        Me.txtFieldCaption6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldCaption6.BoundColumnName = "FieldCaption6"
        Me.txtFieldCaption6.DataBinder = Me.dbMain
        Me.txtFieldCaption6.Location = New System.Drawing.Point(16, 88)
        Me.txtFieldCaption6.Name = "txtFieldCaption6"
        Me.txtFieldCaption6.Size = New System.Drawing.Size(80, 21)
        Me.txtFieldCaption6.TabIndex = 5
        Me.txtFieldCaption6.Text = ""
        '
        'EControlLabel10
        '
        Me.EControlLabel10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحقل 9", "Field 9")
        Me.EControlLabel10.Location = New System.Drawing.Point(288, 152)
        Me.EControlLabel10.Name = "EControlLabel10"
        Me.EControlLabel10.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel10.TabIndex = 1
        '
        'EControlLabel11
        '
        Me.EControlLabel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحقل 7", "Field 7")
        Me.EControlLabel11.Location = New System.Drawing.Point(288, 120)
        Me.EControlLabel11.Name = "EControlLabel11"
        Me.EControlLabel11.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel11.TabIndex = 1
        '
        'txtFieldCaption9
        '
        Me.txtFieldCaption9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldCaption9.BoundColumnName = "FieldCaption9"
        Me.txtFieldCaption9.DataBinder = Me.dbMain
        Me.txtFieldCaption9.Location = New System.Drawing.Point(200, 152)
        Me.txtFieldCaption9.Name = "txtFieldCaption9"
        Me.txtFieldCaption9.Size = New System.Drawing.Size(80, 21)
        Me.txtFieldCaption9.TabIndex = 8
        Me.txtFieldCaption9.Text = ""
        '
        'txtFieldCaption7
        '
        Me.txtFieldCaption7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldCaption7.BoundColumnName = "FieldCaption7"
        Me.txtFieldCaption7.DataBinder = Me.dbMain
        Me.txtFieldCaption7.Location = New System.Drawing.Point(200, 120)
        Me.txtFieldCaption7.Name = "txtFieldCaption7"
        Me.txtFieldCaption7.Size = New System.Drawing.Size(80, 21)
        Me.txtFieldCaption7.TabIndex = 6
        Me.txtFieldCaption7.Text = ""
        '
        'EControlLabel12
        '
        Me.EControlLabel12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel12.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحقل 8", "Field 8")
        Me.EControlLabel12.Location = New System.Drawing.Point(104, 120)
        Me.EControlLabel12.Name = "EControlLabel12"
        Me.EControlLabel12.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel12.TabIndex = 1
        '
        'EControlLabel13
        '
        Me.EControlLabel13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EControlLabel13.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحقل 10", "Field 10")
        Me.EControlLabel13.Location = New System.Drawing.Point(104, 152)
        Me.EControlLabel13.Name = "EControlLabel13"
        Me.EControlLabel13.Size = New System.Drawing.Size(56, 14)
        Me.EControlLabel13.TabIndex = 1
        '
        'txtFieldCaption10
        '
        Me.txtFieldCaption10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldCaption10.BoundColumnName = "FieldCaption10"
        Me.txtFieldCaption10.DataBinder = Me.dbMain
        Me.txtFieldCaption10.Location = New System.Drawing.Point(16, 152)
        Me.txtFieldCaption10.Name = "txtFieldCaption10"
        Me.txtFieldCaption10.Size = New System.Drawing.Size(80, 21)
        Me.txtFieldCaption10.TabIndex = 9
        Me.txtFieldCaption10.Text = ""
        '
        'txtFieldCaption8
        '
        Me.txtFieldCaption8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFieldCaption8.BoundColumnName = "FieldCaption8"
        Me.txtFieldCaption8.DataBinder = Me.dbMain
        Me.txtFieldCaption8.Location = New System.Drawing.Point(16, 120)
        Me.txtFieldCaption8.Name = "txtFieldCaption8"
        Me.txtFieldCaption8.Size = New System.Drawing.Size(80, 21)
        Me.txtFieldCaption8.TabIndex = 7
        Me.txtFieldCaption8.Text = ""
        '
        'frmDocumentTypes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الوثائق المخصصة", "Customized Documents")
        Me.ClientSize = New System.Drawing.Size(386, 336)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.EGroupBox1, Me.btnBrowseTemplateFile, Me.dbMain, Me.EControlLabel1, Me.txtName, Me.EControlLabel2, Me.txtTemplateFileName, Me.EControlLabel3, Me.txtPath, Me.btnBrowseForPath})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmDocumentTypes"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.EGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dbMain As SharedLibrary.DataBinder
    Friend WithEvents txtName As SharedLibrary.eTextBox
    Friend WithEvents txtTemplateFileName As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel8 As SharedLibrary.eControlLabel
    Friend WithEvents btnBrowseTemplateFile As MRButton
    Friend WithEvents txtPath As SharedLibrary.eTextBox
    Friend WithEvents btnBrowseForPath As MRButton
    Friend WithEvents txtFieldCaption1 As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel6 As SharedLibrary.eControlLabel
    Friend WithEvents txtFieldCaption2 As SharedLibrary.eTextBox
    Friend WithEvents txtFieldCaption3 As SharedLibrary.eTextBox
    Friend WithEvents txtFieldCaption4 As SharedLibrary.eTextBox
    Friend WithEvents txtFieldCaption5 As SharedLibrary.eTextBox
    Friend WithEvents txtFieldCaption6 As SharedLibrary.eTextBox
    Friend WithEvents txtFieldCaption9 As SharedLibrary.eTextBox
    Friend WithEvents txtFieldCaption7 As SharedLibrary.eTextBox
    Friend WithEvents EGroupBox1 As SharedLibrary.eGroupBox
    Friend WithEvents txtFieldCaption10 As SharedLibrary.eTextBox
    Friend WithEvents txtFieldCaption8 As SharedLibrary.eTextBox
    Friend WithEvents EControlLabel1 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel2 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel3 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel5 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel4 As SharedLibrary.eControlLabel
End Class
