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

End Class
