Partial Class frmWarningTypes
    Inherits EvvaDor.MRForm

#Region " Windows Form Designer generated code "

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

    Friend WithEvents dbWarningTypes As SharedLibrary.DataBinder
    Friend WithEvents cboParameters As SharedLibrary.eComboBox
    Friend WithEvents txtNameA As SharedLibrary.eTextBox
    Friend WithEvents btnInsertParameter As EvvaDor.MRButton
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents Label5 As SharedLibrary.eControlLabel
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents rtbSubject As SharedLibrary.eRichTextBox
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents gidID As SharedLibrary.eGUIDBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmWarningTypes))
        Me.dbWarningTypes = New SharedLibrary.DataBinder
        Me.gidID = New SharedLibrary.eGUIDBox
        Me.txtNameA = New SharedLibrary.eTextBox
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.Label2 = New SharedLibrary.eControlLabel
        Me.Label5 = New SharedLibrary.eControlLabel
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.Label3 = New SharedLibrary.eControlLabel
        Me.cboParameters = New SharedLibrary.eComboBox
        Me.Label4 = New SharedLibrary.eControlLabel
        Me.btnInsertParameter = New EvvaDor.MRButton
        Me.rtbSubject = New SharedLibrary.eRichTextBox
        Me.SuspendLayout()
        '
        'dbWarningTypes
        '
        Me.dbWarningTypes.AutoFill = SharedLibrary.DataBinder.AutoFillEnum.OnInitialize
        Me.dbWarningTypes.ContainerForm = Me
        Me.dbWarningTypes.DisplaySearch = False
        Me.dbWarningTypes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbWarningTypes.Location = New System.Drawing.Point(0, 385)
        Me.dbWarningTypes.Name = "dbWarningTypes"
        Me.dbWarningTypes.SelectStatment = "SELECT * FROM RCON0WRN"
        Me.dbWarningTypes.Size = New System.Drawing.Size(530, 30)
        Me.dbWarningTypes.TabIndex = 0
        Me.dbWarningTypes.TabStop = False
        '
        'gidID
        '
        Me.gidID.BackColor = System.Drawing.SystemColors.ControlDark
        Me.gidID.BoundColumnName = "ID"
        Me.gidID.DataBinder = Me.dbWarningTypes
        Me.gidID.Location = New System.Drawing.Point(68, 14)
        Me.gidID.Name = "gidID"
        Me.gidID.Size = New System.Drawing.Size(34, 23)
        Me.gidID.TabIndex = 1
        Me.gidID.Text = "ID"
        Me.gidID.Visible = False
        '
        'txtNameA
        '
        Me.txtNameA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNameA.BoundColumnName = "NameA"
        Me.txtNameA.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.txtNameA.CriteriaConvertion = SharedLibrary.SharedLibraryData.DataTypeConvertionEnum.tcNone
        Me.txtNameA.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisStarted
        Me.txtNameA.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.txtNameA.DataBinder = Me.dbWarningTypes
        Me.txtNameA.DateFormat = SharedLibrary.SharedLibraryShared.DateTimeFormatEnum.ShortDate
        Me.txtNameA.DisplayCalendarButton = SharedLibrary.eTextBox.DisplayCalendarDropDownButtonEnum.Never
        Me.txtNameA.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
        Me.txtNameA.Location = New System.Drawing.Point(276, 14)
        Me.txtNameA.Name = "txtNameA"
        Me.txtNameA.Size = New System.Drawing.Size(184, 21)
        Me.txtNameA.TabIndex = 0
        Me.txtNameA.Text = ""
        Me.txtNameA.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اسم الإنذار", "Warnign name")
        Me.Label1.Location = New System.Drawing.Point(463, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 18)
        Me.Label1.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الموضوع", "Subject")
        Me.Label2.Location = New System.Drawing.Point(476, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 18)
        Me.Label2.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Bitmap)
        Me.Label5.ImageIndex = 0
        Me.Label5.ImageList = Me.ilMain
        Me.Label5.Location = New System.Drawing.Point(10, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 28)
        Me.Label5.TabIndex = 15
        '
        'ilMain
        '
        Me.ilMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilMain.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label3.Location = New System.Drawing.Point(12, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(508, 2)
        Me.Label3.TabIndex = 17
        '
        'cboParameters
        '
        Me.cboParameters.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cboParameters.AutoFill = SharedLibrary.eComboBox.AutoFillEnum.OnLoad
        Me.cboParameters.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtNumeric
        Me.cboParameters.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisEnded
        Me.cboParameters.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.cboParameters.DisplayComboButton = SharedLibrary.eComboBox.DisplayComboButtonEnum.Always
        Me.cboParameters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParameters.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.None
        Me.cboParameters.Location = New System.Drawing.Point(352, 56)
        Me.cboParameters.Name = "cboParameters"
        Me.cboParameters.Size = New System.Drawing.Size(104, 21)
        Me.cboParameters.TabIndex = 18
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المتحول", "Parameter")
        Me.Label4.Location = New System.Drawing.Point(472, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 19
        '
        'btnInsertParameter
        '
        Me.btnInsertParameter.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnInsertParameter.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إدراج", "Insert")
        Me.btnInsertParameter.Location = New System.Drawing.Point(268, 55)
        Me.btnInsertParameter.Name = "btnInsertParameter"
        Me.btnInsertParameter.TabIndex = 20
        '
        'rtbSubject
        '
        Me.rtbSubject.BoundColumnName = "Subject"
        Me.rtbSubject.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
        Me.rtbSubject.CriteriaConvertion = SharedLibrary.SharedLibraryData.DataTypeConvertionEnum.tcNone
        Me.rtbSubject.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisStarted
        Me.rtbSubject.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
        Me.rtbSubject.DataBinder = Me.dbWarningTypes
        Me.rtbSubject.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.None
        Me.rtbSubject.IsParameterized = True
        Me.rtbSubject.Location = New System.Drawing.Point(11, 116)
        Me.rtbSubject.Name = "rtbSubject"
        Me.rtbSubject.ParameterColor = System.Drawing.Color.Blue
        Me.rtbSubject.ParameterFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.rtbSubject.Size = New System.Drawing.Size(508, 260)
        Me.rtbSubject.TabIndex = 22
        Me.rtbSubject.Text = ""
        Me.rtbSubject.TextStyle = SharedLibrary.eRichTextBox.TextStyleEnum.Any
        '
        'frmWarningTypes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("أنواع الإنذارات", "Warning Types")
        Me.ClientSize = New System.Drawing.Size(530, 415)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.rtbSubject, Me.btnInsertParameter, Me.Label4, Me.cboParameters, Me.Label3, Me.Label5, Me.Label1, Me.txtNameA, Me.gidID, Me.dbWarningTypes, Me.Label2})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWarningTypes"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
