''' <summary>
''' A button whose text comes from a bilingual Caption: setting Caption stores the DualStrings value
''' and copies its ToString() into Text. Text is updated only when Caption is set, and the
''' overridden Text is hidden from the property grid and from designer serialization.
''' </summary>
Public Class eButton : Inherits System.Windows.Forms.Button : Implements ICaptionSupport

    ' Caption Property Variables
    Private gCaption As SharedLibraryShared.DualStrings

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Interoperability", "CA1404:CallGetLastErrorImmediatelyAfterPInvoke")> _
    Public Property Caption() As SharedLibraryShared.DualStrings Implements ICaptionSupport.Caption
        Get
            Return gCaption
        End Get
        Set(ByVal Value As SharedLibraryShared.DualStrings)
            gCaption = Value
            Me.Text = gCaption.ToString()
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property

End Class
