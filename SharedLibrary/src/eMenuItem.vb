''' <summary>
''' Menu item whose displayed text is driven by a DualStrings caption: setting Caption stores it and
''' copies its ToString into Text. Text is shadowed so that it is hidden from the property grid and
''' not serialized, which leaves Caption as the persisted source of the text.
''' </summary>
Public Class eMenuItem
    Inherits System.Windows.Forms.MenuItem
    Implements ICaptionSupport

    Private gCaption As SharedLibraryShared.DualStrings

    Public Property Caption() As SharedLibraryShared.DualStrings Implements ICaptionSupport.Caption
        Get
            Caption = gCaption
        End Get
        Set(ByVal Value As SharedLibraryShared.DualStrings)
            gCaption = Value
            Text = gCaption.ToString
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibility( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property
End Class
