Imports System.ComponentModel
Imports SharedLibraryData
Imports SharedLibraryShared


Partial Public Class DataBinder
  Inherits System.Windows.Forms.UserControl

#Region " Component Designer generated code "

  < System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.lblPosition = New System.Windows.Forms.Label
    Me.lblHSeparator = New System.Windows.Forms.Label
    Me.btnUndo = New System.Windows.Forms.Button
    Me.tmrMove = New System.Windows.Forms.Timer(Me.components)
    Me.lblLocked = New System.Windows.Forms.Label
    Me.tmrPreMove = New System.Windows.Forms.Timer(Me.components)
    Me.btnUndoAll = New System.Windows.Forms.Button
    Me.lblVSeparator3 = New System.Windows.Forms.Label
    Me.btnCommit = New System.Windows.Forms.Button
    Me.epMain = New System.Windows.Forms.ErrorProvider
    Me.lblVSeparator2 = New System.Windows.Forms.Label
    Me.lblVSeparator1 = New System.Windows.Forms.Label
    Me.btnDelete = New System.Windows.Forms.Button
    Me.btnNew = New System.Windows.Forms.Button
    Me.btnNavNext = New System.Windows.Forms.Button
    Me.btnNavBack = New System.Windows.Forms.Button
    Me.btnNavLast = New System.Windows.Forms.Button
    Me.btnNavFirst = New System.Windows.Forms.Button
    Me.txtPos = New SharedLibrary.eTextBox
    Me.pnl8 = New System.Windows.Forms.Panel
    Me.lblVSeparator4 = New System.Windows.Forms.Label
    Me.btnSearch = New System.Windows.Forms.Button
    Me.pnl1 = New System.Windows.Forms.Panel
    Me.pnl2 = New System.Windows.Forms.Panel
    Me.pnl3 = New System.Windows.Forms.Panel
    Me.pnl4 = New System.Windows.Forms.Panel
    Me.pnl5 = New System.Windows.Forms.Panel
    Me.pnl6 = New System.Windows.Forms.Panel
    Me.pnl7 = New System.Windows.Forms.Panel
    Me.ttpMain = New System.Windows.Forms.ToolTip(Me.components)
    Me.pnl8.SuspendLayout()
    Me.pnl1.SuspendLayout()
    Me.pnl2.SuspendLayout()
    Me.pnl3.SuspendLayout()
    Me.pnl4.SuspendLayout()
    Me.pnl5.SuspendLayout()
    Me.pnl6.SuspendLayout()
    Me.pnl7.SuspendLayout()
    Me.SuspendLayout()
    '
    'lblPosition
    '
    Me.lblPosition.AutoSize = True
    Me.lblPosition.BackColor = System.Drawing.Color.Transparent
    Me.lblPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.lblPosition.Location = New System.Drawing.Point(0, 5)
    Me.lblPosition.Name = "lblPosition"
    Me.lblPosition.Size = New System.Drawing.Size(10, 13)
    Me.lblPosition.TabIndex = 21
    Me.lblPosition.Text = "0"
    Me.lblPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblHSeparator
    '
    Me.lblHSeparator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblHSeparator.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblHSeparator.Name = "lblHSeparator"
    Me.lblHSeparator.Size = New System.Drawing.Size(511, 2)
    Me.lblHSeparator.TabIndex = 30
    '
    'btnUndo
    '
    Me.btnUndo.BackColor = System.Drawing.SystemColors.Control
    Me.btnUndo.CausesValidation = False
    Me.btnUndo.Enabled = False
    Me.btnUndo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnUndo.Font = New System.Drawing.Font("Batang", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.btnUndo.ForeColor = System.Drawing.SystemColors.Control
    Me.btnUndo.Location = New System.Drawing.Point(4, 0)
    Me.btnUndo.Name = "btnUndo"
    Me.btnUndo.Size = New System.Drawing.Size(32, 24)
    Me.btnUndo.TabIndex = 32
    Me.btnUndo.TabStop = False
    Me.btnUndo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ttpMain.SetToolTip(Me.btnUndo, "تراجع")
    '
    'tmrMove
    '
    Me.tmrMove.Interval = 75
    '
    'lblLocked
    '
    Me.lblLocked.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblLocked.Location = New System.Drawing.Point(480, 64)
    Me.lblLocked.Name = "lblLocked"
    Me.lblLocked.Size = New System.Drawing.Size(16, 16)
    Me.lblLocked.TabIndex = 34
    Me.lblLocked.Text = "L"
    Me.lblLocked.Visible = False
    '
    'tmrPreMove
    '
    Me.tmrPreMove.Interval = 250
    '
    'btnUndoAll
    '
    Me.btnUndoAll.BackColor = System.Drawing.SystemColors.Control
    Me.btnUndoAll.CausesValidation = False
    Me.btnUndoAll.Enabled = False
    Me.btnUndoAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnUndoAll.Font = New System.Drawing.Font("Batang", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.btnUndoAll.ForeColor = System.Drawing.SystemColors.Control
    Me.btnUndoAll.Name = "btnUndoAll"
    Me.btnUndoAll.Size = New System.Drawing.Size(32, 24)
    Me.btnUndoAll.TabIndex = 35
    Me.btnUndoAll.TabStop = False
    Me.btnUndoAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ttpMain.SetToolTip(Me.btnUndoAll, "تراجع عن الكل")
    '
    'lblVSeparator3
    '
    Me.lblVSeparator3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblVSeparator3.Name = "lblVSeparator3"
    Me.lblVSeparator3.Size = New System.Drawing.Size(2, 24)
    Me.lblVSeparator3.TabIndex = 36
    '
    'btnCommit
    '
    Me.btnCommit.BackColor = System.Drawing.SystemColors.Control
    Me.btnCommit.Enabled = False
    Me.btnCommit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnCommit.Font = New System.Drawing.Font("Batang", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.btnCommit.ForeColor = System.Drawing.SystemColors.Control
    Me.btnCommit.Location = New System.Drawing.Point(4, 0)
    Me.btnCommit.Name = "btnCommit"
    Me.btnCommit.Size = New System.Drawing.Size(32, 24)
    Me.btnCommit.TabIndex = 37
    Me.btnCommit.TabStop = False
    Me.btnCommit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ttpMain.SetToolTip(Me.btnCommit, "حفظ")
    '
    'lblVSeparator2
    '
    Me.lblVSeparator2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblVSeparator2.Name = "lblVSeparator2"
    Me.lblVSeparator2.Size = New System.Drawing.Size(2, 24)
    Me.lblVSeparator2.TabIndex = 31
    '
    'lblVSeparator1
    '
    Me.lblVSeparator1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblVSeparator1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblVSeparator1.Location = New System.Drawing.Point(193, 0)
    Me.lblVSeparator1.Name = "lblVSeparator1"
    Me.lblVSeparator1.Size = New System.Drawing.Size(2, 24)
    Me.lblVSeparator1.TabIndex = 32
    '
    'btnDelete
    '
    Me.btnDelete.BackColor = System.Drawing.SystemColors.Control
    Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnDelete.Font = New System.Drawing.Font("Batang", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.btnDelete.ForeColor = System.Drawing.SystemColors.Control
    Me.btnDelete.Name = "btnDelete"
    Me.btnDelete.Size = New System.Drawing.Size(32, 24)
    Me.btnDelete.TabIndex = 31
    Me.btnDelete.TabStop = False
    Me.btnDelete.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ttpMain.SetToolTip(Me.btnDelete, "حذف")
    '
    'btnNew
    '
    Me.btnNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnNew.Font = New System.Drawing.Font("Batang", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.btnNew.ForeColor = System.Drawing.SystemColors.Control
    Me.btnNew.Name = "btnNew"
    Me.btnNew.Size = New System.Drawing.Size(32, 24)
    Me.btnNew.TabIndex = 30
    Me.btnNew.TabStop = False
    Me.ttpMain.SetToolTip(Me.btnNew, "إضافة جديد")
    '
    'btnNavNext
    '
    Me.btnNavNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnNavNext.Font = New System.Drawing.Font("Batang", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.btnNavNext.ForeColor = System.Drawing.SystemColors.Control
    Me.btnNavNext.Location = New System.Drawing.Point(127, 0)
    Me.btnNavNext.Name = "btnNavNext"
    Me.btnNavNext.Size = New System.Drawing.Size(32, 24)
    Me.btnNavNext.TabIndex = 22
    Me.btnNavNext.TabStop = False
    Me.ttpMain.SetToolTip(Me.btnNavNext, "التالي")
    '
    'btnNavBack
    '
    Me.btnNavBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnNavBack.Font = New System.Drawing.Font("Batang", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.btnNavBack.ForeColor = System.Drawing.SystemColors.Control
    Me.btnNavBack.Location = New System.Drawing.Point(33, 0)
    Me.btnNavBack.Name = "btnNavBack"
    Me.btnNavBack.Size = New System.Drawing.Size(32, 24)
    Me.btnNavBack.TabIndex = 21
    Me.btnNavBack.TabStop = False
    Me.ttpMain.SetToolTip(Me.btnNavBack, "السابق")
    '
    'btnNavLast
    '
    Me.btnNavLast.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnNavLast.Font = New System.Drawing.Font("Batang", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.btnNavLast.ForeColor = System.Drawing.SystemColors.Control
    Me.btnNavLast.Location = New System.Drawing.Point(159, 0)
    Me.btnNavLast.Name = "btnNavLast"
    Me.btnNavLast.Size = New System.Drawing.Size(32, 24)
    Me.btnNavLast.TabIndex = 20
    Me.btnNavLast.TabStop = False
    Me.ttpMain.SetToolTip(Me.btnNavLast, "أخر سجل")
    '
    'btnNavFirst
    '
    Me.btnNavFirst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnNavFirst.Font = New System.Drawing.Font("Batang", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.btnNavFirst.ForeColor = System.Drawing.SystemColors.Control
    Me.btnNavFirst.Location = New System.Drawing.Point(1, 0)
    Me.btnNavFirst.Name = "btnNavFirst"
    Me.btnNavFirst.Size = New System.Drawing.Size(32, 24)
    Me.btnNavFirst.TabIndex = 19
    Me.btnNavFirst.TabStop = False
    Me.ttpMain.SetToolTip(Me.btnNavFirst, "أول سجل")
    '
    'txtPos
    '
    Me.txtPos.AutoSize = False
    Me.txtPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtPos.CriteriaColumnDataType = SharedLibraryShared.DataTypeEnum.dtNumeric
    Me.txtPos.CriteriaConvertion = SharedLibraryData.DataTypeConvertionEnum.tcNone
    Me.txtPos.CriteriaOperator = SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
    Me.txtPos.CriteriaType = SharedLibraryData.CriteriaTypeEnum.ctWhere
    Me.txtPos.DisplayCalendarButton = SharedLibrary.eTextBox.DisplayCalendarDropDownButtonEnum.Never
    Me.txtPos.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.DisplayErrorIcon
    Me.txtPos.Location = New System.Drawing.Point(67, 3)
    Me.txtPos.Name = "txtPos"
    Me.txtPos.SelectAllOnEnter = True
    Me.txtPos.Size = New System.Drawing.Size(58, 18)
    Me.txtPos.TabIndex = 29
    Me.txtPos.TabStop = False
    Me.txtPos.Text = ""
    Me.txtPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.txtPos.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Integers
    '
    'pnl8
    '
    Me.pnl8.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPosition})
    Me.pnl8.Location = New System.Drawing.Point(302, 70)
    Me.pnl8.Name = "pnl8"
    Me.pnl8.Size = New System.Drawing.Size(38, 24)
    Me.pnl8.TabIndex = 39
    '
    'lblVSeparator4
    '
    Me.lblVSeparator4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblVSeparator4.Name = "lblVSeparator4"
    Me.lblVSeparator4.Size = New System.Drawing.Size(2, 24)
    Me.lblVSeparator4.TabIndex = 39
    '
    'btnSearch
    '
    Me.btnSearch.BackColor = System.Drawing.SystemColors.Control
    Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnSearch.Font = New System.Drawing.Font("Batang", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
    Me.btnSearch.ForeColor = System.Drawing.SystemColors.Control
    Me.btnSearch.Location = New System.Drawing.Point(4, 0)
    Me.btnSearch.Name = "btnSearch"
    Me.btnSearch.Size = New System.Drawing.Size(32, 24)
    Me.btnSearch.TabIndex = 40
    Me.btnSearch.TabStop = False
    Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ttpMain.SetToolTip(Me.btnSearch, "بحث")
    '
    'pnl1
    '
    Me.pnl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnNavFirst, Me.txtPos, Me.btnNavLast, Me.lblVSeparator1, Me.btnNavNext, Me.btnNavBack})
    Me.pnl1.Location = New System.Drawing.Point(6, 12)
    Me.pnl1.Name = "pnl1"
    Me.pnl1.Size = New System.Drawing.Size(195, 24)
    Me.pnl1.TabIndex = 40
    '
    'pnl2
    '
    Me.pnl2.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnNew})
    Me.pnl2.Location = New System.Drawing.Point(28, 74)
    Me.pnl2.Name = "pnl2"
    Me.pnl2.Size = New System.Drawing.Size(32, 24)
    Me.pnl2.TabIndex = 41
    '
    'pnl3
    '
    Me.pnl3.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnDelete})
    Me.pnl3.Location = New System.Drawing.Point(78, 74)
    Me.pnl3.Name = "pnl3"
    Me.pnl3.Size = New System.Drawing.Size(32, 24)
    Me.pnl3.TabIndex = 42
    '
    'pnl4
    '
    Me.pnl4.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblVSeparator2, Me.btnUndo})
    Me.pnl4.Location = New System.Drawing.Point(146, 66)
    Me.pnl4.Name = "pnl4"
    Me.pnl4.Size = New System.Drawing.Size(39, 24)
    Me.pnl4.TabIndex = 43
    '
    'pnl5
    '
    Me.pnl5.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnUndoAll})
    Me.pnl5.Location = New System.Drawing.Point(196, 70)
    Me.pnl5.Name = "pnl5"
    Me.pnl5.Size = New System.Drawing.Size(32, 24)
    Me.pnl5.TabIndex = 44
    Me.pnl5.Visible = False
    '
    'pnl6
    '
    Me.pnl6.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblVSeparator3, Me.btnCommit})
    Me.pnl6.Location = New System.Drawing.Point(254, 70)
    Me.pnl6.Name = "pnl6"
    Me.pnl6.Size = New System.Drawing.Size(39, 24)
    Me.pnl6.TabIndex = 45
    '
    'pnl7
    '
    Me.pnl7.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblVSeparator4, Me.btnSearch})
    Me.pnl7.Location = New System.Drawing.Point(344, 72)
    Me.pnl7.Name = "pnl7"
    Me.pnl7.Size = New System.Drawing.Size(39, 24)
    Me.pnl7.TabIndex = 46
    '
    'ttpMain
    '
    Me.ttpMain.AutomaticDelay = 200
    '
    'DataBinder
    '
    Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnl7, Me.pnl6, Me.pnl5, Me.pnl4, Me.pnl3, Me.pnl2, Me.pnl1, Me.lblHSeparator, Me.pnl8, Me.lblLocked})
    Me.Name = "DataBinder"
    Me.Size = New System.Drawing.Size(512, 28)
    Me.pnl8.ResumeLayout(False)
    Me.pnl1.ResumeLayout(False)
    Me.pnl2.ResumeLayout(False)
    Me.pnl3.ResumeLayout(False)
    Me.pnl4.ResumeLayout(False)
    Me.pnl5.ResumeLayout(False)
    Me.pnl6.ResumeLayout(False)
    Me.pnl7.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

#End Region

#Region " Properties "

  ''' <summary>
  ''' Hidden from the property grid and never written by the designer, since it changes at run time.
  ''' </summary>
  <Browsable(False), _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public ReadOnly Property Position() As Integer
    Get
      Return gPosition
    End Get
  End Property

  <DefaultValue(CType(Nothing, System.String))> Public Property IndexColumnName() As String
    Get
      Return gIndexColumnName
    End Get
    Set(ByVal Value As String)
      gIndexColumnName = Value
      ' The name is checked only once a table is present; before that it is stored unchecked.
      If Not IsNothing(gDataTable) Then
        ValidateColumnNameInDataTable(gIndexColumnName, gDataTable)
      End If
    End Set
  End Property

  <DefaultValue(True), _
         Description("If set, every changed row will be commited once moving to another row")> Public Property IsInstantCommit() As Boolean
    Get
      Return gIsInstantCommit
    End Get
    Set(ByVal Value As Boolean)
      ' There is no unchanged-value guard here, so every set reapplies the panel visibility.
      gIsInstantCommit = Value

      ' The undo-all panel is shown only when changes are not saved at once; with instant commit
      ' there is nothing pending to undo.
      SetPanelVisible(PanelsEnum.PNL5_UndoAll, (Not gIsInstantCommit), DesignMode)
    End Set
  End Property

  <DefaultValue(CType(Nothing, System.String))> Public Property RowFilter() As String
    Get
      Return gRowFilter
    End Get
    Set(ByVal Value As String)
      gRowFilter = Value
    End Set
  End Property

  <DefaultValue(True)> _
  Public Property IsAdditionAllowed() As Boolean
    Get
      Return gIsAdditionAllowed
    End Get
    Set(ByVal Value As Boolean)
      ' An unchanged value exits early, so the panel's visibility is not reapplied.
      If gIsAdditionAllowed = Value Then Exit Property

      gIsAdditionAllowed = Value

      SetPanelVisible(PanelsEnum.PNL2_AddNew, gIsAdditionAllowed, True)
    End Set
  End Property

  <DefaultValue(True), _
         Description("If set, deleting on the master table is allowed")> Public Property IsDeletingAllowed() As Boolean
    Get
      Return gIsDeletionAllowed
    End Get
    Set(ByVal Value As Boolean)
      ' An unchanged value exits early, so the delete panel's visibility is not reapplied.
      If gIsDeletionAllowed = Value Then Exit Property

      gIsDeletionAllowed = Value

      SetPanelVisible(PanelsEnum.PNL3_Delete, gIsDeletionAllowed, True)

    End Set
  End Property

  <DefaultValue(True), _
         Description("If set, the changes made to the related master controls are not write back to the master table")> Public Property IsUpdatingAllowed() As Boolean
    Get
      Return gIsUpdatingAllowed
    End Get
    Set(ByVal Value As Boolean)
      ' An unchanged value exits early, so the related controls are not re-enabled or re-disabled.
      If gIsUpdatingAllowed = Value Then Exit Property

      gIsUpdatingAllowed = Value

      ' Enables or disables every related control to match the new setting.
      EnableAllRelatedControls(gIsUpdatingAllowed)

    End Set
  End Property

  <Description("If set, the DataBonder will use the DataAdapter and ChildDataAdapter (if any) to fill the master and child tables (if any)"), _
         DefaultValue(GetType(DataBinder.AutoFillEnum), "OnInitialize")> Public Property AutoFill() As DataBinder.AutoFillEnum
    Get
      Return gAutoFill
    End Get
    Set(ByVal Value As DataBinder.AutoFillEnum)
      gAutoFill = Value
    End Set
  End Property

  <Description("Name of the key column of the master table, used if any children are present"), _
   DefaultValue(CType(Nothing, System.String))> Public Property KeyColumnName() As String
    Get
      Return gKeyColumnName
    End Get
    Set(ByVal Value As String)
      gKeyColumnName = Value
      ' The name is checked only once a table is present; before that it is stored unchecked.
      If Not IsNothing(gDataTable) Then
        ValidateColumnNameInDataTable(gKeyColumnName, gDataTable)
      End If
    End Set
  End Property

  <Description("Master table, used if any children are present"), _
   DefaultValue(GetType(SharedLibraryData.DataTypeConvertionEnum), "tcGUID")> _
  Public Property KeyColumnDataType() As SharedLibraryData.DataTypeConvertionEnum
    Get
      Return gKeyColumnDataType
    End Get
    Set(ByVal Value As SharedLibraryData.DataTypeConvertionEnum)
      gKeyColumnDataType = Value
    End Set
  End Property

#End Region

End Class
