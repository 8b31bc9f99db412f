Partial Public Class frmImageViewer
    Inherits SharedLibrary.eForm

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
    Friend WithEvents pnlImage As SharedLibrary.SLPictureViewer
    Friend WithEvents picImage As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlImage = New SharedLibrary.SLPictureViewer()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.pnlImage.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlImage
        '
        Me.pnlImage.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.pnlImage.Controls.Add(Me.picImage)
        Me.pnlImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImage.Location = New System.Drawing.Point(0, 0)
        Me.pnlImage.Name = "pnlImage"
        Me.pnlImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnlImage.Size = New System.Drawing.Size(632, 453)
        Me.pnlImage.TabIndex = 0
        '
        'picImage
        '
        Me.picImage.Location = New System.Drawing.Point(0, 0)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(100, 100)
        Me.picImage.TabIndex = 0
        Me.picImage.TabStop = False
        '
        'frmImageViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("عرض الصورة", "Image Viewer")
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.Controls.Add(Me.pnlImage)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmImageViewer"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlImage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
