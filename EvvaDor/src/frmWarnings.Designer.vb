<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWarnings
    Inherits EvvaDor.MRForm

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
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmWarnings))
        Me.dbWarnings = New SharedLibrary.DataBinder
        Me.gidID = New SharedLibrary.eGUIDBox
        Me.txtWDate = New EvvaDor.DateBox
        Me.Label6 = New SharedLibrary.eControlLabel
        Me.cboRCON0WRN_ID = New SharedLibrary.eComboBox
        Me.Label7 = New SharedLibrary.eControlLabel
        Me.btnLookupContract = New EvvaDor.MRButton
        Me.gidRDAT0CNT_ID = New SharedLibrary.eGUIDBox
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.lblAgentName = New SharedLibrary.eControlLabel
        Me.lblAgentCode = New SharedLibrary.eControlLabel
        Me.Label4 = New SharedLibrary.eControlLabel
        Me.lblContractNo = New SharedLibrary.eControlLabel
        Me.Label8 = New SharedLibrary.eControlLabel
        Me.btnPreviewWarningReport = New EvvaDor.MRButton
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.Label5 = New SharedLibrary.eControlLabel
        Me.pnlCardButtons = New System.Windows.Forms.Panel
        Me.btnOK = New EvvaDor.MRButton
        Me.btnCancel = New EvvaDor.MRButton
        Me.pnlControlPanel = New System.Windows.Forms.Panel
        Me.btnCommit = New EvvaDor.MRButton
        Me.rtbSubject = New SharedLibrary.eRichTextBox
        Me.pnlCardButtons.SuspendLayout()
        Me.pnlControlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'dbWarnings
        '
        Me.dbWarnings.ContainerForm = Me
        Me.dbWarnings.DisplaySearch = False
        Me.dbWarnings.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbWarnings.Location = New System.Drawing.Point(0, 291)
        Me.dbWarnings.Name = "dbWarnings"
        Me.dbWarnings.SelectStatment = "SELECT * FROM RDAT0WRN ORDER BY WDate"
        Me.dbWarnings.Size = New System.Drawing.Size(394, 30)
        Me.dbWarnings.TabIndex = 0
        Me.dbWarnings.TabStop = False
        '
        'gidID
        '
        Me.gidID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidID.BoundColumnName = "ID"
        Me.gidID.DataBinder = Me.dbWarnings
        Me.gidID.Location = New System.Drawing.Point(40, 46)
        Me.gidID.Name = "gidID"
        Me.gidID.Size = New System.Drawing.Size(28, 18)
        Me.gidID.TabIndex = 1
        Me.gidID.Text = "ID"
        Me.gidID.Visible = False
        '
        'txtWDate
        '
        Me.txtWDate.BoundColumnName = "WDate"
        Me.txtWDate.DataBinder = Me.dbWarnings
        Me.txtWDate.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtWDate.Location = New System.Drawing.Point(44, 12)
        Me.txtWDate.Name = "txtWDate"
        Me.txtWDate.Size = New System.Drawing.Size(112, 21)
        Me.txtWDate.TabIndex = 1
        Me.txtWDate.Text = ""
        '
        'Label6
        '
        Me.Label6.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("نوع الإنذار", "Warning type")
        Me.Label6.Location = New System.Drawing.Point(334, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 16)
        Me.Label6.TabIndex = 6
        '
        'cboRCON0WRN_ID
        '
        Me.cboRCON0WRN_ID.BoundColumnName = "RCON0WRN_ID"
        Me.cboRCON0WRN_ID.DataBinder = Me.dbWarnings
        Me.cboRCON0WRN_ID.DisplayMember = "NameA"
        Me.cboRCON0WRN_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRCON0WRN_ID.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.cboRCON0WRN_ID.Location = New System.Drawing.Point(226, 12)
        Me.cboRCON0WRN_ID.Name = "cboRCON0WRN_ID"
        Me.cboRCON0WRN_ID.RowSource = "SELECT ID, NameA FROM RCON0WRN"
        Me.cboRCON0WRN_ID.Size = New System.Drawing.Size(104, 21)
        Me.cboRCON0WRN_ID.TabIndex = 0
        Me.cboRCON0WRN_ID.ValueMember = "ID"
        '
        'Label7
        '
        Me.Label7.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تاريخ الإنذار", "Warning date")
        Me.Label7.Location = New System.Drawing.Point(161, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 6
        '
        'btnLookupContract
        '
        Me.btnLookupContract.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العملاء....", "Agents")
        Me.btnLookupContract.Location = New System.Drawing.Point(87, 0)
        Me.btnLookupContract.Name = "btnLookupContract"
        Me.btnLookupContract.TabIndex = 3
        '
        'gidRDAT0CNT_ID
        '
        Me.gidRDAT0CNT_ID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidRDAT0CNT_ID.BoundColumnName = "RDAT0CNT_ID"
        Me.gidRDAT0CNT_ID.DataBinder = Me.dbWarnings
        Me.gidRDAT0CNT_ID.Location = New System.Drawing.Point(302, 48)
        Me.gidRDAT0CNT_ID.Name = "gidRDAT0CNT_ID"
        Me.gidRDAT0CNT_ID.Size = New System.Drawing.Size(80, 14)
        Me.gidRDAT0CNT_ID.TabIndex = 11
        Me.gidRDAT0CNT_ID.Text = "RDAT0CNT_ID"
        Me.gidRDAT0CNT_ID.Visible = False
        '
        'Label1
        '
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اسم العميل", "Agent name")
        Me.Label1.Location = New System.Drawing.Point(304, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 18)
        Me.Label1.TabIndex = 12
        '
        'lblAgentName
        '
        Me.lblAgentName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAgentName.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblAgentName.Location = New System.Drawing.Point(200, 81)
        Me.lblAgentName.Name = "lblAgentName"
        Me.lblAgentName.Size = New System.Drawing.Size(96, 39)
        Me.lblAgentName.TabIndex = 12
        '
        'lblAgentCode
        '
        Me.lblAgentCode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAgentCode.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblAgentCode.Location = New System.Drawing.Point(16, 114)
        Me.lblAgentCode.Name = "lblAgentCode"
        Me.lblAgentCode.Size = New System.Drawing.Size(108, 21)
        Me.lblAgentCode.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم العميل", "Agent Code")
        Me.Label4.Location = New System.Drawing.Point(126, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 18)
        Me.Label4.TabIndex = 12
        '
        'lblContractNo
        '
        Me.lblContractNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblContractNo.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblContractNo.Location = New System.Drawing.Point(16, 83)
        Me.lblContractNo.Name = "lblContractNo"
        Me.lblContractNo.Size = New System.Drawing.Size(108, 22)
        Me.lblContractNo.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("رقم العقد", "Contract No.")
        Me.Label8.Location = New System.Drawing.Point(128, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 18)
        Me.Label8.TabIndex = 12
        '
        'btnPreviewWarningReport
        '
        Me.btnPreviewWarningReport.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معاينة", "Preview")
        Me.btnPreviewWarningReport.Location = New System.Drawing.Point(1, 0)
        Me.btnPreviewWarningReport.Name = "btnPreviewWarningReport"
        Me.btnPreviewWarningReport.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label2.Location = New System.Drawing.Point(16, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(364, 2)
        Me.Label2.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الموضوع", "Subject")
        Me.Label3.Location = New System.Drawing.Point(332, 123)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 18)
        Me.Label3.TabIndex = 12
        '
        'ilMain
        '
        Me.ilMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilMain.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label5
        '
        Me.Label5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Bitmap)
        Me.Label5.ImageIndex = 0
        Me.Label5.ImageList = Me.ilMain
        Me.Label5.Location = New System.Drawing.Point(5, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 35)
        Me.Label5.TabIndex = 14
        '
        'pnlCardButtons
        '
        Me.pnlCardButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnCancel})
        Me.pnlCardButtons.Location = New System.Drawing.Point(-4, 290)
        Me.pnlCardButtons.Name = "pnlCardButtons"
        Me.pnlCardButtons.Size = New System.Drawing.Size(204, 28)
        Me.pnlCardButtons.TabIndex = 77
        Me.pnlCardButtons.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "OK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(104, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 74
        '
        'btnCancel
        '
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(15, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 74
        '
        'pnlControlPanel
        '
        Me.pnlControlPanel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlControlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnLookupContract, Me.btnPreviewWarningReport, Me.btnCommit})
        Me.pnlControlPanel.Location = New System.Drawing.Point(75, 46)
        Me.pnlControlPanel.Name = "pnlControlPanel"
        Me.pnlControlPanel.Size = New System.Drawing.Size(247, 24)
        Me.pnlControlPanel.TabIndex = 78
        '
        'btnCommit
        '
        Me.btnCommit.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حفظ", "Save")
        Me.btnCommit.Location = New System.Drawing.Point(171, 0)
        Me.btnCommit.Name = "btnCommit"
        Me.btnCommit.TabIndex = 3
        '
        'rtbSubject
        '
        Me.rtbSubject.BoundColumnName = ""
        Me.rtbSubject.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.rtbSubject.CriteriaConvertion = SharedLibrary.SharedLibraryData.DataTypeConvertionEnum.tcNone
        Me.rtbSubject.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
        Me.rtbSubject.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.rtbSubject.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.None
        Me.rtbSubject.IsParameterized = True
        Me.rtbSubject.Location = New System.Drawing.Point(12, 148)
        Me.rtbSubject.Name = "rtbSubject"
        Me.rtbSubject.ParameterColor = System.Drawing.Color.Blue
        Me.rtbSubject.ParameterFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.rtbSubject.Size = New System.Drawing.Size(372, 132)
        Me.rtbSubject.TabIndex = 79
        Me.rtbSubject.Text = ""
        Me.rtbSubject.TextStyle = SharedLibrary.eRichTextBox.TextStyleEnum.Any
        '
        'frmWarnings
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الإنذارات", "Warnings")
        Me.ClientSize = New System.Drawing.Size(394, 321)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.rtbSubject, Me.pnlControlPanel, Me.pnlCardButtons, Me.Label5, Me.Label2, Me.Label1, Me.gidRDAT0CNT_ID, Me.cboRCON0WRN_ID, Me.txtWDate, Me.dbWarnings, Me.gidID, Me.Label6, Me.Label7, Me.lblAgentName, Me.lblAgentCode, Me.Label4, Me.lblContractNo, Me.Label8, Me.Label3})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWarnings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.pnlCardButtons.ResumeLayout(False)
        Me.pnlControlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblContractNo As SharedLibrary.eControlLabel
    Friend WithEvents Label5 As SharedLibrary.eControlLabel
    Friend WithEvents pnlCardButtons As System.Windows.Forms.Panel
    Friend WithEvents pnlControlPanel As System.Windows.Forms.Panel
    Friend WithEvents rtbSubject As SharedLibrary.eRichTextBox
    Friend WithEvents btnPreviewWarningReport As MRButton
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents btnLookupContract As MRButton
    Friend WithEvents dbWarnings As SharedLibrary.DataBinder
    Friend WithEvents lblAgentCode As SharedLibrary.eControlLabel
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents cboRCON0WRN_ID As SharedLibrary.eComboBox
    Friend WithEvents gidID As SharedLibrary.eGUIDBox
    Friend WithEvents lblAgentName As SharedLibrary.eControlLabel
    Friend WithEvents btnCommit As MRButton
    Friend WithEvents btnOK As MRButton
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents txtWDate As DateBox
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents Label8 As SharedLibrary.eControlLabel
    Friend WithEvents Label6 As SharedLibrary.eControlLabel
    Friend WithEvents Label7 As SharedLibrary.eControlLabel
    Friend WithEvents gidRDAT0CNT_ID As SharedLibrary.eGUIDBox
End Class
