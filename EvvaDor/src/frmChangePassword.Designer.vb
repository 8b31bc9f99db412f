Option Strict On
Option Explicit On

Partial Public Class frmChangePassword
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
    Friend WithEvents btnCancel As MRButton
    Friend WithEvents btnOK As MRButton
    Friend WithEvents txtNewPassword As SharedLibrary.eTextBox
    Friend WithEvents txtOldPassword As SharedLibrary.eTextBox
    Friend WithEvents Label2 As SharedLibrary.eControlLabel
    Friend WithEvents txtPasswordConfirmation As SharedLibrary.eTextBox
    Friend WithEvents Label3 As SharedLibrary.eControlLabel
    Friend WithEvents Label4 As SharedLibrary.eControlLabel
    Friend WithEvents lblOldPassword As SharedLibrary.eControlLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnOK = New MRButton()
        Me.btnCancel = New MRButton()
        Me.Label3 = New SharedLibrary.eControlLabel()
        Me.txtNewPassword = New SharedLibrary.eTextBox()
        Me.Label2 = New SharedLibrary.eControlLabel()
        Me.txtOldPassword = New SharedLibrary.eTextBox()
        Me.lblOldPassword = New SharedLibrary.eControlLabel()
        Me.txtPasswordConfirmation = New SharedLibrary.eTextBox()
        Me.Label4 = New SharedLibrary.eControlLabel()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("موافق", "Ok")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(104, 112)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إلغاء الأمر", "Cancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(16, 112)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.Label3.Location = New System.Drawing.Point(0, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(408, 2)
        Me.Label3.TabIndex = 6
        '
        'txtNewPassword
        '
        Me.txtNewPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewPassword.Location = New System.Drawing.Point(14, 40)
        Me.txtNewPassword.Name = "txtNewPassword"
        Me.txtNewPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPassword.Size = New System.Drawing.Size(274, 21)
        Me.txtNewPassword.TabIndex = 1
        Me.txtNewPassword.Text = ""
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("كلمة المرور الجديدة", "New password")
        Me.Label2.Location = New System.Drawing.Point(288, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 18)
        Me.Label2.TabIndex = 5
        '
        'txtOldPassword
        '
        Me.txtOldPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOldPassword.Location = New System.Drawing.Point(14, 8)
        Me.txtOldPassword.Name = "txtOldPassword"
        Me.txtOldPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOldPassword.Size = New System.Drawing.Size(274, 21)
        Me.txtOldPassword.TabIndex = 0
        Me.txtOldPassword.Text = ""
        '
        'lblOldPassword
        '
        Me.lblOldPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOldPassword.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("كلمة المرور الحالية", "Current password")
        Me.lblOldPassword.Location = New System.Drawing.Point(288, 10)
        Me.lblOldPassword.Name = "lblOldPassword"
        Me.lblOldPassword.Size = New System.Drawing.Size(104, 18)
        Me.lblOldPassword.TabIndex = 5
        '
        'txtPasswordConfirmation
        '
        Me.txtPasswordConfirmation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPasswordConfirmation.Location = New System.Drawing.Point(14, 72)
        Me.txtPasswordConfirmation.Name = "txtPasswordConfirmation"
        Me.txtPasswordConfirmation.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswordConfirmation.Size = New System.Drawing.Size(274, 21)
        Me.txtPasswordConfirmation.TabIndex = 2
        Me.txtPasswordConfirmation.Text = ""
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تأكيد الكلمة الجديدة", "Pwd. Confirmation")
        Me.Label4.Location = New System.Drawing.Point(288, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 18)
        Me.Label4.TabIndex = 5
        '
        'frmChangePassword
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تغيير كلمة المرور", "Password")
        Me.ClientSize = New System.Drawing.Size(402, 144)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.txtNewPassword, Me.Label2, Me.btnOK, Me.btnCancel, Me.txtOldPassword, Me.lblOldPassword, Me.txtPasswordConfirmation, Me.Label4})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmChangePassword"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.ResumeLayout(False)

    End Sub

End Class
