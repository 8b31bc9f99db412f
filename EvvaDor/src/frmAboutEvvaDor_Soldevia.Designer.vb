Partial Public Class frmAboutEvvaDor_Soldevia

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
    Friend WithEvents btnOK As EvvaDor.MRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAboutEvvaDor_Soldevia))
        Me.btnOK = New EvvaDor.MRButton()
        Me.lblSoldeviaLogo = New SharedLibrary.eControlLabel()
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New SharedLibrary.eControlLabel()
        Me.Label2 = New SharedLibrary.eControlLabel()
        Me.Label3 = New SharedLibrary.eControlLabel()
        Me.Label4 = New SharedLibrary.eControlLabel()
        Me.Label8 = New SharedLibrary.eControlLabel()
        Me.Label9 = New SharedLibrary.eControlLabel()
        Me.Label10 = New SharedLibrary.eControlLabel()
        Me.Label11 = New SharedLibrary.eControlLabel()
        Me.Label12 = New SharedLibrary.eControlLabel()
        Me.Label13 = New SharedLibrary.eControlLabel()
        Me.Label16 = New SharedLibrary.eControlLabel()
        Me.Label17 = New SharedLibrary.eControlLabel()
        Me.lblDatabaseVersion = New SharedLibrary.eControlLabel()
        Me.lblApplicationVersion = New SharedLibrary.eControlLabel()
        Me.Label15 = New SharedLibrary.eControlLabel()
        Me.Label14 = New SharedLibrary.eControlLabel()
        Me.Label6 = New SharedLibrary.eControlLabel()
        Me.EControlLabel1 = New SharedLibrary.eControlLabel()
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
        'lblSoldeviaLogo
        '
        Me.lblSoldeviaLogo.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblSoldeviaLogo.Image = CType(resources.GetObject("lblSoldeviaLogo.Image"), System.Drawing.Bitmap)
        Me.lblSoldeviaLogo.ImageIndex = 0
        Me.lblSoldeviaLogo.ImageList = Me.ilMain
        Me.lblSoldeviaLogo.Location = New System.Drawing.Point(12, 139)
        Me.lblSoldeviaLogo.Name = "lblSoldeviaLogo"
        Me.lblSoldeviaLogo.Size = New System.Drawing.Size(123, 55)
        Me.lblSoldeviaLogo.TabIndex = 1
        Me.lblSoldeviaLogo.Visible = False
        '
        'ilMain
        '
        Me.ilMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilMain.ImageSize = New System.Drawing.Size(123, 55)
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.TransparentColor = System.Drawing.Color.White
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
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("شركة النموذج للبرمجيات", "Sample Software Co.")
        Me.Label2.Location = New System.Drawing.Point(256, 102)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 14)
        Me.Label2.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("توزيع: ", "Distributed by:")
        Me.Label3.Location = New System.Drawing.Point(336, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 14)
        Me.Label3.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المدينة - الحي - شارع المثال", Nothing)
        Me.Label4.Location = New System.Drawing.Point(146, 183)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(246, 14)
        Me.Label4.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("شركة المثال التجارية", "شركة المثال التجارية")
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
        Me.Label17.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("جميع الحقوق محفوظة  ©", "© All rights reserved.")
        Me.Label17.Location = New System.Drawing.Point(202, 38)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(192, 16)
        Me.Label17.TabIndex = 6
        '
        'lblDatabaseVersion
        '
        Me.lblDatabaseVersion.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("غير معروف", "Unknown")
        Me.lblDatabaseVersion.Location = New System.Drawing.Point(13, 14)
        Me.lblDatabaseVersion.Name = "lblDatabaseVersion"
        Me.lblDatabaseVersion.Size = New System.Drawing.Size(55, 15)
        Me.lblDatabaseVersion.TabIndex = 7
        '
        'lblApplicationVersion
        '
        Me.lblApplicationVersion.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblApplicationVersion.Location = New System.Drawing.Point(184, 15)
        Me.lblApplicationVersion.Name = "lblApplicationVersion"
        Me.lblApplicationVersion.Size = New System.Drawing.Size(56, 15)
        Me.lblApplicationVersion.TabIndex = 8
        '
        'Label15
        '
        Me.Label15.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تلفون :", Nothing)
        Me.Label15.Location = New System.Drawing.Point(344, 216)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(44, 16)
        Me.Label15.TabIndex = 12
        '
        'Label14
        '
        Me.Label14.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("55500003", "55500003")
        Me.Label14.Location = New System.Drawing.Point(272, 256)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 14)
        Me.Label14.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("55500002", "55500002")
        Me.Label6.Location = New System.Drawing.Point(272, 236)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 14)
        Me.Label6.TabIndex = 9
        '
        'EControlLabel1
        '
        Me.EControlLabel1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("55500001", "55500001")
        Me.EControlLabel1.Location = New System.Drawing.Point(272, 216)
        Me.EControlLabel1.Name = "EControlLabel1"
        Me.EControlLabel1.Size = New System.Drawing.Size(68, 14)
        Me.EControlLabel1.TabIndex = 10
        '
        'frmAboutEvvaDor_Soldevia
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حول الميزان للعقارات", "About EvvaDor")
        Me.ClientSize = New System.Drawing.Size(406, 327)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label15, Me.Label14, Me.Label6, Me.EControlLabel1, Me.lblApplicationVersion, Me.lblDatabaseVersion, Me.Label17, Me.Label9, Me.Label1, Me.lblSoldeviaLogo, Me.btnOK, Me.Label2, Me.Label3, Me.Label4, Me.Label8, Me.Label10, Me.Label11, Me.Label12, Me.Label13, Me.Label16})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutEvvaDor_Soldevia"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.ResumeLayout(False)

    End Sub

#Region " Local Variables "
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents lblSoldeviaLogo As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents Label8 As SharedLibrary.eControlLabel
    Friend WithEvents Label9 As SharedLibrary.eControlLabel
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents Label11 As SharedLibrary.eControlLabel
    Friend WithEvents Label12 As SharedLibrary.eControlLabel
    Friend WithEvents Label13 As SharedLibrary.eControlLabel
    Friend WithEvents Label14 As SharedLibrary.eControlLabel
    Friend WithEvents Label15 As SharedLibrary.eControlLabel
    Friend WithEvents EControlLabel1 As SharedLibrary.eControlLabel
    Friend WithEvents Label16 As SharedLibrary.eControlLabel
    Friend WithEvents Label17 As SharedLibrary.eControlLabel
    Friend WithEvents lblDatabaseVersion As SharedLibrary.eControlLabel
    Friend WithEvents lblApplicationVersion As SharedLibrary.eControlLabel
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
#End Region

End Class
