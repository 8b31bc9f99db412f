''' <summary>
''' Writes a small fixed XML file to the root of the C drive, then loads it back into an XmlDocument
''' and looks up its root element by tag name.
''' </summary>
Public Class frmTests

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Dim gTop As Integer

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim xml As New System.Xml.XmlTextWriter("C:\Test.xml", System.Text.Encoding.UTF8)
        xml.WriteStartDocument()
        xml.WriteStartElement("StartElement")
        ' Attributes must be written before any child content; writing them after
        ' WriteElementString would throw InvalidOperationException.
        xml.WriteAttributeString("AttributeString1", "AttributeString1Value")
        xml.WriteAttributeString("AttributeString2", "AttributeString2Value")
        xml.WriteElementString("ElementString1", "ElementString1Value")
        xml.WriteElementString("ElementString2", "ElementString2Value")
        xml.WriteComment("Comment")
        xml.WriteString("String")
        xml.WriteEndElement()
        xml.WriteEndDocument()
        ' Close flushes and releases the file so that Load reads the complete document.
        xml.Close()
        Dim doc = New System.Xml.XmlDocument()
        ' With no resolver, Load does not fetch external DTDs or entities.
        doc.XmlResolver = Nothing
        doc.Load("C:\Test.xml")
        Dim nodeList = doc.GetElementsByTagName("StartElement")
    End Sub
End Class
