Partial Class PictureManager
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents pnlPictureContainer As System.Windows.Forms.Panel
    Friend WithEvents picMain As System.Windows.Forms.PictureBox
    Friend WithEvents tbbActualSize As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain As System.Windows.Forms.ToolBar
    Friend WithEvents lblError As SharedLibrary.eControlLabel
    Friend WithEvents pnlControls As System.Windows.Forms.Panel
    Friend WithEvents tbbBrowse As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbFitWidth As System.Windows.Forms.ToolBarButton
    Friend WithEvents Separator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents tbbView As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbEmpty As System.Windows.Forms.ToolBarButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PictureManager))
        Me.pnlPictureContainer = New System.Windows.Forms.Panel
        Me.lblError = New SharedLibrary.eControlLabel
        Me.picMain = New System.Windows.Forms.PictureBox
        Me.pnlControls = New System.Windows.Forms.Panel
        Me.tbMain = New System.Windows.Forms.ToolBar
        Me.tbbActualSize = New System.Windows.Forms.ToolBarButton
        Me.tbbFitWidth = New System.Windows.Forms.ToolBarButton
        Me.tbbView = New System.Windows.Forms.ToolBarButton
        Me.Separator1 = New System.Windows.Forms.ToolBarButton
        Me.tbbEmpty = New System.Windows.Forms.ToolBarButton
        Me.tbbBrowse = New System.Windows.Forms.ToolBarButton
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlPictureContainer.SuspendLayout()
        Me.pnlControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlPictureContainer
        '
        Me.pnlPictureContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPictureContainer.AutoScroll = True
        Me.pnlPictureContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPictureContainer.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblError, Me.picMain})
        Me.pnlPictureContainer.Name = "pnlPictureContainer"
        Me.pnlPictureContainer.Size = New System.Drawing.Size(304, 230)
        Me.pnlPictureContainer.TabIndex = 8
        '
        'lblError
        '
        Me.lblError.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblError.Location = New System.Drawing.Point(81, 9)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(73, 15)
        Me.lblError.TabIndex = 1
        '
        'picMain
        '
        Me.picMain.Name = "picMain"
        Me.picMain.Size = New System.Drawing.Size(64, 56)
        Me.picMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picMain.TabIndex = 0
        Me.picMain.TabStop = False
        '
        'pnlControls
        '
        Me.pnlControls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlControls.Controls.AddRange(New System.Windows.Forms.Control() {Me.tbMain})
        Me.pnlControls.Location = New System.Drawing.Point(1, 229)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(302, 27)
        Me.pnlControls.TabIndex = 12
        '
        'tbMain
        '
        Me.tbMain.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbBrowse, Me.tbbEmpty, Me.Separator1, Me.tbbView, Me.tbbFitWidth, Me.tbbActualSize})
        Me.tbMain.ButtonSize = New System.Drawing.Size(16, 16)
        Me.tbMain.Divider = False
        Me.tbMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tbMain.DropDownArrows = True
        Me.tbMain.ImageList = Me.ilMain
        Me.tbMain.Location = New System.Drawing.Point(0, 2)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.ShowToolTips = True
        Me.tbMain.Size = New System.Drawing.Size(131, 23)
        Me.tbMain.TabIndex = 12
        '
        'tbbActualSize
        '
        Me.tbbActualSize.ImageIndex = 4
        Me.tbbActualSize.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbActualSize.ToolTipText = "الحجم الحقيقي"
        '
        'tbbFitWidth
        '
        Me.tbbFitWidth.ImageIndex = 3
        Me.tbbFitWidth.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbFitWidth.ToolTipText = "ملئ العرض"
        '
        'tbbView
        '
        Me.tbbView.ImageIndex = 1
        Me.tbbView.ToolTipText = "معاينة"
        '
        'Separator1
        '
        Me.Separator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbEmpty
        '
        Me.tbbEmpty.ImageIndex = 0
        Me.tbbEmpty.ToolTipText = "إفراغ"
        '
        'tbbBrowse
        '
        Me.tbbBrowse.ImageIndex = 2
        Me.tbbBrowse.ToolTipText = "استعراض"
        '
        'ilMain
        '
        Me.ilMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilMain.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'PictureManager
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlPictureContainer, Me.pnlControls})
        Me.Name = "PictureManager"
        Me.Size = New System.Drawing.Size(304, 256)
        Me.pnlPictureContainer.ResumeLayout(False)
        Me.pnlControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
