' Drop-down list of building states read from RCON0BST that shows each NameA and carries its ID as
' the selected value.
Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared

Public Class BuildingStatesComboBox
    Inherits eComboBox
    '=====================================================================================

    Public Sub New()
        InitializeOnNew()
    End Sub

    '================================================================
    Private Sub InitializeOnNew()
        Me.RowSource = "SELECT ID, NameA FROM RCON0BST"

        Me.ColumnWidths = "0;100"
        Me.DisplayMember = "NameA"
        Me.ValueMember = "ID"
        ' DropDownList allows picking only listed rows, so typed text can never stand in for an
        ' ID.
        Me.DropDownStyle = ComboBoxStyle.DropDownList

    End Sub
    '================================================================
End Class
