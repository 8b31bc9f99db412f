Partial Public Class frmTemplateParametersInfo
    Inherits SharedLibrary.eForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnClose As SharedLibrary.eButton
    Friend WithEvents btnCpoy As SharedLibrary.eButton
    Friend WithEvents Label1 As SharedLibrary.eControlLabel
    Friend WithEvents dgMain As System.Windows.Forms.DataGrid
    Friend WithEvents cboTemplates As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnClose = New SharedLibrary.eButton
        Me.Label1 = New SharedLibrary.eControlLabel
        Me.cboTemplates = New System.Windows.Forms.ComboBox
        Me.dgMain = New System.Windows.Forms.DataGrid
        Me.btnCpoy = New SharedLibrary.eButton
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إغلاق", "Close")
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClose.Location = New System.Drawing.Point(8, 320)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("نوع القالب", "Template type")
        Me.Label1.Location = New System.Drawing.Point(264, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 2
        '
        'cboTemplates
        '
        Me.cboTemplates.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplates.Items.AddRange(New Object() {New SharedLibrary.eComboBox.ValueItem(CType(0, Object), "عقد الإيجار/البيع", "Lease/Sell Contract"), New SharedLibrary.eComboBox.ValueItem(CType(1, Object), "الوثيقة", "Document"), New SharedLibrary.eComboBox.ValueItem(CType(2, Object), "وصل إيجار", "Rent receipt")})
        Me.cboTemplates.Location = New System.Drawing.Point(136, 8)
        Me.cboTemplates.Name = "cboTemplates"
        Me.cboTemplates.TabIndex = 3
        '
        'dgMain
        '
        Me.dgMain.AlternatingBackColor = System.Drawing.Color.LightSteelBlue
        Me.dgMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgMain.BackColor = System.Drawing.Color.White
        Me.dgMain.CaptionVisible = False
        Me.dgMain.DataMember = ""
        Me.dgMain.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgMain.Location = New System.Drawing.Point(8, 40)
        Me.dgMain.Name = "dgMain"
        Me.dgMain.Size = New System.Drawing.Size(328, 272)
        Me.dgMain.TabIndex = 4
        '
        'btnCpoy
        '
        Me.btnCpoy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCpoy.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("نسخ", "Copy")
        Me.btnCpoy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCpoy.Location = New System.Drawing.Point(88, 320)
        Me.btnCpoy.Name = "btnCpoy"
        Me.btnCpoy.TabIndex = 1
        '
        'frmTemplateParametersInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnClose
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("متحولات القوالب", "Template Parameters")
        Me.ClientSize = New System.Drawing.Size(344, 350)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.dgMain, Me.cboTemplates, Me.Label1, Me.btnClose, Me.btnCpoy})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(352, 384)
        Me.Name = "frmTemplateParametersInfo"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
