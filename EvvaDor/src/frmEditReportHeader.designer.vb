Partial Class frmEditReportHeader
#Region " Windows Form Designer generated code "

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
    Friend WithEvents txtLine3 As SharedLibrary.eTextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEditReportHeader))
        Me.cboFontName = New SharedLibrary.eComboBox()
        Me.cboFontSize = New SharedLibrary.eComboBox()
        Me.tbMain = New System.Windows.Forms.ToolBar()
        Me.tbbBold = New System.Windows.Forms.ToolBarButton()
        Me.tbbItalic = New System.Windows.Forms.ToolBarButton()
        Me.tbbUnderline = New System.Windows.Forms.ToolBarButton()
        Me.Separator1 = New System.Windows.Forms.ToolBarButton()
        Me.tbbLeftAlign = New System.Windows.Forms.ToolBarButton()
        Me.tbbCenterAlign = New System.Windows.Forms.ToolBarButton()
        Me.tbbRightAlign = New System.Windows.Forms.ToolBarButton()
        Me.Separator2 = New System.Windows.Forms.ToolBarButton()
        Me.tbbForeColor = New System.Windows.Forms.ToolBarButton()
        Me.Separator3 = New System.Windows.Forms.ToolBarButton()
        Me.tbbLeftLine = New System.Windows.Forms.ToolBarButton()
        Me.tbbTopLine = New System.Windows.Forms.ToolBarButton()
        Me.tbbBottomLine = New System.Windows.Forms.ToolBarButton()
        Me.tbbRightLine = New System.Windows.Forms.ToolBarButton()
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.txtLine1 = New SharedLibrary.eTextBox()
        Me.txtLine2 = New SharedLibrary.eTextBox()
        Me.txtLine3 = New SharedLibrary.eTextBox()
        Me.txtLine4 = New SharedLibrary.eTextBox()
        Me.txtLine5 = New SharedLibrary.eTextBox()
        Me.btnOK = New MRButton()
        Me.btnCancel = New MRButton()
        Me.pnlTextLines = New System.Windows.Forms.Panel()
        Me.txtLine6 = New SharedLibrary.eTextBox()
        Me.txtLine7 = New SharedLibrary.eTextBox()
        Me.txtLine8 = New SharedLibrary.eTextBox()
        Me.txtLine9 = New SharedLibrary.eTextBox()
        Me.txtLine10 = New SharedLibrary.eTextBox()
        Me.dbLines = New SharedLibrary.DataBinder()
        Me.cdMain = New System.Windows.Forms.ColorDialog()
        Me.dbHeader = New SharedLibrary.DataBinder()
        Me.pnlTextLines.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboFontName
        '
        Me.cboFontName.Location = New System.Drawing.Point(13, 4)
        Me.cboFontName.Name = "cboFontName"
        Me.cboFontName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFontName.Size = New System.Drawing.Size(122, 21)
        Me.cboFontName.TabIndex = 1
        '
        'cboFontSize
        '
        Me.cboFontSize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48", "72"})
        Me.cboFontSize.Location = New System.Drawing.Point(141, 4)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFontSize.Size = New System.Drawing.Size(58, 21)
        Me.cboFontSize.TabIndex = 1
        '
        'tbMain
        '
        Me.tbMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbBold, Me.tbbItalic, Me.tbbUnderline, Me.Separator1, Me.tbbLeftAlign, Me.tbbCenterAlign, Me.tbbRightAlign, Me.Separator2, Me.tbbForeColor, Me.Separator3, Me.tbbLeftLine, Me.tbbTopLine, Me.tbbBottomLine, Me.tbbRightLine})
        Me.tbMain.ButtonSize = New System.Drawing.Size(23, 22)
        Me.tbMain.Divider = False
        Me.tbMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tbMain.DropDownArrows = True
        Me.tbMain.ImageList = Me.ilMain
        Me.tbMain.Location = New System.Drawing.Point(222, 5)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.ShowToolTips = True
        Me.tbMain.Size = New System.Drawing.Size(286, 23)
        Me.tbMain.TabIndex = 2
        '
        'tbbBold
        '
        Me.tbbBold.ImageIndex = 0
        Me.tbbBold.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbBold.ToolTipText = "غامق"
        '
        'tbbItalic
        '
        Me.tbbItalic.ImageIndex = 1
        Me.tbbItalic.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbItalic.ToolTipText = "مائل"
        '
        'tbbUnderline
        '
        Me.tbbUnderline.ImageIndex = 2
        Me.tbbUnderline.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbUnderline.ToolTipText = "تحته خط"
        '
        'Separator1
        '
        Me.Separator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbLeftAlign
        '
        Me.tbbLeftAlign.ImageIndex = 3
        Me.tbbLeftAlign.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbLeftAlign.ToolTipText = "محاذاة يساراً"
        '
        'tbbCenterAlign
        '
        Me.tbbCenterAlign.ImageIndex = 4
        Me.tbbCenterAlign.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbCenterAlign.ToolTipText = "توسيط"
        '
        'tbbRightAlign
        '
        Me.tbbRightAlign.ImageIndex = 5
        Me.tbbRightAlign.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbRightAlign.ToolTipText = "محاذاة يميناً"
        '
        'Separator2
        '
        Me.Separator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbForeColor
        '
        Me.tbbForeColor.ImageIndex = 6
        Me.tbbForeColor.ToolTipText = "لون النص"
        '
        'Separator3
        '
        Me.Separator3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbLeftLine
        '
        Me.tbbLeftLine.ImageIndex = 7
        Me.tbbLeftLine.Pushed = True
        Me.tbbLeftLine.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbLeftLine.ToolTipText = "الحافة اليسرى"
        '
        'tbbTopLine
        '
        Me.tbbTopLine.ImageIndex = 8
        Me.tbbTopLine.Pushed = True
        Me.tbbTopLine.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbTopLine.ToolTipText = "الحافة العليا"
        '
        'tbbBottomLine
        '
        Me.tbbBottomLine.ImageIndex = 9
        Me.tbbBottomLine.Pushed = True
        Me.tbbBottomLine.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbBottomLine.ToolTipText = "الحافة السفلية"
        '
        'tbbRightLine
        '
        Me.tbbRightLine.ImageIndex = 10
        Me.tbbRightLine.Pushed = True
        Me.tbbRightLine.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbRightLine.ToolTipText = "الحافة اليمنى"
        '
        'ilMain
        '
        Me.ilMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilMain.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'txtLine1
        '
        Me.txtLine1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLine1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLine1.Location = New System.Drawing.Point(6, 5)
        Me.txtLine1.Name = "txtLine1"
        Me.txtLine1.Size = New System.Drawing.Size(474, 21)
        Me.txtLine1.TabIndex = 0
        Me.txtLine1.Text = ""
        Me.txtLine1.TreatEnterAsTab = True
        '
        'txtLine2
        '
        Me.txtLine2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLine2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLine2.Location = New System.Drawing.Point(6, 28)
        Me.txtLine2.Name = "txtLine2"
        Me.txtLine2.Size = New System.Drawing.Size(474, 21)
        Me.txtLine2.TabIndex = 1
        Me.txtLine2.Text = ""
        Me.txtLine2.TreatEnterAsTab = True
        '
        'txtLine3
        '
        Me.txtLine3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLine3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLine3.Location = New System.Drawing.Point(6, 51)
        Me.txtLine3.Name = "txtLine3"
        Me.txtLine3.Size = New System.Drawing.Size(474, 21)
        Me.txtLine3.TabIndex = 2
        Me.txtLine3.Text = ""
        Me.txtLine3.TreatEnterAsTab = True
        '
        'txtLine4
        '
        Me.txtLine4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLine4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLine4.Location = New System.Drawing.Point(6, 74)
        Me.txtLine4.Name = "txtLine4"
        Me.txtLine4.Size = New System.Drawing.Size(474, 21)
        Me.txtLine4.TabIndex = 3
        Me.txtLine4.Text = ""
        Me.txtLine4.TreatEnterAsTab = True
        '
        'txtLine5
        '
        Me.txtLine5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLine5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLine5.Location = New System.Drawing.Point(6, 97)
        Me.txtLine5.Name = "txtLine5"
        Me.txtLine5.Size = New System.Drawing.Size(474, 21)
        Me.txtLine5.TabIndex = 4
        Me.txtLine5.Text = ""
        Me.txtLine5.TreatEnterAsTab = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(93, 293)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 5
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(13, 293)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 6
        '
        'pnlTextLines
        '
        Me.pnlTextLines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTextLines.AutoScroll = True
        Me.pnlTextLines.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTextLines.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtLine5, Me.txtLine1, Me.txtLine2, Me.txtLine3, Me.txtLine4, Me.txtLine6, Me.txtLine7, Me.txtLine8, Me.txtLine9, Me.txtLine10})
        Me.pnlTextLines.Location = New System.Drawing.Point(12, 33)
        Me.pnlTextLines.Name = "pnlTextLines"
        Me.pnlTextLines.Size = New System.Drawing.Size(488, 251)
        Me.pnlTextLines.TabIndex = 0
        '
        'txtLine6
        '
        Me.txtLine6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLine6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLine6.Location = New System.Drawing.Point(6, 120)
        Me.txtLine6.Name = "txtLine6"
        Me.txtLine6.Size = New System.Drawing.Size(474, 21)
        Me.txtLine6.TabIndex = 4
        Me.txtLine6.Text = ""
        Me.txtLine6.TreatEnterAsTab = True
        '
        'txtLine7
        '
        Me.txtLine7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLine7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLine7.Location = New System.Drawing.Point(6, 143)
        Me.txtLine7.Name = "txtLine7"
        Me.txtLine7.Size = New System.Drawing.Size(474, 21)
        Me.txtLine7.TabIndex = 4
        Me.txtLine7.Text = ""
        Me.txtLine7.TreatEnterAsTab = True
        '
        'txtLine8
        '
        Me.txtLine8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLine8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLine8.Location = New System.Drawing.Point(6, 166)
        Me.txtLine8.Name = "txtLine8"
        Me.txtLine8.Size = New System.Drawing.Size(474, 21)
        Me.txtLine8.TabIndex = 4
        Me.txtLine8.Text = ""
        Me.txtLine8.TreatEnterAsTab = True
        '
        'txtLine9
        '
        Me.txtLine9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLine9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLine9.Location = New System.Drawing.Point(6, 189)
        Me.txtLine9.Name = "txtLine9"
        Me.txtLine9.Size = New System.Drawing.Size(474, 21)
        Me.txtLine9.TabIndex = 4
        Me.txtLine9.Text = ""
        Me.txtLine9.TreatEnterAsTab = True
        '
        'txtLine10
        '
        Me.txtLine10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLine10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLine10.Location = New System.Drawing.Point(6, 212)
        Me.txtLine10.Name = "txtLine10"
        Me.txtLine10.Size = New System.Drawing.Size(474, 21)
        Me.txtLine10.TabIndex = 4
        Me.txtLine10.Text = ""
        Me.txtLine10.TreatEnterAsTab = True
        '
        'dbLines
        '
        Me.dbLines.AutoInitialize = False
        Me.dbLines.ContainerForm = Me
        Me.dbLines.IsInstantCommit = False
        Me.dbLines.Location = New System.Drawing.Point(76, 296)
        Me.dbLines.Name = "dbLines"
        Me.dbLines.SelectStatment = "SELECT * FROM RCON0THL ORDER BY LineIndex"
        Me.dbLines.Size = New System.Drawing.Size(76, 22)
        Me.dbLines.TabIndex = 7
        Me.dbLines.TabStop = False
        Me.dbLines.Visible = False
        '
        'cdMain
        '
        Me.cdMain.FullOpen = True
        '
        'dbHeader
        '
        Me.dbHeader.AutoInitialize = False
        Me.dbHeader.ContainerForm = Me
        Me.dbHeader.Location = New System.Drawing.Point(476, 292)
        Me.dbHeader.Name = "dbHeader"
        Me.dbHeader.SelectStatment = "SELECT * FROM RCON0THH"
        Me.dbHeader.Size = New System.Drawing.Size(80, 28)
        Me.dbHeader.TabIndex = 8
        Me.dbHeader.TabStop = False
        Me.dbHeader.Visible = False
        '
        'frmEditReportHeader
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تحرير ترويسة", "Edit Report Header")
        Me.ClientSize = New System.Drawing.Size(512, 325)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.dbHeader, Me.cboFontName, Me.cboFontSize, Me.dbLines, Me.pnlTextLines, Me.btnOK, Me.tbMain, Me.btnCancel})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MinimumSize = New System.Drawing.Size(520, 250)
        Me.Name = "frmEditReportHeader"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.pnlTextLines.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents Separator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents pnlTextLines As System.Windows.Forms.Panel
    Friend WithEvents tbMain As System.Windows.Forms.ToolBar
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents cboFontName As SharedLibrary.eComboBox
    Friend WithEvents cboFontSize As SharedLibrary.eComboBox
    Friend WithEvents tbbBold As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbItalic As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnOK As MRButton
    Friend WithEvents dbHeader As SharedLibrary.DataBinder
    Friend WithEvents dbLines As SharedLibrary.DataBinder
    Friend WithEvents tbbRightLine As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbBottomLine As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbTopLine As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbLeftLine As System.Windows.Forms.ToolBarButton
    Friend WithEvents Separator3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtLine10 As SharedLibrary.eTextBox
    Friend WithEvents txtLine5 As SharedLibrary.eTextBox
    Friend WithEvents txtLine9 As SharedLibrary.eTextBox
    Friend WithEvents txtLine6 As SharedLibrary.eTextBox
    Friend WithEvents txtLine8 As SharedLibrary.eTextBox
    Friend WithEvents Separator2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents cdMain As System.Windows.Forms.ColorDialog
    Friend WithEvents tbbUnderline As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtLine4 As SharedLibrary.eTextBox
    Friend WithEvents tbbLeftAlign As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbCenterAlign As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbForeColor As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbRightAlign As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtLine1 As SharedLibrary.eTextBox
    Friend WithEvents txtLine2 As SharedLibrary.eTextBox
    Friend WithEvents txtLine7 As SharedLibrary.eTextBox
End Class
