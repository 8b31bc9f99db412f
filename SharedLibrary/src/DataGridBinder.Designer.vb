Partial Class DataGridBinder
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnMoveFirst = New System.Windows.Forms.Button
        Me.btnMovePrevious = New System.Windows.Forms.Button
        Me.btnMoveNext = New System.Windows.Forms.Button
        Me.btnMoveLast = New System.Windows.Forms.Button
        Me.btnAddNew = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnMoveFirst
        '
        Me.btnMoveFirst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveFirst.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnMoveFirst.Location = New System.Drawing.Point(4, 2)
        Me.btnMoveFirst.Name = "btnMoveFirst"
        Me.btnMoveFirst.Size = New System.Drawing.Size(28, 22)
        Me.btnMoveFirst.TabIndex = 0
        Me.btnMoveFirst.Text = "<<"
        '
        'btnMovePrevious
        '
        Me.btnMovePrevious.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMovePrevious.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnMovePrevious.Location = New System.Drawing.Point(36, 2)
        Me.btnMovePrevious.Name = "btnMovePrevious"
        Me.btnMovePrevious.Size = New System.Drawing.Size(28, 22)
        Me.btnMovePrevious.TabIndex = 0
        Me.btnMovePrevious.Text = "<"
        '
        'btnMoveNext
        '
        Me.btnMoveNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveNext.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnMoveNext.Location = New System.Drawing.Point(108, 2)
        Me.btnMoveNext.Name = "btnMoveNext"
        Me.btnMoveNext.Size = New System.Drawing.Size(28, 22)
        Me.btnMoveNext.TabIndex = 0
        Me.btnMoveNext.Text = ">"
        '
        'btnMoveLast
        '
        Me.btnMoveLast.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveLast.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnMoveLast.Location = New System.Drawing.Point(140, 2)
        Me.btnMoveLast.Name = "btnMoveLast"
        Me.btnMoveLast.Size = New System.Drawing.Size(28, 22)
        Me.btnMoveLast.TabIndex = 0
        Me.btnMoveLast.Text = ">>"
        '
        'btnAddNew
        '
        Me.btnAddNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddNew.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnAddNew.Location = New System.Drawing.Point(176, 2)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(28, 22)
        Me.btnAddNew.TabIndex = 0
        Me.btnAddNew.Text = ">+"
        '
        'btnDelete
        '
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnDelete.Location = New System.Drawing.Point(208, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(28, 22)
        Me.btnDelete.TabIndex = 0
        Me.btnDelete.Text = ">×"
        '
        'DataGridBinder
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnMoveFirst, Me.btnMovePrevious, Me.btnMoveNext, Me.btnMoveLast, Me.btnAddNew, Me.btnDelete})
        Me.Name = "DataGridBinder"
        Me.Size = New System.Drawing.Size(240, 24)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnMoveLast As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents btnMoveFirst As System.Windows.Forms.Button
    Friend WithEvents btnMovePrevious As System.Windows.Forms.Button
    Friend WithEvents btnMoveNext As System.Windows.Forms.Button

End Class
