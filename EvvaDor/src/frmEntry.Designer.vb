Partial Public Class frmEntry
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
    Friend WithEvents txtMain As SharedLibrary.eTextBox
    Friend WithEvents lblMain As SharedLibrary.eControlLabel
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents dbMain As SharedLibrary.DataBinder
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEntry))
        Me.dbMain = New SharedLibrary.DataBinder
        Me.lblMain = New SharedLibrary.eControlLabel
        Me.txtMain = New SharedLibrary.eTextBox
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'dbMain
        '
        Me.dbMain.ContainerForm = Me
        Me.dbMain.DisplaySearch = False
        Me.dbMain.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dbMain.Location = New System.Drawing.Point(0, 92)
        Me.dbMain.Name = "dbMain"
        Me.dbMain.Size = New System.Drawing.Size(394, 28)
        Me.dbMain.TabIndex = 0
        Me.dbMain.TabStop = False
        '
        'lblMain
        '
        Me.lblMain.Caption = New SharedLibrary.SharedLibraryShared.DualStrings(Nothing, Nothing)
        Me.lblMain.Location = New System.Drawing.Point(312, 36)
        Me.lblMain.Name = "lblMain"
        Me.lblMain.Size = New System.Drawing.Size(66, 16)
        Me.lblMain.TabIndex = 1
        '
        'txtMain
        '
        Me.txtMain.BoundColumnName = "NameA"
        Me.txtMain.DataBinder = Me.dbMain
        Me.txtMain.Location = New System.Drawing.Point(48, 32)
        Me.txtMain.Name = "txtMain"
        Me.txtMain.Size = New System.Drawing.Size(256, 21)
        Me.txtMain.TabIndex = 2
        Me.txtMain.Text = ""
        '
        'ilMain
        '
        Me.ilMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilMain.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmEntry
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(394, 120)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtMain, Me.lblMain, Me.dbMain})
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEntry"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
