Option Strict On
Option Explicit On

Imports SharedLibrary.eForm.eFormShowModePublicEnum
Imports SharedLibrary.SharedLibraryShared

Partial Public Class frmGeneralInfo

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Initialize()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the full path of the running executable, so staff can see where the program file
    ''' is installed.
    ''' </summary>
    Private Sub Initialize()
        Me.txtApplicationFileName.Text = System.Windows.Forms.Application.ExecutablePath
    End Sub
End Class
