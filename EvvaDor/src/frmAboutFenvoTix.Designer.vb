<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutFenvoTix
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAboutFenvoTix))
        Me.btnOK = New EvvaDor.MRButton()
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New SharedLibrary.eControlLabel()
        Me.Label2 = New SharedLibrary.eControlLabel()
        Me.Label3 = New SharedLibrary.eControlLabel()
        Me.Label4 = New SharedLibrary.eControlLabel()
        Me.Label6 = New SharedLibrary.eControlLabel()
        Me.Label7 = New SharedLibrary.eControlLabel()
        Me.Label8 = New SharedLibrary.eControlLabel()
        Me.Label9 = New SharedLibrary.eControlLabel()
        Me.Label10 = New SharedLibrary.eControlLabel()
        Me.Label11 = New SharedLibrary.eControlLabel()
        Me.Label12 = New SharedLibrary.eControlLabel()
        Me.Label13 = New SharedLibrary.eControlLabel()
        Me.lblApplicationVersion = New SharedLibrary.eControlLabel()
        Me.lblDatabaseVersion = New SharedLibrary.eControlLabel()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(8, 205)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 0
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
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تطوير: ", Nothing)
        Me.Label1.Location = New System.Drawing.Point(354, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 14)
        Me.Label1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مؤسسة المثال البرمجية", "Example Software Ltd")
        Me.Label2.Location = New System.Drawing.Point(278, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 14)
        Me.Label2.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("توزيع: ", Nothing)
        Me.Label3.Location = New System.Drawing.Point(359, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 14)
        Me.Label3.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الدولة - المدينة - الحي", Nothing)
        Me.Label4.Location = New System.Drawing.Point(252, 157)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 14)
        Me.Label4.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تلفون : 5550100", "Tel : 5550100")
        Me.Label6.Location = New System.Drawing.Point(286, 183)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 14)
        Me.Label6.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("فاكس : 5550101", "Fax : 5550101")
        Me.Label7.Location = New System.Drawing.Point(158, 183)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 14)
        Me.Label7.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موزع المثال                    EXD", "EXD")
        Me.Label8.Location = New System.Drawing.Point(220, 133)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(172, 14)
        Me.Label8.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label9.Location = New System.Drawing.Point(12, 101)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(380, 2)
        Me.Label9.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("برنامج الإيجارات", "RentSuite")
        Me.Label10.Location = New System.Drawing.Point(306, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(86, 14)
        Me.Label10.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الإصدار", "Version")
        Me.Label11.Location = New System.Drawing.Point(244, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 14)
        Me.Label11.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label12.Location = New System.Drawing.Point(11, 41)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(380, 2)
        Me.Label12.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إصدار قاعدة البيانات ", "Database version")
        Me.Label13.Location = New System.Drawing.Point(68, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 14)
        Me.Label13.TabIndex = 2
        '
        'lblApplicationVersion
        '
        Me.lblApplicationVersion.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblApplicationVersion.Location = New System.Drawing.Point(180, 16)
        Me.lblApplicationVersion.Name = "lblApplicationVersion"
        Me.lblApplicationVersion.Size = New System.Drawing.Size(56, 14)
        Me.lblApplicationVersion.TabIndex = 2
        '
        'lblDatabaseVersion
        '
        Me.lblDatabaseVersion.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblDatabaseVersion.Location = New System.Drawing.Point(10, 16)
        Me.lblDatabaseVersion.Name = "lblDatabaseVersion"
        Me.lblDatabaseVersion.Size = New System.Drawing.Size(56, 14)
        Me.lblDatabaseVersion.TabIndex = 2
        '
        'frmAboutFenvoTix
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حول البرنامج", Nothing)
        Me.ClientSize = New System.Drawing.Size(406, 235)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label9, Me.Label1, Me.btnOK, Me.Label2, Me.Label3, Me.Label4, Me.Label6, Me.Label7, Me.Label8, Me.Label10, Me.Label11, Me.Label12, Me.Label13, Me.lblApplicationVersion, Me.lblDatabaseVersion})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutFenvoTix"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As EvvaDor.MRButton
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents Label7 As SharedLibrary.eControlLabel
    Friend WithEvents Label8 As SharedLibrary.eControlLabel
    Friend WithEvents Label9 As SharedLibrary.eControlLabel
    Friend WithEvents Label10 As SharedLibrary.eControlLabel
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents Label11 As SharedLibrary.eControlLabel
    Friend WithEvents Label12 As SharedLibrary.eControlLabel
    Friend WithEvents Label13 As SharedLibrary.eControlLabel
    Friend WithEvents lblDatabaseVersion As SharedLibrary.eControlLabel
    Friend WithEvents lblApplicationVersion As SharedLibrary.eControlLabel
End Class
