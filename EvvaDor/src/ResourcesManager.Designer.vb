Option Explicit On 
Option Strict On

Partial Class ResourcesManager
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    Private lblNote As SharedLibrary.eControlLabel
    Private Sub InitializeComponent()
        Me.lblNote = New SharedLibrary.eControlLabel
        Me.SuspendLayout()
        '
        'lblNote
        '
        Me.lblNote.Location = New System.Drawing.Point(8, 10)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(308, 64)
        Me.lblNote.TabIndex = 0
        Me.lblNote.Text = "Note : The ResourcesManager is not intended to be used as other forms, the only r" & _
        "eason to make it a form is to seplify the editing of ImageLists and menus..., On" & _
        "ce Menus and ImageLists can't be edited inside a Component."
        '
        'ResourcesManager
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(326, 124)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblNote})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ResourcesManager"
        Me.ResumeLayout(False)
    End Sub
End Class
