' Drop-down list of building sites read from RCON0SIT that shows each NameA and carries its ID as
' the selected value.
Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared

Public Class BuildingSitesComboBox
    Inherits eComboBox
    '=====================================================================================

    Public Sub New()
        InitializeOnNew()
    End Sub

    '================================================================
    Private Sub InitializeOnNew()
        Me.RowSource = "SELECT ID, NameA FROM RCON0SIT"

        ' The widths pair with the RowSource columns in order, so ID gets 0 and NameA gets 100.
        Me.ColumnWidths = "0;100"
        Me.DisplayMember = "NameA"
        Me.ValueMember = "ID"
        Me.DropDownStyle = ComboBoxStyle.DropDownList

    End Sub
    '================================================================
End Class
