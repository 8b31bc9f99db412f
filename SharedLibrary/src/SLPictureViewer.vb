''' <summary>
''' A panel with AutoScroll switched on in its constructor, so scroll bars appear when its contents
''' outgrow it; it also implements IUnmirrorable.
''' </summary>
Public Class SLPictureViewer : Inherits System.Windows.Forms.Panel : Implements IUnmirrorable

    Public Sub New()
        MyBase.New()
        MyBase.AutoScroll = True
    End Sub

End Class
