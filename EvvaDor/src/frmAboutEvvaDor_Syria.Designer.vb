<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutEvvaDor_Syria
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

    Friend WithEvents EControlLabel4 As SharedLibrary.eControlLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAboutEvvaDor_Syria))
        Me.btnOK = New EvvaDor.MRButton
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.Label6 = New SharedLibrary.eControlLabel
        Me.Label10 = New SharedLibrary.eControlLabel
        Me.Label11 = New SharedLibrary.eControlLabel
        Me.Label12 = New SharedLibrary.eControlLabel
        Me.Label13 = New SharedLibrary.eControlLabel
        Me.Label15 = New SharedLibrary.eControlLabel
        Me.Label16 = New SharedLibrary.eControlLabel
        Me.Label17 = New SharedLibrary.eControlLabel
        Me.lblDatabaseVersion = New System.Windows.Forms.Label
        Me.lblApplicationVersion = New System.Windows.Forms.Label
        Me.EControlLabel1 = New SharedLibrary.eControlLabel
        Me.EControlLabel2 = New SharedLibrary.eControlLabel
        Me.Label5 = New System.Windows.Forms.Label
        Me.EControlLabel3 = New SharedLibrary.eControlLabel
        Me.EControlLabel5 = New SharedLibrary.eControlLabel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.EControlLabel4 = New SharedLibrary.eControlLabel
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(13, 279)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تطوير: ", "Developed by:")
        Me.Label1.Location = New System.Drawing.Point(312, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 14)
        Me.Label1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مؤسسة المثال للبرمجيات", "VelsaTro corporation")
        Me.Label2.Location = New System.Drawing.Point(280, 102)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 14)
        Me.Label2.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("00963115550100", "00963115550100")
        Me.Label6.Location = New System.Drawing.Point(184, 160)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 14)
        Me.Label6.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الميزان للعقارات", "EvvaDor")
        Me.Label10.Location = New System.Drawing.Point(306, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(86, 14)
        Me.Label10.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الإصدار ", "Version")
        Me.Label11.Location = New System.Drawing.Point(250, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 14)
        Me.Label11.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label12.Location = New System.Drawing.Point(11, 67)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(380, 2)
        Me.Label12.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إصدار قاعدة البيانات ", "DataBase Version")
        Me.Label13.Location = New System.Drawing.Point(70, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(95, 14)
        Me.Label13.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("هاتف:", "Phone:")
        Me.Label15.Location = New System.Drawing.Point(336, 160)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 16)
        Me.Label15.TabIndex = 5
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label16.Location = New System.Drawing.Point(13, 264)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(380, 2)
        Me.Label16.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("جميع الحقوق محفوظة ©", "© All rights reserved.")
        Me.Label17.Location = New System.Drawing.Point(202, 38)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(192, 16)
        Me.Label17.TabIndex = 6
        '
        'lblDatabaseVersion
        '
        Me.lblDatabaseVersion.Location = New System.Drawing.Point(8, 14)
        Me.lblDatabaseVersion.Name = "lblDatabaseVersion"
        Me.lblDatabaseVersion.Size = New System.Drawing.Size(56, 15)
        Me.lblDatabaseVersion.TabIndex = 7
        '
        'lblApplicationVersion
        '
        Me.lblApplicationVersion.Location = New System.Drawing.Point(184, 15)
        Me.lblApplicationVersion.Name = "lblApplicationVersion"
        Me.lblApplicationVersion.Size = New System.Drawing.Size(56, 15)
        Me.lblApplicationVersion.TabIndex = 8
        '
        'EControlLabel1
        '
        Me.EControlLabel1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("فاكس:", "Fax:")
        Me.EControlLabel1.Location = New System.Drawing.Point(336, 184)
        Me.EControlLabel1.Name = "EControlLabel1"
        Me.EControlLabel1.Size = New System.Drawing.Size(56, 16)
        Me.EControlLabel1.TabIndex = 5
        '
        'EControlLabel2
        '
        Me.EControlLabel2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("00963115550101", "00963115550101")
        Me.EControlLabel2.Location = New System.Drawing.Point(184, 184)
        Me.EControlLabel2.Name = "EControlLabel2"
        Me.EControlLabel2.Size = New System.Drawing.Size(128, 14)
        Me.EControlLabel2.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.Location = New System.Drawing.Point(8, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(168, 128)
        Me.Label5.TabIndex = 9
        '
        'EControlLabel3
        '
        Me.EControlLabel3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("سوريا - دمشق", "Syria - Damascus")
        Me.EControlLabel3.Location = New System.Drawing.Point(184, 128)
        Me.EControlLabel3.Name = "EControlLabel3"
        Me.EControlLabel3.Size = New System.Drawing.Size(208, 14)
        Me.EControlLabel3.TabIndex = 2
        '
        'EControlLabel5
        '
        Me.EControlLabel5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الموقع:", "Site:")
        Me.EControlLabel5.Location = New System.Drawing.Point(336, 208)
        Me.EControlLabel5.Name = "EControlLabel5"
        Me.EControlLabel5.Size = New System.Drawing.Size(56, 16)
        Me.EControlLabel5.TabIndex = 5
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(184, 208)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(128, 16)
        Me.LinkLabel1.TabIndex = 10
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.VelsaTro.example"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(184, 232)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(128, 16)
        Me.LinkLabel2.TabIndex = 10
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "info@VelsaTro.example"
        '
        'EControlLabel4
        '
        Me.EControlLabel4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("البريد الإلكتروني:", "EMail:")
        Me.EControlLabel4.Location = New System.Drawing.Point(304, 232)
        Me.EControlLabel4.Name = "EControlLabel4"
        Me.EControlLabel4.Size = New System.Drawing.Size(88, 16)
        Me.EControlLabel4.TabIndex = 5
        '
        'frmAboutEvvaDor_Syria
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حول الميزان للعقارات", "About EvvaDor")
        Me.ClientSize = New System.Drawing.Size(406, 312)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LinkLabel1, Me.Label5, Me.lblApplicationVersion, Me.lblDatabaseVersion, Me.Label17, Me.Label15, Me.Label1, Me.btnOK, Me.Label2, Me.Label6, Me.Label10, Me.Label11, Me.Label12, Me.Label13, Me.Label16, Me.EControlLabel1, Me.EControlLabel2, Me.EControlLabel3, Me.EControlLabel5, Me.LinkLabel2, Me.EControlLabel4})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutEvvaDor_Syria"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As MRButton
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents Label11 As SharedLibrary.eControlLabel
    Friend WithEvents Label12 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel5 As SharedLibrary.eControlLabel
    Friend WithEvents Label13 As SharedLibrary.eControlLabel
    Friend WithEvents Label15 As SharedLibrary.eControlLabel
    Friend WithEvents Label16 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel3 As SharedLibrary.eControlLabel
    Friend WithEvents Label17 As SharedLibrary.eControlLabel
    Friend WithEvents lblDatabaseVersion As System.Windows.Forms.Label
    Friend WithEvents lblApplicationVersion As System.Windows.Forms.Label
    Friend WithEvents EControlLabel1 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel2 As SharedLibrary.eControlLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
