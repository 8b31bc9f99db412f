Partial Public Class frmAccountStatment
    Inherits SharedLibrary.eForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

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
    Friend WithEvents lblAgent As SharedLibrary.eControlLabel
    Friend WithEvents cboAgent As SharedLibrary.eComboBox
    Friend WithEvents lblFromDate As SharedLibrary.eControlLabel
    Friend WithEvents txtFromDate As DateBox
    Friend WithEvents lblToDate As SharedLibrary.eControlLabel
    Friend WithEvents txtToDate As DateBox
    Friend WithEvents lblSeparator As SharedLibrary.eControlLabel
    Friend WithEvents btnPreview As MRButton
    Friend WithEvents btnClose As MRButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblAgent = New SharedLibrary.eControlLabel()
        Me.cboAgent = New SharedLibrary.eComboBox()
        Me.lblFromDate = New SharedLibrary.eControlLabel()
        Me.txtFromDate = New EvvaDor.DateBox()
        Me.lblToDate = New SharedLibrary.eControlLabel()
        Me.txtToDate = New EvvaDor.DateBox()
        Me.lblSeparator = New SharedLibrary.eControlLabel()
        Me.btnPreview = New EvvaDor.MRButton()
        Me.btnClose = New EvvaDor.MRButton()
        Me.SuspendLayout()
        '
        'lblAgent
        '
        Me.lblAgent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAgent.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
        Me.lblAgent.Location = New System.Drawing.Point(296, 14)
        Me.lblAgent.Name = "lblAgent"
        Me.lblAgent.Size = New System.Drawing.Size(64, 16)
        Me.lblAgent.TabIndex = 5
        '
        'cboAgent
        '
        Me.cboAgent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAgent.ColumnWidths = "0;30;200"
        Me.cboAgent.DisplayMember = "NameA"
        Me.cboAgent.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgent.Location = New System.Drawing.Point(16, 12)
        Me.cboAgent.Name = "cboAgent"
        Me.cboAgent.RowSource = "SELECT ID, Code, NameA FROM RCON0AGN WHERE IsOwner = 0 AND IsSpendDestination = 0 ORDER BY NameA"
        Me.cboAgent.Size = New System.Drawing.Size(272, 22)
        Me.cboAgent.TabIndex = 0
        Me.cboAgent.ValueMember = "ID"
        '
        'lblFromDate
        '
        Me.lblFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFromDate.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("من تاريخ", "From date")
        Me.lblFromDate.Location = New System.Drawing.Point(296, 46)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(64, 16)
        Me.lblFromDate.TabIndex = 6
        '
        'txtFromDate
        '
        Me.txtFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFromDate.Location = New System.Drawing.Point(184, 44)
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.Size = New System.Drawing.Size(104, 21)
        Me.txtFromDate.TabIndex = 1
        Me.txtFromDate.Text = ""
        '
        'lblToDate
        '
        Me.lblToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblToDate.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلى تاريخ", "To date")
        Me.lblToDate.Location = New System.Drawing.Point(120, 46)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(56, 16)
        Me.lblToDate.TabIndex = 7
        '
        'txtToDate
        '
        Me.txtToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToDate.Location = New System.Drawing.Point(16, 44)
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.Size = New System.Drawing.Size(104, 21)
        Me.txtToDate.TabIndex = 2
        Me.txtToDate.Text = ""
        '
        'lblSeparator
        '
        Me.lblSeparator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSeparator.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeparator.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblSeparator.Location = New System.Drawing.Point(0, 78)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New System.Drawing.Size(376, 2)
        Me.lblSeparator.TabIndex = 8
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPreview.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("معاينة", "Preview")
        Me.btnPreview.Location = New System.Drawing.Point(192, 88)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.TabIndex = 3
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnClose.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إغلاق", "Close")
        Me.btnClose.Location = New System.Drawing.Point(104, 88)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 4
        '
        'frmAccountStatment
        '
        Me.AcceptButton = Me.btnPreview
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnClose
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("كشف حساب", "Account Statment")
        Me.ClientSize = New System.Drawing.Size(370, 120)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblSeparator, Me.cboAgent, Me.lblAgent, Me.txtFromDate, Me.lblFromDate, Me.txtToDate, Me.lblToDate, Me.btnPreview, Me.btnClose})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmAccountStatment"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
