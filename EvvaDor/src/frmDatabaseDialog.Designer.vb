#Region " Imports "

Option Explicit On
Option Strict On

#End Region

Partial Class frmDatabaseDialog
    Inherits SharedLibrary.eForm

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblPicture = New System.Windows.Forms.Label
        Me.btnCreateNewDatabase = New MRButton
        Me.btnConnectToDatabase = New MRButton
        Me.btnExitApplication = New MRButton
        Me.lblMessage = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblPicture
        '
        Me.lblPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPicture.Location = New System.Drawing.Point(328, 8)
        Me.lblPicture.Name = "lblPicture"
        Me.lblPicture.Size = New System.Drawing.Size(32, 32)
        Me.lblPicture.TabIndex = 0
        '
        'btnCreateNewDatabase
        '
        Me.btnCreateNewDatabase.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCreateNewDatabase.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.btnCreateNewDatabase.Location = New System.Drawing.Point(248, 176)
        Me.btnCreateNewDatabase.Name = "btnCreateNewDatabase"
        Me.btnCreateNewDatabase.Size = New System.Drawing.Size(112, 23)
        Me.btnCreateNewDatabase.TabIndex = 0
        '
        'btnConnectToDatabase
        '
        Me.btnConnectToDatabase.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnConnectToDatabase.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("ارتباط بقاعدة موجودة", "Connect to Database")
        Me.btnConnectToDatabase.Location = New System.Drawing.Point(128, 176)
        Me.btnConnectToDatabase.Name = "btnConnectToDatabase"
        Me.btnConnectToDatabase.Size = New System.Drawing.Size(112, 23)
        Me.btnConnectToDatabase.TabIndex = 1
        '
        'btnExitApplication
        '
        Me.btnExitApplication.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnExitApplication.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("إغلاق البرنامج", "Exit Application")
        Me.btnExitApplication.Location = New System.Drawing.Point(8, 176)
        Me.btnExitApplication.Name = "btnExitApplication"
        Me.btnExitApplication.Size = New System.Drawing.Size(112, 23)
        Me.btnExitApplication.TabIndex = 2
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblMessage.Location = New System.Drawing.Point(8, 8)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(312, 160)
        Me.lblMessage.TabIndex = 2
        '
        'frmDatabaseDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(370, 210)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMessage, Me.btnCreateNewDatabase, Me.lblPicture, Me.btnConnectToDatabase, Me.btnExitApplication})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabaseDialog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents btnCreateNewDatabase As MRButton
    Friend WithEvents btnConnectToDatabase As MRButton
    Friend WithEvents btnExitApplication As MRButton
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblPicture As System.Windows.Forms.Label

End Class
