Option Strict On
Option Explicit On 

Partial Class frmUsers
	Inherits SharedLibrary.eForm

	Friend WithEvents dgcCaption As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents dgcUpdateAllowed As System.Windows.Forms.DataGridBoolColumn
	Friend WithEvents lblPassword As SharedLibrary.eControlLabel
	Friend WithEvents lblPasswordConfrmation As SharedLibrary.eControlLabel
	Friend WithEvents dgcAdditionAllowed As System.Windows.Forms.DataGridBoolColumn
	Friend WithEvents lblName As SharedLibrary.eControlLabel
	Friend WithEvents dgcDeleteAllowed As System.Windows.Forms.DataGridBoolColumn
	Friend WithEvents dgcShowAllowed As System.Windows.Forms.DataGridBoolColumn

#Region " Windows Form Designer generated code "

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	Friend WithEvents tsMain As System.Windows.Forms.DataGridTableStyle
	Friend WithEvents dgPrivilege As System.Windows.Forms.DataGrid
	Friend WithEvents txtUserName As SharedLibrary.eTextBox
	Friend WithEvents txtPasswordConfirmation As SharedLibrary.eTextBox
	Friend WithEvents dbMain As SharedLibrary.DataBinder
	Friend WithEvents txtPassword As SharedLibrary.eTextBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUsers))
		Me.lblName = New SharedLibrary.eControlLabel
		Me.txtUserName = New SharedLibrary.eTextBox
		Me.dbMain = New SharedLibrary.DataBinder
		Me.txtPassword = New SharedLibrary.eTextBox
		Me.lblPassword = New SharedLibrary.eControlLabel
		Me.txtPasswordConfirmation = New SharedLibrary.eTextBox
		Me.lblPasswordConfrmation = New SharedLibrary.eControlLabel
		Me.dgPrivilege = New System.Windows.Forms.DataGrid
		Me.tsMain = New System.Windows.Forms.DataGridTableStyle
		Me.dgcCaption = New System.Windows.Forms.DataGridTextBoxColumn
		Me.dgcShowAllowed = New System.Windows.Forms.DataGridBoolColumn
		Me.dgcDeleteAllowed = New System.Windows.Forms.DataGridBoolColumn
		Me.dgcAdditionAllowed = New System.Windows.Forms.DataGridBoolColumn
		Me.dgcUpdateAllowed = New System.Windows.Forms.DataGridBoolColumn
		CType(Me.dgPrivilege, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'lblName
		'
		Me.lblName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblName.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اسم المستخدم", "User Name")
		Me.lblName.Location = New System.Drawing.Point(416, 18)
		Me.lblName.Name = "lblName"
		Me.lblName.Size = New System.Drawing.Size(96, 16)
		Me.lblName.TabIndex = 0
		'
		'txtUserName
		'
		Me.txtUserName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtUserName.BoundColumnName = "UserName"
		Me.txtUserName.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtGUID
		Me.txtUserName.CriteriaConvertion = SharedLibrary.SharedLibraryData.DataTypeConvertionEnum.tcNone
		Me.txtUserName.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
		Me.txtUserName.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
		Me.txtUserName.DataBinder = dbMain
		Me.txtUserName.DateFormat = SharedLibrary.SharedLibraryShared.DateTimeFormatEnum.LongDate
		Me.txtUserName.DisplayCalendarButton = SharedLibrary.eTextBox.DisplayCalendarDropDownButtonEnum.Never
		Me.txtUserName.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.None
		Me.txtUserName.Location = New System.Drawing.Point(304, 16)
		Me.txtUserName.Name = "txtUserName"
		Me.txtUserName.Size = New System.Drawing.Size(112, 21)
		Me.txtUserName.TabIndex = 1
		Me.txtUserName.Text = ""
		Me.txtUserName.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
		'
		'dbMain
		'
		Me.dbMain.AutoFill = SharedLibrary.DataBinder.AutoFillEnum.OnInitialize
		Me.dbMain.ContainerForm = Me
		Me.dbMain.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.dbMain.Location = New System.Drawing.Point(0, 402)
		Me.dbMain.Name = "dbMain"
		Me.dbMain.SelectStatment = "SELECT ID, UserName, UserPassword FROM RCON0USR WHERE IsAdmin = 0"
		Me.dbMain.Size = New System.Drawing.Size(528, 28)
		Me.dbMain.TabIndex = 2
		Me.dbMain.TabStop = False
		'
		'txtPassword
		'
		Me.txtPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtPassword.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtGUID
		Me.txtPassword.CriteriaConvertion = SharedLibrary.SharedLibraryData.DataTypeConvertionEnum.tcNone
		Me.txtPassword.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
		Me.txtPassword.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
		Me.txtPassword.DateFormat = SharedLibrary.SharedLibraryShared.DateTimeFormatEnum.LongDate
		Me.txtPassword.DisplayCalendarButton = SharedLibrary.eTextBox.DisplayCalendarDropDownButtonEnum.Never
		Me.txtPassword.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.None
		Me.txtPassword.Location = New System.Drawing.Point(304, 48)
		Me.txtPassword.Name = "txtPassword"
		Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtPassword.Size = New System.Drawing.Size(112, 21)
		Me.txtPassword.TabIndex = 4
		Me.txtPassword.Text = ""
		Me.txtPassword.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
		'
		'lblPassword
		'
		Me.lblPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPassword.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("كلمة المرور", "Password")
		Me.lblPassword.Location = New System.Drawing.Point(416, 50)
		Me.lblPassword.Name = "lblPassword"
		Me.lblPassword.Size = New System.Drawing.Size(96, 16)
		Me.lblPassword.TabIndex = 3
		'
		'txtPasswordConfirmation
		'
		Me.txtPasswordConfirmation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtPasswordConfirmation.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtGUID
		Me.txtPasswordConfirmation.CriteriaConvertion = SharedLibrary.SharedLibraryData.DataTypeConvertionEnum.tcNone
		Me.txtPasswordConfirmation.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
		Me.txtPasswordConfirmation.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
		Me.txtPasswordConfirmation.DateFormat = SharedLibrary.SharedLibraryShared.DateTimeFormatEnum.LongDate
		Me.txtPasswordConfirmation.DisplayCalendarButton = SharedLibrary.eTextBox.DisplayCalendarDropDownButtonEnum.Never
		Me.txtPasswordConfirmation.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.None
		Me.txtPasswordConfirmation.Location = New System.Drawing.Point(304, 80)
		Me.txtPasswordConfirmation.Name = "txtPasswordConfirmation"
		Me.txtPasswordConfirmation.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtPasswordConfirmation.Size = New System.Drawing.Size(112, 21)
		Me.txtPasswordConfirmation.TabIndex = 6
		Me.txtPasswordConfirmation.Text = ""
		Me.txtPasswordConfirmation.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
		'
		'lblPasswordConfrmation
		'
		Me.lblPasswordConfrmation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.lblPasswordConfrmation.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تأكيد كلمة المرور", "Pwd. Confirmation")
		Me.lblPasswordConfrmation.Location = New System.Drawing.Point(416, 82)
		Me.lblPasswordConfrmation.Name = "lblPasswordConfrmation"
		Me.lblPasswordConfrmation.Size = New System.Drawing.Size(96, 16)
		Me.lblPasswordConfrmation.TabIndex = 5
		'
		'dgPrivilege
		'
		Me.dgPrivilege.AlternatingBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.dgPrivilege.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dgPrivilege.BackColor = System.Drawing.Color.LightSteelBlue
		Me.dgPrivilege.CaptionText = "السماحيات"
		Me.dgPrivilege.DataMember = ""
		Me.dgPrivilege.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.dgPrivilege.Location = New System.Drawing.Point(8, 112)
		Me.dgPrivilege.Name = "dgPrivilege"
		Me.dgPrivilege.Size = New System.Drawing.Size(512, 280)
		Me.dgPrivilege.TabIndex = 7
		Me.dgPrivilege.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.tsMain})
		'
		'tsMain
		'
		Me.tsMain.AlternatingBackColor = System.Drawing.Color.LightSteelBlue
		Me.tsMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
		Me.tsMain.DataGrid = Me.dgPrivilege
		Me.tsMain.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.dgcCaption, Me.dgcShowAllowed, Me.dgcDeleteAllowed, Me.dgcAdditionAllowed, Me.dgcUpdateAllowed})
		Me.tsMain.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.tsMain.MappingName = ""
		'
		'dgcCaption
		'
		Me.dgcCaption.Format = ""
		Me.dgcCaption.FormatInfo = Nothing
		Me.dgcCaption.HeaderText = "اسم النافذة"
		Me.dgcCaption.MappingName = "FormCaption"
		Me.dgcCaption.ReadOnly = True
		Me.dgcCaption.Width = 150
		'
		'dgcShowAllowed
		'
		Me.dgcShowAllowed.AllowNull = False
		Me.dgcShowAllowed.FalseValue = False
		Me.dgcShowAllowed.HeaderText = "إظهار"
		Me.dgcShowAllowed.MappingName = "ShowAllowed"
		Me.dgcShowAllowed.NullValue = CType(resources.GetObject("dgcShowAllowed.NullValue"), System.DBNull)
		Me.dgcShowAllowed.TrueValue = True
		Me.dgcShowAllowed.Width = 75
		'
		'dgcDeleteAllowed
		'
		Me.dgcDeleteAllowed.AllowNull = False
		Me.dgcDeleteAllowed.FalseValue = False
		Me.dgcDeleteAllowed.HeaderText = "حذف"
		Me.dgcDeleteAllowed.MappingName = "DeleteAllowed"
		Me.dgcDeleteAllowed.NullValue = CType(resources.GetObject("dgcShowAllowed.NullValue"), System.DBNull)
		Me.dgcDeleteAllowed.TrueValue = True
		Me.dgcDeleteAllowed.Width = 75
		'
		'dgcAdditionAllowed
		'
		Me.dgcAdditionAllowed.AllowNull = False
		Me.dgcAdditionAllowed.FalseValue = False
		Me.dgcAdditionAllowed.HeaderText = "إضافة"
		Me.dgcAdditionAllowed.MappingName = "AdditionAllowed"
		Me.dgcAdditionAllowed.NullValue = CType(resources.GetObject("dgcShowAllowed.NullValue"), System.DBNull)
		Me.dgcAdditionAllowed.TrueValue = True
		Me.dgcAdditionAllowed.Width = 75
		'
		'dgcUpdateAllowed
		'
		Me.dgcUpdateAllowed.AllowNull = False
		Me.dgcUpdateAllowed.FalseValue = False
		Me.dgcUpdateAllowed.HeaderText = "تعديل"
		Me.dgcUpdateAllowed.MappingName = "UpdateAllowed"
		Me.dgcUpdateAllowed.NullValue = CType(resources.GetObject("dgcShowAllowed.NullValue"), System.DBNull)
		Me.dgcUpdateAllowed.TrueValue = True
		Me.dgcUpdateAllowed.Width = 75
		'
		'frmUsers
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
		Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حسابات المستخدمين", "User Accounts")
		Me.ClientSize = New System.Drawing.Size(528, 430)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.dgPrivilege, Me.txtPasswordConfirmation, Me.lblPasswordConfrmation, Me.txtPassword, Me.lblPassword, Me.dbMain, Me.txtUserName, Me.lblName})
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
		Me.Name = "frmUsers"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		CType(Me.dgPrivilege, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class
