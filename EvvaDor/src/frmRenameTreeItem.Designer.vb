Partial Public Class frmRenameTreeItem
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
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents btnOK As MRButton
    Friend WithEvents txtName As SharedLibrary.eTextBox
    Friend WithEvents lblName As SharedLibrary.eControlLabel
    Friend WithEvents lblSeparator As SharedLibrary.eControlLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnOK = New MRButton()
        Me.btnCancel = New MRButton()
        Me.txtName = New SharedLibrary.eTextBox()
        Me.lblName = New SharedLibrary.eControlLabel()
        Me.lblSeparator = New SharedLibrary.eControlLabel()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "Ok")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(152, 56)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(64, 56)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 2
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(14, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(218, 21)
        Me.txtName.TabIndex = 0
        Me.txtName.Text = ""
        '
        'lblName
        '
        Me.lblName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblName.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الاسم", "Name")
        Me.lblName.Location = New System.Drawing.Point(236, 14)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(56, 18)
        Me.lblName.TabIndex = 3
        '
        'lblSeparator
        '
        Me.lblSeparator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSeparator.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeparator.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblSeparator.Location = New System.Drawing.Point(0, 46)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New System.Drawing.Size(304, 2)
        Me.lblSeparator.TabIndex = 4
        '
        'frmRenameTreeItem
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إعادة تسمية", "Rename")
        Me.ClientSize = New System.Drawing.Size(302, 88)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblSeparator, Me.txtName, Me.lblName, Me.btnOK, Me.btnCancel})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRenameTreeItem"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
