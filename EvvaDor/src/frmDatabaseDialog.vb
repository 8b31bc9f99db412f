' Shows a modal message dialog about the database and offers three ways forward: exit the process,
' create or upgrade a database, or connect to an existing one. The shared ShowDialog builds a new
' instance, fills in the message, style and upgrade mode, and then shows it. Each database button
' opens frmDatabase modally, and this dialog closes only when that form returns OK. OnClosing
' cancels every close request unless CloseInternally has raised gClosedInternally, so the window
' frame cannot dismiss the dialog.
#Region " Imports "

Option Explicit On
Option Strict On

#End Region

Partial Public Class frmDatabaseDialog

    'Declare Here Any Global Variables or Constant
    Private Declare Function DestroyWindow Lib "user32.dll" (ByVal hwnd As Integer) As Integer

    ''' <summary>
    ''' This flag is True only while CloseInternally runs. At every other moment OnClosing cancels
    ''' the close.
    ''' </summary>
    Private gClosedInternally As Boolean
    ''' <summary>
    ''' lblPicture_Paint reads this style. Only Critical and Information draw an icon, and any other
    ''' style leaves the picture empty.
    ''' </summary>
    Private gMessageStyle As MsgBoxStyle
    ''' <summary>
    ''' This flag sets the caption of btnCreateNewDatabase and is passed on to every frmDatabase
    ''' this dialog opens.
    ''' </summary>
    Private gUpgrade As Boolean

#Region " Constructor "

    'Must not be creatable
    Private Sub New()
        MyBase.New()
        Me.InitializeComponent()

        Me.Caption = SharedLibrary.SLConstants.ApplicationTitle
    End Sub

    ''' <summary>
    ''' The private constructor makes this the way to get the dialog. It calls the inherited
    ''' parameterless ShowDialog, so the dialog has no owner window.
    ''' </summary>
    Public Shared Overloads Function ShowDialog(ByVal pMessage As String, ByVal pStyle As MsgBoxStyle, ByVal pUpgrade As Boolean) As DialogResult
        Dim lDialog As New frmDatabaseDialog

        With lDialog
            .lblMessage.Text = pMessage

            .gMessageStyle = pStyle

            .gUpgrade = pUpgrade
            ' Captions are DualStrings pairs, with the Arabic text first and the English second.
            If pUpgrade = True Then
                .btnCreateNewDatabase.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("تحديث قاعدة البيانات", "Upgrade Database")
            Else
                .btnCreateNewDatabase.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إنشاء قاعدة جديدة", "Create New Database")
            End If
        End With

        ShowDialog = lDialog.ShowDialog()
    End Function

#End Region

#Region " Event Procedures "

#Region " Private "

    Private Sub btnExitApplication_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExitApplication.Click
        Me.CloseInternally()

        ' The process is killed right after the dialog closes, so no later shutdown code in this
        ' process runs.
        Process.GetCurrentProcess.Kill()
    End Sub

    Private Sub btnCreateNewDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateNewDatabase.Click
        Me.ShowDatabaseForm(frmDatabase.DatabaseFormModesEnum.CreateNew)
    End Sub

    Private Sub btnConnectToDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnectToDatabase.Click
        Me.ShowDatabaseForm(frmDatabase.DatabaseFormModesEnum.ConnectToExisting)
    End Sub

#End Region

#End Region

#Region " Methods "

#Region " Private "

#Region " CloseInternally "

    Private Sub CloseInternally()
        Me.gClosedInternally = True

        Me.Hide()
        ' The flag is raised only around this call so that OnClosing lets the close through, then
        ' lowered so later close requests are cancelled again.
        ' Closed rather than destroyed through user32 (none under Mono): a hidden, undestroyed
        ' dialog left the main window disabled.
        Me.Close()

        Me.gClosedInternally = False
    End Sub

#End Region

#Region " ShowDatabaseForm "

    Private Sub ShowDatabaseForm(ByVal pOpenMode As frmDatabase.DatabaseFormModesEnum)

        Dim lDatabaseForm As New frmDatabase(pOpenMode, Me.gUpgrade)

        ' Any result other than OK leaves this dialog open so the user can make another choice.
        Dim lDialogResult As DialogResult = lDatabaseForm.ShowDialog(Me)
        If lDialogResult = DialogResult.OK Then
            Me.CloseInternally()
        End If

    End Sub

#End Region

#Region " OnCloseing - DialogDatabase Specific "

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        'Only closable from within instance
        If Me.gClosedInternally = False Then e.Cancel = True

        ' The base call still raises the Closing event, and its handlers see Cancel already set.
        MyBase.OnClosing(e)

    End Sub

#End Region

#End Region

#End Region

#Region "lblPicture"

    Private Sub lblPicture_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblPicture.Paint
        Dim IconToDraw As System.Drawing.Icon = Nothing

        ' For example, Critical draws the system Error icon at the label's top-left corner.
        Select Case Me.gMessageStyle
            Case Microsoft.VisualBasic.MsgBoxStyle.Critical
                IconToDraw = System.Drawing.SystemIcons.Error
            Case Microsoft.VisualBasic.MsgBoxStyle.Information
                IconToDraw = System.Drawing.SystemIcons.Information
        End Select

        If IconToDraw IsNot Nothing Then
            e.Graphics.DrawIcon(IconToDraw, 0, 0)
        End If

    End Sub

#End Region

End Class
