Partial Class frmAboutEvvaDor_Melriren
    Inherits SharedLibrary.eForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAboutEvvaDor_Melriren))
        Me.btnOK = New MRButton
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.Label4 = New SharedLibrary.eControlLabel
        Me.Label6 = New SharedLibrary.eControlLabel
        Me.Label7 = New SharedLibrary.eControlLabel
        Me.Label8 = New SharedLibrary.eControlLabel
        Me.Label9 = New SharedLibrary.eControlLabel
        Me.Label10 = New SharedLibrary.eControlLabel
        Me.Label11 = New SharedLibrary.eControlLabel
        Me.Label12 = New SharedLibrary.eControlLabel
        Me.Label13 = New SharedLibrary.eControlLabel
        Me.Label14 = New SharedLibrary.eControlLabel
        Me.Label15 = New SharedLibrary.eControlLabel
        Me.Label16 = New SharedLibrary.eControlLabel
        Me.Label17 = New SharedLibrary.eControlLabel
        Me.lblDatabaseVersion = New System.Windows.Forms.Label
        Me.lblApplicationVersion = New System.Windows.Forms.Label
        Me.EControlLabel1 = New SharedLibrary.eControlLabel
        Me.EControlLabel2 = New SharedLibrary.eControlLabel
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(13, 294)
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
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مؤسسة المثال البرمجية", "Sample Software Ltd.")
        Me.Label2.Location = New System.Drawing.Point(283, 102)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 14)
        Me.Label2.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("توزيع: ", "Distributed by:")
        Me.Label3.Location = New System.Drawing.Point(264, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 14)
        Me.Label3.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الإمارات العربية المتحدة", "United Arabs Emirates")
        Me.Label4.Location = New System.Drawing.Point(146, 183)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(246, 14)
        Me.Label4.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("0097160000000", "0097160000000")
        Me.Label6.Location = New System.Drawing.Point(200, 216)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 14)
        Me.Label6.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("00971500000000", "00971500000000")
        Me.Label7.Location = New System.Drawing.Point(216, 264)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 14)
        Me.Label7.TabIndex = 2
        Me.Label7.Visible = False
        '
        'Label8
        '
        Me.Label8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("S A M P L E", "S A M P L E")
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label8.Location = New System.Drawing.Point(228, 159)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(164, 14)
        Me.Label8.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label9.Location = New System.Drawing.Point(12, 127)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(380, 2)
        Me.Label9.TabIndex = 3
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
        'Label14
        '
        Me.Label14.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موبايل:", "Mobile:")
        Me.Label14.Location = New System.Drawing.Point(328, 264)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 14)
        Me.Label14.TabIndex = 4
        Me.Label14.Visible = False
        '
        'Label15
        '
        Me.Label15.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تلفون :", "Tel:")
        Me.Label15.Location = New System.Drawing.Point(336, 216)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 16)
        Me.Label15.TabIndex = 5
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label16.Location = New System.Drawing.Point(13, 281)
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
        Me.EControlLabel1.Location = New System.Drawing.Point(336, 240)
        Me.EControlLabel1.Name = "EControlLabel1"
        Me.EControlLabel1.Size = New System.Drawing.Size(56, 16)
        Me.EControlLabel1.TabIndex = 5
        '
        'EControlLabel2
        '
        Me.EControlLabel2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("0097160000000", "0097160000000")
        Me.EControlLabel2.Location = New System.Drawing.Point(200, 240)
        Me.EControlLabel2.Name = "EControlLabel2"
        Me.EControlLabel2.Size = New System.Drawing.Size(128, 14)
        Me.EControlLabel2.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Bitmap)
        Me.Label5.Location = New System.Drawing.Point(16, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(168, 48)
        Me.Label5.TabIndex = 9
        '
        'frmAboutEvvaDor_Melriren
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حول الميزان للعقارات", "About EvvaDor")
        Me.ClientSize = New System.Drawing.Size(406, 327)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label5, Me.lblApplicationVersion, Me.lblDatabaseVersion, Me.Label17, Me.Label15, Me.Label14, Me.Label9, Me.Label1, Me.btnOK, Me.Label2, Me.Label3, Me.Label4, Me.Label6, Me.Label7, Me.Label8, Me.Label10, Me.Label11, Me.Label12, Me.Label13, Me.Label16, Me.EControlLabel1, Me.EControlLabel2})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutEvvaDor_Melriren"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.ResumeLayout(False)

    End Sub
#Region " Private variables"

    Friend WithEvents btnOK As MRButton
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel2 As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel1 As SharedLibrary.eControlLabel
    Friend WithEvents Label7 As SharedLibrary.eControlLabel
    Friend WithEvents Label8 As SharedLibrary.eControlLabel
    Friend WithEvents Label9 As SharedLibrary.eControlLabel
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents lblApplicationVersion As System.Windows.Forms.Label
    Friend WithEvents Label11 As SharedLibrary.eControlLabel
    Friend WithEvents Label12 As SharedLibrary.eControlLabel
    Friend WithEvents lblDatabaseVersion As System.Windows.Forms.Label
    Friend WithEvents Label13 As SharedLibrary.eControlLabel
    Friend WithEvents Label14 As SharedLibrary.eControlLabel
    Friend WithEvents Label15 As SharedLibrary.eControlLabel
    Friend WithEvents Label17 As SharedLibrary.eControlLabel
    Friend WithEvents Label16 As SharedLibrary.eControlLabel

#End Region
End Class
