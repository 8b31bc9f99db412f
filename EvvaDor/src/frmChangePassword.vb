' Lets the signed-in user change their password: the OK handler keeps the dialog open unless the
' old password passes the login check and the new one matches its confirmation, then saves it.
Option Explicit On
Option Strict On

Public Class frmChangePassword
#Region " Windows Form Designer generated code "

#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not ValidatePassword() Then
            ' Resetting DialogResult to None keeps the form open, so the user can correct the
            ' entries.
            Me.DialogResult = DialogResult.None
        Else
            Call SetUserPassword(MRConstants.UserName, txtNewPassword.Text)
        End If
    End Sub

    Private Function ValidatePassword() As Boolean
        ' A wrong old password ends validation before the two new entries are compared.
        If Not frmLogin.ValidatePassword(MRConstants.UserName, txtOldPassword.Text) Then
            Return False
        End If

        If txtNewPassword.Text <> txtPasswordConfirmation.Text Then
            Call MsgBoxEx("كلمة المرور الجديدة لا تطابق تأكيد الكلمة", "The new password and the confirmed one are not the same", MsgBoxStyle.Exclamation)
            Return False
        End If

        Return True
    End Function

End Class
