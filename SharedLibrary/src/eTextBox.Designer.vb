Partial Class eTextBox
    Inherits System.Windows.Forms.TextBox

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

    End Sub

    Friend WithEvents mnuEqualTo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGreatorOrEqualTo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGreatorThan As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLessOrEqualTo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLessThan As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLikeThisEnded As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLikeThisStarted As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLikeThisSurrounded As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNotEqualTo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNotLikeThisEnded As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNotLikeThisStarted As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNotLikeThisSurrounded As System.Windows.Forms.MenuItem
    Friend WithEvents btnCriteria As System.Windows.Forms.Label
    Friend WithEvents mnuEmpty As System.Windows.Forms.MenuItem
    Friend WithEvents btnCalendar As System.Windows.Forms.Label
    Friend WithEvents cmCriteriaMenu As System.Windows.Forms.ContextMenu
    Private WithEvents mcMain As System.Windows.Forms.MonthCalendar
End Class
