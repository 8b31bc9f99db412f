Partial Class ResourcesManager
    Inherits System.Windows.Forms.Form

#Region " Components "

    Public WithEvents ilCriteria As System.Windows.Forms.ImageList
    Public WithEvents ilDropDown As System.Windows.Forms.ImageList
    Public WithEvents ilDataBinder As System.Windows.Forms.ImageList
    Public WithEvents epvMainErrorProvider As System.Windows.Forms.ErrorProvider
    Public WithEvents cnnOleMainConnection As OleDb.OleDbConnection
    Friend WithEvents cnnSqlMainConnection As System.Data.SqlClient.SqlConnection

#End Region
#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer
    Private lblNote As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim objResources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ResourcesManager))
        Me.lblNote = New System.Windows.Forms.Label()
        Me.ilCriteria = New System.Windows.Forms.ImageList(Me.components)
        Me.ilDropDown = New System.Windows.Forms.ImageList(Me.components)
        Me.ilDataBinder = New System.Windows.Forms.ImageList(Me.components)
        Me.epvMainErrorProvider = New System.Windows.Forms.ErrorProvider()
        Me.cnnOleMainConnection = New OleDb.OleDbConnection()
        Me.cnnSqlMainConnection = New System.Data.SqlClient.SqlConnection()
        Me.SuspendLayout()
        '
        'lblNote
        '
        Me.lblNote.Location = New System.Drawing.Point(8, 10)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(308, 64)
        Me.lblNote.TabIndex = 0
        Me.lblNote.Text = "Note : The ResourcesManager is not intended to be used as other forms, the only r" & _
        "eason to make it a form is to seplify the editing of ImageLists and menus..., On" & _
        "ce Menus and ImageLists can't be edited inside a Component."
        '
        'ilCriteria
        '
        Me.ilCriteria.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilCriteria.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilCriteria.ImageStream = CType(objResources.GetObject("ilCriteria.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilCriteria.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'ilDropDown
        '
        Me.ilDropDown.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilDropDown.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilDropDown.ImageStream = CType(objResources.GetObject("ilDropDown.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilDropDown.TransparentColor = System.Drawing.Color.Transparent
        '
        'ilDataBinder
        '
        Me.ilDataBinder.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilDataBinder.ImageSize = New System.Drawing.Size(19, 18)
        Me.ilDataBinder.ImageStream = CType(objResources.GetObject("ilDataBinder.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilDataBinder.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'epvMainErrorProvider
        '
        Me.epvMainErrorProvider.DataMember = Nothing
        '
        'cnnOleMainConnection
        '
        Me.cnnOleMainConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Password=;User ID=Admin;Data Source=;Mode=Share " & _
        "Deny None;Extended Properties="""";Jet OLEDB:System database="""";Jet OLEDB:Registry" & _
        " Path="""";Jet OLEDB:Database Password=<database-password>;Jet OLEDB:Engine Type=5;Jet OLEDB:Dat" & _
        "abase Locking Mode=1;Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Global Bulk Tr" & _
        "ansactions=1;Jet OLEDB:New Database Password="""";Jet OLEDB:Create System Database=" & _
        "False;Jet OLEDB:Encrypt Database=False;Jet OLEDB:Don't Copy Locale on Compact=Fal" & _
        "se;Jet OLEDB:Compact Without Replica Repair=False;Jet OLEDB:SFP=False"
        '
        'cnnSqlMainConnection
        '
        Me.cnnSqlMainConnection.ConnectionString = "data source=dbserver.example;initial catalog=Emp2000;persist security info=False;user id=" & _
        "sa;workstation id=workstation.example;packet size=4096"
        '
        'ResourcesManager
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(324, 154)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblNote})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ResourcesManager"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
