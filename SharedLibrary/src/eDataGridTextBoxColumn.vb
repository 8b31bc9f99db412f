' Declares a text-box grid column subclass that adds nothing to its base.
Imports SharedLibraryShared

Public Class eDataGridTextBoxColumn
    Inherits DataGridTextBoxColumn

End Class
