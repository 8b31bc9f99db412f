Partial Class frmTests
    Inherits SharedLibrary.eForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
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
    Friend WithEvents txtMain As EvvaDor.MRRichTextBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnProperties As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtMain = New EvvaDor.MRRichTextBox
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnProperties = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtMain
        '
        Me.txtMain.AcceptsTab = True
        Me.txtMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtMain.DetectUrls = False
        Me.txtMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtMain.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.txtMain.Location = New System.Drawing.Point(8, 8)
        Me.txtMain.Name = "txtMain"
        Me.txtMain.Size = New System.Drawing.Size(541, 400)
        Me.txtMain.TabIndex = 11
        Me.txtMain.Text = ""
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Location = New System.Drawing.Point(472, 416)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.TabIndex = 12
        Me.btnPrint.Text = "Print"
        '
        'btnProperties
        '
        Me.btnProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProperties.Location = New System.Drawing.Point(392, 416)
        Me.btnProperties.Name = "btnProperties"
        Me.btnProperties.TabIndex = 13
        Me.btnProperties.Text = "Properties"
        '
        'frmTests
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("frmTests", Nothing)
        Me.ClientSize = New System.Drawing.Size(560, 446)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnProperties, Me.btnPrint, Me.txtMain})
        Me.Name = "frmTests"
        Me.ResumeLayout(False)

    End Sub

End Class
