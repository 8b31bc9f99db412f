Partial Class RealtyBrowser
	Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

	'UserControl overrides dispose to clean up the component list.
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
	<DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RealtyBrowser))
		Me.btnEmptyBuilding = New MRButton
		Me.txtTheBuilding = New SharedLibrary.eTextBox
		Me.btnLookupBuilding = New MRButton
		Me.SuspendLayout()
		'
		'btnEmptyBuilding
		'
		Me.btnEmptyBuilding.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
		Me.btnEmptyBuilding.FlatStyle = System.Windows.Forms.FlatStyle.Standard
		Me.btnEmptyBuilding.ForeColor = System.Drawing.SystemColors.WindowText
		Me.btnEmptyBuilding.Image = CType(resources.GetObject("btnEmptyBuilding.Image"), System.Drawing.Bitmap)
		Me.btnEmptyBuilding.Location = New System.Drawing.Point(0, 1)
		Me.btnEmptyBuilding.Name = "btnEmptyBuilding"
		Me.btnEmptyBuilding.Size = New System.Drawing.Size(24, 19)
		Me.btnEmptyBuilding.TabIndex = 65
		Me.btnEmptyBuilding.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtTheBuilding
		'
		Me.txtTheBuilding.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right)
		Me.txtTheBuilding.AutoSize = False
		Me.txtTheBuilding.BoundColumnName = ""
		Me.txtTheBuilding.CriteriaColumnDataType = SharedLibrary.SharedLibraryShared.DataTypeEnum.dtString
		Me.txtTheBuilding.CriteriaConvertion = SharedLibrary.SharedLibraryData.DataTypeConvertionEnum.tcString
		Me.txtTheBuilding.CriteriaOperator = SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
		Me.txtTheBuilding.CriteriaType = SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere
		Me.txtTheBuilding.InvalidationNotification = SharedLibrary.IEControl.InvalidationNotification.None
		Me.txtTheBuilding.Location = New System.Drawing.Point(53, 0)
		Me.txtTheBuilding.Multiline = True
		Me.txtTheBuilding.Name = "txtTheBuilding"
		Me.txtTheBuilding.ReadOnly = True
		Me.txtTheBuilding.Size = New System.Drawing.Size(200, 20)
		Me.txtTheBuilding.TabIndex = 64
		Me.txtTheBuilding.Text = ""
		Me.txtTheBuilding.TextStyle = SharedLibrary.eTextBox.TextStyleEnum.Any
		'
		'btnLookupBuilding
		'
		Me.btnLookupBuilding.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("...", "...")
		Me.btnLookupBuilding.ForeColor = System.Drawing.SystemColors.WindowText
		Me.btnLookupBuilding.Location = New System.Drawing.Point(26, 1)
		Me.btnLookupBuilding.Name = "btnLookupBuilding"
		Me.btnLookupBuilding.Size = New System.Drawing.Size(24, 19)
		Me.btnLookupBuilding.TabIndex = 63
		'
		'RealtyBrowser
		'
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnEmptyBuilding, Me.txtTheBuilding, Me.btnLookupBuilding})
		Me.Name = "RealtyBrowser"
		Me.Size = New System.Drawing.Size(254, 20)
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents btnLookupBuilding As MRButton
	Friend WithEvents txtTheBuilding As SharedLibrary.eTextBox
	Friend WithEvents btnEmptyBuilding As MRButton

#End Region

End Class
