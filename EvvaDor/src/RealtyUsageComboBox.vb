''' <summary>
''' Drop-down list of the realty usages (RCON0USE) that a contract names: the value is the usage
''' ID, the text its name.
''' </summary>
Public Class RealtyUsageComboBox
    Inherits SharedLibrary.eComboBox
    '=====================================================================================

    Public Sub New()
        InitializeOnNew()
    End Sub

    '================================================================
    Private Sub InitializeOnNew()
        Me.RowSource = "SELECT ID, NameA FROM RCON0USE"

        ' The ID column has zero width, so only the name shows while ID stays the value.
        Me.ColumnWidths = "0;100"
        Me.DisplayMember = "NameA"
        Me.ValueMember = "ID"
        Me.DropDownStyle = ComboBoxStyle.DropDownList

    End Sub
    '================================================================
End Class
