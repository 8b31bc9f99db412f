' Abstract grid column style whose only addition is a HasButton flag, which is false until set.
' Because the class is MustInherit, the painting and editing members of DataGridColumnStyle must
' still be supplied by subclasses.
Imports System.ComponentModel
Imports SharedLibraryShared

<ToolboxItem(False)> Public MustInherit Class eDataGridColumnStyle
    Inherits DataGridColumnStyle

#Region " Members "
    Private gHasButton As Boolean
#End Region

#Region " Property HasButton "
    Public Property HasButton() As Boolean
        Get
            Return gHasButton
        End Get
        Set(ByVal Value As Boolean)
            gHasButton = Value
        End Set
    End Property
#End Region

#Region " Constructor "

    Public Sub New()

    End Sub
#End Region

End Class
