''' <summary>
''' Form whose only behavior is closing itself when btnOK is clicked.
''' </summary>
Public Class frmAboutFenvoTix

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
