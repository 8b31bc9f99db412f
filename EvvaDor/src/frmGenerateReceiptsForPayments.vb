' Creates receipts in one batch for the payments of a single contract. The constructor stores the
' contract ID. The payment-type radio buttons switch the check fields on or off. OK validates
' those fields before GenerateReceipts runs: it queries the contract's payments and passes each
' row to frmGenerateReceive.GenerateReceive with consecutive receipt numbers and, for checks,
' consecutive check numbers. It then reports how many receipts were created, and if validation
' fails the dialog stays open.
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryData

Partial Public Class frmGenerateReceiptsForPayments
    Inherits SharedLibrary.eForm

    Public Sub New(ByVal pContractID As System.Guid)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set only here, gContractID filters both the payments query and the contract-type lookup
        ' in GenerateReceipts.
        gContractID = pContractID

    End Sub

    Private gContractID As Guid

    ''' <summary>
    ''' Both radio buttons share this handler, so the check and bank fields follow rdoChecks
    ''' whichever button changed. Their Enabled state is also what ValidateEntries tests.
    ''' </summary>
    Private Sub rdoPaymentType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoChecks.CheckedChanged, rdoCash.CheckedChanged
        Dim lEnable As Boolean = rdoChecks.Checked

        txtFirstCheckNo.Enabled = lEnable
        lblFirstCheckNo.Enabled = lEnable
        txtBankName.Enabled = lEnable
        lblBankName.Enabled = lEnable
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidateEntries() Then
            GenerateReceipts()
        Else
            ' Resetting DialogResult to None keeps the form open so the user can correct the
            ' focused field.
            DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Function ValidateEntries() As Boolean
        ' Only enabled fields are validated, so cash payments need neither a check number nor a
        ' bank name.
        If txtFirstCheckNo.Enabled Then
            If txtFirstCheckNo.Text = Nothing Then
                MsgBoxEx("الرجاء إدخال رقم أول شيك", "Please enter first check's No.", MsgBoxStyle.Exclamation)
                txtFirstCheckNo.Focus()
                Return False
            ElseIf Not IsNumeric(txtFirstCheckNo.Text) Then
                MsgBoxEx("الرجاء إدخال قيمة رقمية", "Please enter a numeric value", MsgBoxStyle.Exclamation)
                txtFirstCheckNo.Focus()
                Return False
            End If
        End If

        If txtBankName.Enabled Then
            If txtBankName.Text = Nothing Then
                MsgBoxEx("الرجاء إدخال اسم البنك", "Please enter bank name", MsgBoxStyle.Exclamation)
                txtBankName.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub GenerateReceipts()
        Dim lCriteriaForGeneratedPayments As String
        If rdoGenerateForUnreceiptedPayments.Checked Then
            ' If this option is not chosen the variable stays Nothing, which concatenates as an
            ' empty string, so every payment of the contract is selected.
            lCriteriaForGeneratedPayments = " AND RDAT0RCV_ID IS NULL"
        End If

        'Get payments
        Dim ltblPayments As DataTable = SharedLibraryData.DlookupTable("SELECT * FROM Q_Receipts WHERE RDAT0CNT_ID = " & PrepareValue(gContractID) & " " & lCriteriaForGeneratedPayments)
        Dim lcolPayments As DataRowCollection = ltblPayments.Rows
        ' Holds the last row index rather than the count, so -1 means no rows and the loop runs
        ' from 0 to this value.
        Dim lPaymentsCount As Integer = lcolPayments.Count - 1

        If lPaymentsCount = -1 Then
            MsgBoxEx("لم يتم توليد وصولات لأن كل الدفعات لها وصولات, لاستبدال الوصولات الموجودة اختر '" & _
            rdoGenerateForAllPayments.Text & "'", "No receipts generated because all payments have receipts, if you want to replace the existing receipts choose '" & _
            rdoGenerateForAllPayments.Text & "'", MsgBoxStyle.Information)
            Exit Sub
        End If

        'Get generation options
        Dim lMaxReceiptNo As Integer = GetMaxPlusOne("RDAT0RCV", "BillNo", Nothing, False)
        ' Receipt numbers start at the value GetMaxPlusOne returns and rise by one per generated
        ' receipt; starting at 120, three successful payments get 120, 121 and 122.
        Dim lReceiptNo As Integer = lMaxReceiptNo
        Dim lContractType As ContractTypesEnum = DLookUp("SELECT Type FROM RDAT0CNT WHERE ID = " & PrepareValue(gContractID))

        Dim lCheckNo As Object
        Dim lBankName As Object
        If rdoChecks.Checked Then 'payment by check
            lCheckNo = CInt(txtFirstCheckNo.Text)
            lBankName = txtBankName.Text
        Else 'cash
            lCheckNo = DBNull.Value
            lBankName = DBNull.Value
        End If

        Dim lCountOfGeneratedReceipts As Integer
        Dim lPaymentIndex As Integer
        For lPaymentIndex = 0 To lPaymentsCount
            ' A matching row can only carry a receipt when all payments are chosen. The old
            ' receipt is deleted so that the payment ends up with just the new one.
            'Keep the existing receipt until the new one is generated
            Dim lOldReceiptID As Object = lcolPayments(lPaymentIndex).Item("RDAT0RCV_ID")

            ' Counters advance and the old receipt is deleted only when GenerateReceive returns
            ' True, so a failed payment uses no receipt or check number and the next payment gets
            ' them.
            If frmGenerateReceive.GenerateReceive(lcolPayments(lPaymentIndex), lReceiptNo, lContractType, False, lCheckNo, lBankName) Then
                If Not IsNull(lOldReceiptID) Then
                    RunSql("DELETE FROM RDAT0RCV WHERE ID = " & PrepareValue(lOldReceiptID))
                End If
                If rdoChecks.Checked Then
                    ' With a first check number of 500, successive receipts get checks 500, 501,
                    ' 502.
                    lCheckNo = CInt(lCheckNo) + 1
                End If
                lReceiptNo += 1
                lCountOfGeneratedReceipts += 1
            End If
        Next

        ' The total counts only successful generations, so it can be less than the number of
        ' payments selected.
        If lCountOfGeneratedReceipts = 0 Then
            MsgBoxEx("لم يتم توليد وصولات", "No receipts generated", MsgBoxStyle.Information)
        Else
            MsgBoxEx("تم توليد " & lCountOfGeneratedReceipts & " وصولات بنجاح", "Successfully generated " & lCountOfGeneratedReceipts & " receipts", MsgBoxStyle.Information)
        End If
    End Sub

End Class
