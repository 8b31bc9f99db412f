''' <summary>
''' Marks a control that eForm leaves unmirrored when it lays the form out right to left.
''' </summary>
Public Interface IUnmirrorable
End Interface
