''' <summary>
''' Asks for the name of a tree item: a new floor's name or a new name for an existing item.
''' ShowDialog gives the name typed, trimmed, or Nothing when the user cancels or leaves the box
''' empty.
''' </summary>
Public Class frmRenameTreeItem

    Private gNewName As String

    ''' <summary>
    ''' pText is the current name for a rename, or Nothing for a new item, whose box then starts
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal pText As Object)
        MyBase.New()
        InitializeComponent()

        txtName.Text = SharedLibrary.SharedLibraryData.nvString(pText, "")
        If IsNothing(pText) Then
            Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اسم جديد", "New name")
        End If
    End Sub

    ''' <summary>
    ''' The base ShowDialog disposes the form when it closes, so the name is taken in the OK click,
    ''' while the box still exists.
    ''' </summary>
    Public Shadows Function ShowDialog() As String
        If MyBase.ShowDialog() = DialogResult.OK AndAlso gNewName <> "" Then Return gNewName
        Return Nothing
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        gNewName = txtName.Text.Trim
    End Sub

End Class
