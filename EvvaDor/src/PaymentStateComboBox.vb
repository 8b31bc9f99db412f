' Filter drop-down for payment state whose first entry, All, carries DBNull. The list is filled
' only outside the designer.
Option Explicit On
Option Strict On

Imports SharedLibrary
Imports SharedLibrary.mdlSharedId

Public Class PaymentStateComboBox
    Inherits eComboBox
    '=========================================================
    Public Sub New()
        MyBase.new()

        If SLConstants.DesignTime Then
            Exit Sub
        End If

        With Items
            .Add(New ValueItem(DBNull.Value, "الكل", "All"))
            .Add(New ValueItem(-1, "المسددة", "Paid"))
            .Add(New ValueItem(0, "غير المسددة", "Unpaid"))
        End With

        DropDownStyle = ComboBoxStyle.DropDownList

        ' Index 0 needs the items added above, so this line must follow the Add calls. It starts
        ' the box on All.
        SelectedIndex = 0

        CriteriaColumnDataType = SharedLibraryShared.DataTypeEnum.dtNumeric
        ItemsHaveValue = True
    End Sub
End Class
