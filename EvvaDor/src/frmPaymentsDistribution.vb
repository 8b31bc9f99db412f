' Collects a payment schedule from a modal dialog: the gap between payments, the date unit, and
' whether each payment falls at the start or end of a period, optionally shifted by a number of
' days. Callers construct the form, call the ShowDialog overload with the contract dates, and read
' back a PaymentsDistributionInfo. The OK handler keeps the dialog open until validation passes.
' The radio-button handler decides whether the offset-days box is editable, and validation checks
' that box only when it is enabled.
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryExceptions
Imports SharedLibrary.SharedLibrary
Imports mdlShared
Imports SharedLibrary.frmGetCriteria
Imports System.ComponentModel


Public Class frmPaymentsDistribution


#Region " Local Variables "
    ''' <summary>
    ''' These dates are filled by the date-range constructor and by the ShowDialog overload before
    ''' the form is shown.
    ''' </summary>
    Private gContractEndDate As Date
    Private gFromDate As Date
    Private gToDate As Date
    Private gBeginContractDate As Date

#End Region

#Region "Public Structures"

    Public Enum PaymentTiming
        BegingOfPeriod
        EndOfPeriod
    End Enum

    ''' <summary>
    ''' Result passed back to the caller. When the dialog is cancelled, only DialogResult is set to
    ''' Cancel and the other fields keep their default of zero.
    ''' </summary>
    Public Structure PaymentsDistributionInfo
        Public DialogResult As DialogResult
        Public PaymentsInterval As Integer
        Public DateUnit As DatePartsEnum
        Public PaymentTiming As PaymentTiming
        Public OffsetDays As Integer
    End Structure
#End Region

#Region "Constructors"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Public Sub New(ByVal pFromDate As Date, ByVal pToDate As Date)
        Me.New()
        Try
            gFromDate = pFromDate
            gToDate = pToDate
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region

#Region "Load Form"
    Public Overloads Function ShowDialog(ByVal pBeginContractDate As Date, ByVal pContractEndDate As Date) As PaymentsDistributionInfo
        Try
            gContractEndDate = pContractEndDate
            gBeginContractDate = pBeginContractDate
            ' The date unit defaults to the second combo item. The index is later cast straight to
            ' DatePartsEnum, so the order of the combo items must match the enum's order.
            cboDateUnit.SelectedIndex = 1

            If MyBase.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim info As PaymentsDistributionInfo
                info.DialogResult = DialogResult
                info.PaymentTiming = GetPaymentTiming()
                info.DateUnit = CType(cboDateUnit.SelectedIndex, DatePartsEnum)
                ' ValidateEntries has already rejected text that is non-numeric, not positive or
                ' beyond the integer range. A fractional entry such as 2.5 passes that check, and
                ' CInt rounds it to 2.
                info.PaymentsInterval = CInt(txtPaymentsInterval.Text)
                info.OffsetDays = GetOffsetDays()
                Return info
            Else
                Return New PaymentsDistributionInfo With {.DialogResult = System.Windows.Forms.DialogResult.Cancel}
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

#End Region


    Private Function GetPaymentTiming() As PaymentTiming
        ' Each of the six timing radios maps to one of two anchors. The before and after variants
        ' differ from the plain ones only through the sign that GetOffsetDays gives the offset.
        If rdoBeginOfPeriod.Checked OrElse rdoBeforeBeginOfPeriod.Checked OrElse rdoAfterBeginOfPeriod.Checked Then
            Return PaymentTiming.BegingOfPeriod
        ElseIf rdoEndOfPeriod.Checked OrElse rdoBeforeEndOfPeriod.Checked OrElse rdoAfterEndOfPeriod.Checked Then
            Return PaymentTiming.EndOfPeriod
        End If
    End Function

    ''' <summary>
    ''' Returns a signed day offset. For example, "Before end of period" with "3" gives -3, and
    ''' "After begin of period" with "3" gives 3. An empty box, or a plain begin or end choice,
    ''' gives 0.
    ''' </summary>
    Private Function GetOffsetDays() As Integer
        If txtPeriodDaysOffset.Text = "" Then
            Return 0
        End If
        If rdoBeforeBeginOfPeriod.Checked OrElse rdoAfterBeginOfPeriod.Checked OrElse rdoBeforeEndOfPeriod.Checked OrElse rdoAfterEndOfPeriod.Checked Then
            Dim offsetDays As Integer = CInt(txtPeriodDaysOffset.Text)
            If rdoBeforeBeginOfPeriod.Checked OrElse rdoBeforeEndOfPeriod.Checked Then
                offsetDays = -1 * offsetDays
            End If
            Return offsetDays
        Else
            Return 0
        End If
    End Function

#Region " Validate Entries "

    Private Function ValidateEntries() As Boolean
        Try
            ValidateEntries = True
            ' Text that is not numeric, not positive or beyond the integer range is rejected
            ' here before CInt parses it on return.
            If txtPaymentsInterval.Text = "" OrElse Not IsNumeric(txtPaymentsInterval.Text) OrElse CDbl(txtPaymentsInterval.Text) <= 0 OrElse CDbl(txtPaymentsInterval.Text) > Integer.MaxValue Then
                MsgBoxEx("يجب تحديد الفترة الزمنية بين كل دفعة وأخرى ", _
                                   "You must enter the period between one payment and other", MsgBoxStyle.Information)
                txtPaymentsInterval.Focus()
                Return False
            End If
            If cboDateUnit.SelectedIndex = -1 Then
                MsgBoxEx("اختر وحدة التاريخ لفترات الدفع", _
                      "You must select date unit", MsgBoxStyle.Information)
                cboDateUnit.Focus()
                cboDateUnit.DroppedDown = True
                Return False
            End If
            If txtPeriodDaysOffset.Enabled Then
                ' A value beyond the integer range makes CInt throw, and the Catch below turns
                ' that into a False result.
                If txtPeriodDaysOffset.Text = "" OrElse Not IsNumeric(txtPeriodDaysOffset.Text) OrElse CInt(txtPeriodDaysOffset.Text) < 0 Then
                    MsgBoxEx("أدخل عدد أيام هامش استحقاق الدفعة", _
                         "Enter margin days for payment due", MsgBoxStyle.Information)
                    txtPeriodDaysOffset.Focus()
                    Return False
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
            Return False
        End Try
    End Function

#End Region

#Region " Validate Logic "

    Private Function ValidateLogic() As Boolean
        Try
            ValidateLogic = True

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
#End Region

#Region " Control Events "

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Resetting to None keeps the modal dialog open when validation fails. Only a successful
        ' check sets OK, which closes the form and lets ShowDialog build the result.
        DialogResult = DialogResult.None
        If ValidateEntries() AndAlso ValidateLogic() Then
            DialogResult = DialogResult.OK
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Wired only to the four offset radios. Picking a plain begin or end option unchecks whichever
    ''' offset radio was selected, and that event then disables the offset label and box.
    ''' </summary>
    Private Sub OffsetDaysRadio_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoBeforeBeginOfPeriod.CheckedChanged, rdoBeforeEndOfPeriod.CheckedChanged, rdoAfterEndOfPeriod.CheckedChanged, rdoAfterBeginOfPeriod.CheckedChanged
        Dim isChecked As Boolean = CType(sender, RadioButton).Checked
        lblPeriodDaysOffset.Enabled = isChecked
        txtPeriodDaysOffset.Enabled = isChecked
    End Sub

End Class
