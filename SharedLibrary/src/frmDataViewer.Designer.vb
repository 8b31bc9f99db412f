Partial Class frmDataViewer
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlRadio As System.Windows.Forms.Panel
    Friend WithEvents dgMain As System.Windows.Forms.DataGrid
    Friend WithEvents rdbAdded As System.Windows.Forms.RadioButton
    Friend WithEvents rdbUnChanged As System.Windows.Forms.RadioButton
    Friend WithEvents rdbModified As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDeleted As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAll As System.Windows.Forms.RadioButton
    Friend WithEvents dvMain As System.Data.DataView

    Private components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.dgMain = New System.Windows.Forms.DataGrid
        Me.dvMain = New System.Data.DataView
        Me.rdbAdded = New System.Windows.Forms.RadioButton
        Me.rdbUnChanged = New System.Windows.Forms.RadioButton
        Me.rdbModified = New System.Windows.Forms.RadioButton
        Me.rdbDeleted = New System.Windows.Forms.RadioButton
        Me.rdbAll = New System.Windows.Forms.RadioButton
        Me.pnlRadio = New System.Windows.Forms.Panel
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRadio.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgMain
        '
        Me.dgMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgMain.DataMember = ""
        Me.dgMain.DataSource = Me.dvMain
        Me.dgMain.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgMain.Location = New System.Drawing.Point(14, 32)
        Me.dgMain.Name = "dgMain"
        Me.dgMain.Size = New System.Drawing.Size(412, 296)
        Me.dgMain.TabIndex = 0
        '
        'rdbAdded
        '
        Me.rdbAdded.BackColor = System.Drawing.SystemColors.Control
        Me.rdbAdded.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdbAdded.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbAdded.Location = New System.Drawing.Point(2, 1)
        Me.rdbAdded.Name = "rdbAdded"
        Me.rdbAdded.Size = New System.Drawing.Size(58, 18)
        Me.rdbAdded.TabIndex = 1
        Me.rdbAdded.Text = "Added"
        '
        'rdbUnChanged
        '
        Me.rdbUnChanged.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdbUnChanged.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbUnChanged.Location = New System.Drawing.Point(194, 2)
        Me.rdbUnChanged.Name = "rdbUnChanged"
        Me.rdbUnChanged.Size = New System.Drawing.Size(84, 18)
        Me.rdbUnChanged.TabIndex = 2
        Me.rdbUnChanged.Text = "UnChanged"
        '
        'rdbModified
        '
        Me.rdbModified.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdbModified.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbModified.Location = New System.Drawing.Point(128, 1)
        Me.rdbModified.Name = "rdbModified"
        Me.rdbModified.Size = New System.Drawing.Size(66, 18)
        Me.rdbModified.TabIndex = 3
        Me.rdbModified.Text = "Modified"
        '
        'rdbDeleted
        '
        Me.rdbDeleted.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdbDeleted.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbDeleted.Location = New System.Drawing.Point(62, 2)
        Me.rdbDeleted.Name = "rdbDeleted"
        Me.rdbDeleted.Size = New System.Drawing.Size(66, 18)
        Me.rdbDeleted.TabIndex = 4
        Me.rdbDeleted.Text = "Deleted"
        '
        'rdbAll
        '
        Me.rdbAll.Checked = True
        Me.rdbAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdbAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbAll.Location = New System.Drawing.Point(372, 1)
        Me.rdbAll.Name = "rdbAll"
        Me.rdbAll.Size = New System.Drawing.Size(37, 18)
        Me.rdbAll.TabIndex = 5
        Me.rdbAll.TabStop = True
        Me.rdbAll.Text = "All"
        '
        'pnlRadio
        '
        Me.pnlRadio.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdbAll, Me.rdbModified, Me.rdbDeleted, Me.rdbAdded, Me.rdbUnChanged})
        Me.pnlRadio.Location = New System.Drawing.Point(14, 6)
        Me.pnlRadio.Name = "pnlRadio"
        Me.pnlRadio.Size = New System.Drawing.Size(414, 20)
        Me.pnlRadio.TabIndex = 6
        '
        'frmDataViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(438, 339)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.dgMain, Me.pnlRadio})
        Me.Name = "frmDataViewer"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data Viewer"
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRadio.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
