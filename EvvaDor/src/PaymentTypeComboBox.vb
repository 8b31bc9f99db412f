' Filter drop-down for payment type that offers All (DBNull), cash and check. The cash and check
' values come from frmReceiveSpend.PaymentTypesEnum and are compared as numbers.
Option Explicit On
Option Strict On

Imports SharedLibrary
Imports SharedLibrary.mdlSharedId

Public Class PaymentTypeComboBox
    Inherits eComboBox
    '=========================================================
    Public Sub New()
        MyBase.New()

        ' In the designer the constructor stops here, so the list stays empty and no entries reach
        ' designer-written code.
        If SLConstants.DesignTime Then
            Exit Sub
        End If

        With Items
            .Add(New ValueItem(DBNull.Value, "الكل", "All"))
            .Add(New ValueItem(frmReceiveSpend.PaymentTypesEnum.Cash, "نقداً", "Cash"))
            .Add(New ValueItem(frmReceiveSpend.PaymentTypesEnum.Check, "شيك", "Check"))
        End With

        DropDownStyle = ComboBoxStyle.DropDownList

        SelectedIndex = 0

        CriteriaColumnDataType = SharedLibraryShared.DataTypeEnum.dtNumeric
        ItemsHaveValue = True
    End Sub
End Class
