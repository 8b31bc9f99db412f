''' <summary>
''' The login dialog shown at start and after a change of database. On OK the user named is
''' checked against RCON0USR; a wrong name or password keeps the dialog open. A user who gets in
''' becomes MRConstants.UserName (spelled as stored), with IsAdmin from the row, and is offered
''' again next time through LastLoginUserName. The caller then applies the user's privileges.
''' </summary>
Public Class frmLogin

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtUserName.Text = MRConstants.LastLoginUserName
        If txtUserName.Text <> "" Then Me.ActiveControl = txtPassword
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If Not ValidatePassword(txtUserName.Text, txtPassword.Text) Then
                ' The OK button's DialogResult is OK, so this reset keeps the dialog open for
                ' another try.
                Me.DialogResult = DialogResult.None
                txtPassword.Text = ""
                txtPassword.Focus()
                Exit Sub
            End If

            Dim lUserRow As DataRow = GetUserRow(txtUserName.Text)
            MRConstants.UserName = CStr(lUserRow("UserName"))
            MRConstants.IsAdmin = CBool(lUserRow("IsAdmin"))
            MRConstants.LastLoginUserName = MRConstants.UserName
        Catch ex As Exception
            Me.DialogResult = DialogResult.None
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' True when pUserName names a user whose password is pPassword. A user stored without a
    ''' password (NULL or no bytes) has the empty password. Each refusal tells the user why, so
    ''' callers only keep their dialog open.
    ''' </summary>
    Public Shared Function ValidatePassword(ByVal pUserName As String, ByVal pPassword As String) As Boolean
        Try
            Dim lUserRow As DataRow = GetUserRow(pUserName)
            If lUserRow Is Nothing Then
                MsgBoxEx("اسم المستخدم غير موجود", "There is no user with this name", MsgBoxStyle.Exclamation)
                Return False
            End If

            Dim lStoredPassword As String = ""
            If Not IsDBNull(lUserRow("UserPassword")) Then
                Dim lPasswordBytes As Byte() = CType(lUserRow("UserPassword"), Byte())
                If lPasswordBytes.Length > 0 Then lStoredPassword = DecryptString(lPasswordBytes)
            End If

            ' Nothing and "" compare equal here, so an empty box matches no password.
            If lStoredPassword <> pPassword Then
                MsgBoxEx("كلمة المرور غير صحيحة", "The password is not correct", MsgBoxStyle.Exclamation)
                Return False
            End If

            Return True
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' The user's row (UserName, UserPassword, IsAdmin), or Nothing for an unknown name. The name
    ''' goes to the database as a parameter.
    ''' </summary>
    Private Shared Function GetUserRow(ByVal pUserName As String) As DataRow
        Dim lCommand As New OleDb.OleDbCommand("SELECT UserName, UserPassword, IsAdmin FROM RCON0USR WHERE UserName = ?", _
                SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection)
        Dim lParameter As New OleDb.OleDbParameter("?", OleDb.OleDbType.VarWChar, 0, "UserName")
        lParameter.Value = pUserName & ""
        lCommand.Parameters.Add(lParameter)

        Dim lAdapter As New OleDb.OleDbDataAdapter
        lAdapter.SelectCommand = lCommand
        Dim lUsers As New DataTable
        lAdapter.Fill(lUsers)

        If lUsers.Rows.Count > 0 Then Return lUsers.Rows(0)
        Return Nothing
    End Function

End Class
