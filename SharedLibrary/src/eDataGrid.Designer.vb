Partial Class eDataGrid
    Inherits System.Windows.Forms.DataGrid

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents dgbMain As DataGridBinder
    Friend WithEvents mnuRemoveSort As System.Windows.Forms.MenuItem
    Friend WithEvents btnComboButton As System.Windows.Forms.Label
    Friend WithEvents mnuSeparator1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSortDesc As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSortAsc As System.Windows.Forms.MenuItem
    Friend WithEvents cmColumnHeaders As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuResetOperators As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClearHeader As System.Windows.Forms.MenuItem
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Initializer()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgbMain = New DataGridBinder
        Me.cmColumnHeaders = New System.Windows.Forms.ContextMenu
        Me.mnuSortAsc = New System.Windows.Forms.MenuItem
        Me.mnuSortDesc = New System.Windows.Forms.MenuItem
        Me.mnuSeparator1 = New System.Windows.Forms.MenuItem
        Me.mnuRemoveSort = New System.Windows.Forms.MenuItem
        Me.btnComboButton = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'dgbMain
        '
        Me.dgbMain.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgbMain.Name = "dgbMain"
        Me.dgbMain.Visible = False
        '
        'cmColumnHeaders
        '
        Me.cmColumnHeaders.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSortAsc, Me.mnuSortDesc, Me.mnuSeparator1, Me.mnuRemoveSort})
        Me.mnuSortAsc.Index = 0
        Me.mnuSortAsc.RadioCheck = True
        Me.mnuSortDesc.Index = 1
        Me.mnuSortDesc.RadioCheck = True
        Me.mnuSeparator1.Index = 2
        Me.mnuSeparator1.Text = "-"
        Me.mnuRemoveSort.Enabled = False
        Me.mnuRemoveSort.Index = 3
        '
        'btnComboButton
        '
        Me.btnComboButton.BackColor = System.Drawing.SystemColors.Control
        Me.btnComboButton.Image = SharedLibrarySharedComponents.SharedLibraryResourcesManager.DropDownImageList.Images(0)
        Me.btnComboButton.Name = "btnComboButton"
        Me.btnComboButton.Size = New System.Drawing.Size(17, 17)
        Me.btnComboButton.Visible = False
        '
        'eDataGrid
        '
        Me.Controls.Add(Me.dgbMain)
        Me.Controls.Add(Me.btnComboButton)
        Me.ResumeLayout(False)
    End Sub

End Class
