''' <summary>
''' A control or form whose shown text comes from a bilingual Caption; eForm rewrites the Text of
''' every such child from its Caption when the language changes.
''' </summary>
Public Interface ICaptionSupport
    Property Caption() As SharedLibraryShared.DualStrings
End Interface
