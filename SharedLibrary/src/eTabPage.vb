' A tab page whose label follows a DualStrings caption: assigning Caption stores it and writes its
' ToString into the base Text.
Imports System.Windows.Forms

Public Class eTabPage
    Inherits TabPage
    Implements ICaptionSupport
#Region "Caption"
    Private gCaption As SharedLibraryShared.DualStrings
    Public Property Caption() As SharedLibraryShared.DualStrings Implements ICaptionSupport.Caption
        Get
            Return gCaption
        End Get
        Set(ByVal value As SharedLibraryShared.DualStrings)
            gCaption = value
            ' Assigning Text directly later changes the label but not gCaption, so the two can
            ' differ.
            MyBase.Text = gCaption.ToString
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Text is hidden from the property grid and not written into designer code.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property

End Class
