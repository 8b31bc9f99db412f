Partial Class eComboBox
    Inherits System.Windows.Forms.ComboBox

#Region " Controls in Control Designer "

    Friend WithEvents lblComboButtonHider As System.Windows.Forms.Label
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
    Friend WithEvents mnuEmpty As System.Windows.Forms.MenuItem
    Friend WithEvents cmCriteriaMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents btnCriteriaMenu As System.Windows.Forms.Label
#End Region

    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblComboButtonHider = New System.Windows.Forms.Label
        Me.mnuEqualTo = New System.Windows.Forms.MenuItem
        Me.mnuGreatorOrEqualTo = New System.Windows.Forms.MenuItem
        Me.mnuGreatorThan = New System.Windows.Forms.MenuItem
        Me.mnuLessOrEqualTo = New System.Windows.Forms.MenuItem
        Me.mnuLessThan = New System.Windows.Forms.MenuItem
        Me.mnuLikeThisEnded = New System.Windows.Forms.MenuItem
        Me.mnuLikeThisStarted = New System.Windows.Forms.MenuItem
        Me.mnuLikeThisSurrounded = New System.Windows.Forms.MenuItem
        Me.mnuNotEqualTo = New System.Windows.Forms.MenuItem
        Me.mnuNotLikeThisEnded = New System.Windows.Forms.MenuItem
        Me.mnuNotLikeThisStarted = New System.Windows.Forms.MenuItem
        Me.mnuNotLikeThisSurrounded = New System.Windows.Forms.MenuItem
        Me.mnuEmpty = New System.Windows.Forms.MenuItem
        Me.cmCriteriaMenu = New System.Windows.Forms.ContextMenu
        Me.btnCriteriaMenu = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblComboButtonHider
        '
        Me.lblComboButtonHider.Location = New System.Drawing.Point(17, 17)
        Me.lblComboButtonHider.Name = "lblComboButtonHider"
        Me.lblComboButtonHider.TabIndex = 0
        Me.lblComboButtonHider.Visible = False
        '
        'mnuEqualTo
        '
        Me.mnuEqualTo.Index = 0
        Me.mnuEqualTo.OwnerDraw = True
        Me.mnuEqualTo.RadioCheck = True
        Me.mnuEqualTo.Text = ""
        '
        'mnuGreatorOrEqualTo
        '
        Me.mnuGreatorOrEqualTo.Index = 1
        Me.mnuGreatorOrEqualTo.OwnerDraw = True
        Me.mnuGreatorOrEqualTo.RadioCheck = True
        Me.mnuGreatorOrEqualTo.Text = ""
        '
        'mnuGreatorThan
        '
        Me.mnuGreatorThan.Index = 2
        Me.mnuGreatorThan.OwnerDraw = True
        Me.mnuGreatorThan.RadioCheck = True
        Me.mnuGreatorThan.Text = ""
        '
        'mnuLessOrEqualTo
        '
        Me.mnuLessOrEqualTo.Index = 3
        Me.mnuLessOrEqualTo.OwnerDraw = True
        Me.mnuLessOrEqualTo.RadioCheck = True
        Me.mnuLessOrEqualTo.Text = ""
        '
        'mnuLessThan
        '
        Me.mnuLessThan.Index = 4
        Me.mnuLessThan.OwnerDraw = True
        Me.mnuLessThan.RadioCheck = True
        Me.mnuLessThan.Text = ""
        '
        'mnuLikeThisEnded
        '
        Me.mnuLikeThisEnded.Index = 5
        Me.mnuLikeThisEnded.OwnerDraw = True
        Me.mnuLikeThisEnded.RadioCheck = True
        Me.mnuLikeThisEnded.Text = ""
        '
        'mnuLikeThisStarted
        '
        Me.mnuLikeThisStarted.Index = 6
        Me.mnuLikeThisStarted.OwnerDraw = True
        Me.mnuLikeThisStarted.Text = ""
        '
        'mnuLikeThisSurrounded
        '
        Me.mnuLikeThisSurrounded.Index = 7
        Me.mnuLikeThisSurrounded.OwnerDraw = True
        Me.mnuLikeThisSurrounded.Text = ""
        '
        'mnuNotEqualTo
        '
        Me.mnuNotEqualTo.Index = 8
        Me.mnuNotEqualTo.OwnerDraw = True
        Me.mnuNotEqualTo.RadioCheck = True
        Me.mnuNotEqualTo.Text = ""
        '
        'mnuNotLikeThisEnded
        '
        Me.mnuNotLikeThisEnded.Index = 9
        Me.mnuNotLikeThisEnded.OwnerDraw = True
        Me.mnuNotLikeThisEnded.RadioCheck = True
        Me.mnuNotLikeThisEnded.Text = ""
        '
        'mnuNotLikeThisStarted
        '
        Me.mnuNotLikeThisStarted.Index = 10
        Me.mnuNotLikeThisStarted.OwnerDraw = True
        Me.mnuNotLikeThisStarted.Text = ""
        '
        'mnuNotLikeThisSurrounded
        '
        Me.mnuNotLikeThisSurrounded.Index = 11
        Me.mnuNotLikeThisSurrounded.OwnerDraw = True
        Me.mnuNotLikeThisSurrounded.Text = ""
        '
        'mnuEmpty
        '
        Me.mnuEmpty.Index = 12
        Me.mnuEmpty.OwnerDraw = True
        Me.mnuEmpty.Text = ""
        '
        'cmCriteriaMenu
        '
        Me.cmCriteriaMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEqualTo, Me.mnuGreatorOrEqualTo, Me.mnuGreatorThan, Me.mnuLessOrEqualTo, Me.mnuLessThan, Me.mnuLikeThisEnded, Me.mnuLikeThisStarted, Me.mnuLikeThisSurrounded, Me.mnuNotEqualTo, Me.mnuNotLikeThisEnded, Me.mnuNotLikeThisStarted, Me.mnuNotLikeThisSurrounded, Me.mnuEmpty})
        '
        'btnCriteriaMenu
        '
        Me.btnCriteriaMenu.BackColor = System.Drawing.SystemColors.Control
        Me.btnCriteriaMenu.Location = New System.Drawing.Point(161, 30)
        Me.btnCriteriaMenu.Name = "btnCriteriaMenu"
        Me.btnCriteriaMenu.TabIndex = 0
        '
        'eComboBox
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblComboButtonHider})
        Me.ResumeLayout(False)

    End Sub

End Class
