' A contracts form's handlers for closing and reopening a contract, deleting unpaid payments,
' splitting the contract value into dated payment rows, and preparing contract files. The closed
' state drives editability: CloseOpenCurrentContract sets chkIsClosed, and
' EnableContractFormByIsClosed locks or unlocks the controls to match. DistributePayments builds
' its rows in gPaymentsTable using AddDate for the inclusive period ends. AnyUnPaidPayments and
' DeleteUnpaidPayments both work through the payments grid's DataView, which InitializeDataGrid
' sorts by PayNo. ValidatePaths checks the configured folder and template before
' CreateNewContractFile copies the template.
Imports EvvaDor.mdlShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryAPI
Imports System.IO

Partial Public Class frmContracts
    Inherits EvvaDor.MRForm


    ''' <summary>
    ''' Opens the form on a single contract. The WHERE clause is built with the ctMDB target of
    ''' PrepareValue, while the type lookup uses the default call. The navigator control dbContracts
    ''' is hidden, and the commit buttons are shown.
    ''' </summary>
    Public Sub New(ByVal pContractID As Guid)
        Me.New()
        Try
            With Me
                .dbContracts.WhereClause = " ID = " & PrepareValue(pContractID, SharedLibrary.SharedLibraryData.ConditionTargetEnum.ctMDB)
                .dbContracts.IsInstantCommit = False
                .dbContracts.PerformCloseActions = False
                .ContractType = CType(DLookUp("SELECT Type FROM RDAT0CNT WHERE ID = " & _
                                              PrepareValue(pContractID)), mdlShared.ContractTypesEnum)
                .pnlDialogButtons.Show()
                .btnCommit.Show()
                .btnCommit2.Show()
                .dbContracts.Hide()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub EnableContractFormByIsClosed(ByVal pIsClosed As Boolean)
        ' When updates are not allowed, nothing is changed.
        If Not Me.dbContracts.IsUpdatingAllowed Then Exit Sub
        Try
            Dim vControl As Control
            Dim vControlTypes() As String = New String() {"eTextBox", "eComboBox", "Button"}
            ' Only direct children of tpgContract whose type name exactly matches one of the three
            ' names are toggled, so controls nested in containers keep their state.
            For Each vControl In Me.tpgContract.Controls
                If IsValueIn(vControl.GetType.Name, vControlTypes) Then vControl.Enabled = Not pIsClosed
            Next
            Me.btnPaymentsDistribution.Enabled = Not pIsClosed
            Me.btnOpenReceive.Enabled = Not pIsClosed
            Me.btnDeletePayments.Enabled = Not pIsClosed
            ' The close button stays enabled in both states, because it is also how a closed
            ' contract is reopened.
            Me.btnCloseContract.Enabled = True
            If pIsClosed Then
                Me.btnCloseContract.Text = SwitchStrings("فتح العقد", "Open")
            Else : Me.btnCloseContract.Text = SwitchStrings("إغلاق العقد", "Close")
            End If
            Me.dgPayments.ReadOnly = pIsClosed
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub BrowseContractFile()
        Try
            ' Preselects the current path so the dialog opens on it. The wait cursor is set before
            ' the modal dialog, and the dialog's result is not read here.
            If Me.txtContractFilePath.Text <> "" Then Me.ofdContract.FileName = Me.txtContractFilePath.Text
            Cursor.Current = Cursors.WaitCursor
            Me.ofdContract.ShowDialog()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub CloseOpenCurrentContract(ByVal pClose As Boolean)
        Try
            Dim vMsgResult As MsgBoxResult
            If pClose Then
                ' New or unsaved contracts cannot be closed, so the commit below only ever stores
                ' the closed flag on an already saved record.
                If Me.dbContracts.IsDirty Or Me.dbContracts.CurrentRowView.IsNew Then
                    MsgBoxEx("ينبغي حفظ معلومات العقد قبل إغلاقه", _
                             "Please save the contract first", vbExclamation)
                    Exit Sub
                End If
                Dim vUnpaidPayments As Boolean = AnyUnPaidPayments()
                Dim vNote As String
                If vUnpaidPayments Then
                    vNote = SwitchStrings("هذا العقد له دفعات غير مدفوعة, هل تريد بالتأكيد إغلاقه؟", _
                                                    "The contract has unpaid payments, do you want to close it anyway?")
                Else : vNote = SwitchStrings("هل تريد بالتأكيد إغلاق هذا العقد؟", _
                                                "Do you want to close this contract?")
                End If
                ' The default button is Cancel, so pressing Enter does not close the contract.
                vMsgResult = MsgBoxEx(vNote, vbExclamation + vbOKCancel + vbDefaultButton2)
                If vMsgResult = MsgBoxResult.Ok Then
                    If vUnpaidPayments Then
                        vMsgResult = MsgBoxEx(SwitchStrings("هل تريد حذف الدفعات غير المدفوعة مع سندات القبض التابعة لها؟", _
                                                            "Do you want to delete unpaide payments with its receipts?"), vbExclamation + vbYesNo)
                        ' Answering No keeps the unpaid payments but the contract is still closed.
                        If vMsgResult = MsgBoxResult.Yes Then DeleteUnpaidPayments()
                    End If
                    chkIsClosed.Value = True
                    dbContracts.CommitChanges()
                End If
            Else
                ' Reopening only clears the flag; unlike closing, it does not call CommitChanges.
                If MsgBoxEx("هل تريد بالتأكيد إعادة فتح هذا العقد؟", "Do you want to re-open this contract?", vbExclamation + vbYesNo) = MsgBoxResult.Yes Then
                    chkIsClosed.Value = False
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Function AnyUnPaidPayments() As Boolean
        Try
            Dim vDataRowView As DataRowView
            Dim vRow, vNumRows As Integer
            ' Scans the grid's current DataView, so rows hidden by a filter are not checked. It
            ' returns False for an empty view, and also after an error is reported.
            vNumRows = dgPayments.GridBinder.DataView.Count - 1
            For vRow = 0 To vNumRows
                vDataRowView = dgPayments.GridBinder.DataView(vRow)
                If Not nvBoolean(vDataRowView("IsPaid"), False) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    Private Sub DeleteUnpaidPayments()
        Dim vDataView As DataView = dgPayments.GridBinder.DataView
        Dim vDataRowView As DataRowView
        Dim vRow As Integer
        ' The index advances only past paid rows. Deleting a row drops it from the DataView, so
        ' the next row slides into the same index. Example: [paid, unpaid, unpaid] deletes index 1
        ' twice and stops when Count reaches 1.
        While vRow < vDataView.Count
            vDataRowView = vDataView(vRow)
            If Not nvBoolean(vDataRowView("IsPaid"), False) Then
                If Not IsVoid(vDataRowView("RDAT0RCV_ID")) Then
                    ' The linked receipt is removed from the database at once. The payment row is
                    ' only marked deleted in the table until the contract is committed.
                    RunSql("DELETE FROM RDAT0RCV WHERE ID = " & PrepareValue(vDataRowView("RDAT0RCV_ID")))
                End If
                vDataRowView.Row.Delete()
            Else : vRow += 1
            End If
        End While
    End Sub
    
    Private Sub InitializeDataGrid()
        Try
            With Me.dgPayments
                With .TableStyle.GridColumnStyles
                    ' Paid status and receipt number are shown but cannot be edited in the grid.
                    .Item("IsPaid").ReadOnly = True
                    .Item("BillNo").ReadOnly = True
                End With
                .SetColumnCaption("PayNo", "رقم الدفعة", "Payment No.")
                .SetColumnCaption("PayDate", "تاريخ الاستحقاق", "Payment Due Date")
                .SetColumnCaption("FromDate", "من تاريخ", "From Date")
                .SetColumnCaption("ToDate", "إلى تاريخ", "To Date")
                .SetColumnCaption("IsPaid", "مدفوعة", "Paid")
                .SetColumnCaption("BillNo", "رقم الوصل", "Receipt No.")
                .SetColumnCaption("PayValue", "قيمة الدفعة", "Payment Value")
                .SetColumnCaption("CheckNo", "رقم الشيك", "Check No.")
                .SetColumnCaption("BankName", "اسم البنك", "Bank Name")
                .SetColumnFormat("FromDate", mdlShared.StandardDateFormat)
                .SetColumnFormat("ToDate", mdlShared.StandardDateFormat)
                .SetColumnFormat("PayDate", mdlShared.StandardDateFormat)
                .SetColumnFormat("PayValue", "#.##")
                ' Sorting by PayNo means index-based loops over this view walk the payments in
                ' number order.
                .GridBinder.DataView.Sort = "PayNo"
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Public Function ShowPaymentsDistributionForm() As frmPaymentsDistribution.PaymentsDistributionInfo
        Try
            Dim vPaymentsDistributionForm As New frmPaymentsDistribution(txtFromDate.Text, txtToDate.Text)
            ' If an error occurs, the function's default value is returned instead of the dialog
            ' result.
            Return vPaymentsDistributionForm.ShowDialog(Me.txtFromDate.Text, Me.txtToDate.Text)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Positions in gPaymentsTable are used as payment indexes, so the table is expected to hold
    ''' only the rows added here.
    ''' </summary>
    Private Function DistributePayments(ByVal pPaymentsDistibutionInfo As frmPaymentsDistribution.PaymentsDistributionInfo) As Boolean
        Try
            Dim vContractEndDate As Date = CDate(txtToDate.Text)
            Dim vContractID As Guid = Me.gidID.Value
            Dim vPaymentRow As DataRow
            Dim vPaymentsCount As Integer
            ' The interval is counted in DateUnit. OffsetDays separately shifts each due date.
            Dim vOffsetDays As Integer = pPaymentsDistibutionInfo.PaymentsInterval
            Dim vFromDate As Date = CDate(txtFromDate.Text)
            Dim vPayDate As Date
            Dim vToDate As Date
            Dim vEachPayValue As Double, vDiffValue As Double


            'First: Calculate the number of payments and save them in table gPaymentsTable
            While vFromDate < vContractEndDate
                vPaymentsCount += 1
                vPaymentRow = gPaymentsTable.NewRow
                vToDate = AddDate(vFromDate, vOffsetDays, pPaymentsDistibutionInfo.DateUnit)
                With vPaymentRow
                    .Item("ID") = Guid.NewGuid
                    .Item("RDAT0CNT_ID") = vContractID
                    .Item("PayNo") = vPaymentsCount
                    .Item("FromDate") = vFromDate
                    Select Case pPaymentsDistibutionInfo.PaymentTiming
                        Case frmPaymentsDistribution.PaymentTiming.BegingOfPeriod
                            vPayDate = vFromDate
                        Case frmPaymentsDistribution.PaymentTiming.EndOfPeriod
                            vPayDate = vToDate
                    End Select
                    vPayDate = vPayDate.AddDays(pPaymentsDistibutionInfo.OffsetDays)
                    .Item("PayDate") = vPayDate

                    .Item("ToDate") = vToDate
                End With
                vFromDate = vToDate.AddDays(1)
                gPaymentsTable.Rows.Add(vPaymentRow)
            End While
            ' If the start date is not before the end date, no rows are made and the call still
            ' succeeds.
            If vPaymentsCount = 0 Then Return True
            'frmContracts.DistributePayments: Second: Calculate each payment value and store in gPaymetnsTable
            vEachPayValue = CDbl(txtTheValue.Text) / vPaymentsCount
            vDiffValue = (vEachPayValue - Int(vEachPayValue)) * vPaymentsCount
            vEachPayValue = Int(vEachPayValue)
            vPaymentsCount -= 1
            ' Points at the last row, which takes the remainder and is clamped to the contract
            ' end.
            vPaymentRow = gPaymentsTable.Rows(vPaymentsCount)
            vPaymentRow.Item("ToDate") = vContractEndDate ' To ensure that ToDate = vContractEndDate (and not greater than it in case the user define payments interval that makes @Payments@DeadLine = @ContractEndDate)
            With vPaymentRow
                If CDate(.Item("PayDate")) > vContractEndDate Then .Item("PayDate") = vContractEndDate
            End With
            ' The upper bound is read once before the loop, so every row from 0 to the last is
            ' filled. vPaymentRow still refers to the last row afterwards.
            For vPaymentsCount = 0 To vPaymentsCount
                gPaymentsTable.Rows(vPaymentsCount).Item("PayValue") = vEachPayValue
            Next
            vPaymentRow.Item("PayValue") = Math.Round(vEachPayValue + vDiffValue, 3)
            Return True
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Adds the interval and then subtracts one day, so the result is the inclusive last day of the
    ''' period. Example: 1 Jan plus 3 months gives 31 Mar, and the next period starts on 1 Apr. An
    ''' unlisted unit only subtracts one day.
    ''' </summary>
    Private Function AddDate(ByVal pDate As Date, ByVal pValue As Double, ByVal pDatePart As mdlShared.DatePartsEnum) As Date
        Select Case pDatePart
            Case mdlShared.DatePartsEnum.Year : pDate = pDate.AddYears(pValue)
            Case mdlShared.DatePartsEnum.Month : pDate = pDate.AddMonths(pValue)
            Case mdlShared.DatePartsEnum.Day : pDate = pDate.AddDays(pValue)
        End Select
        Return pDate.AddDays(-1)
    End Function
    Private Function LoadContractFile(ByVal pFileName As String) As Boolean
        Try
            ' RichTextBox.LoadFile with a path expects RTF content. A failure is reported and the
            ' function returns False.
            Me.rtbContract.LoadFile(pFileName)
            Return True
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function ValidatePaths() As Boolean
        'Verifies ContractFilePath and ContractFileTemplate
        ValidatePaths = True
        If MRConstants.ContractFilesPath <> "" Then
            ' The folder must exist (shlwapi's PathIsDirectory is absent under Mono).
            If Not Directory.Exists(MRConstants.ContractFilesPath) Then
                MsgBoxEx("المسار الإفتراضي لحفظ ملفات العقود غير موجود, قد يكون نقل أو تم تغيير اسمه أو حذف, " & _
                         "الرجاء تحديد مسار لملفات العقود", _
                         "You should specify the contract files path", vbExclamation)
                Return False
            End If
        Else
            MsgBoxEx("المسار الإفتراضي لحفظ ملفات العقود غير محدد في الثوابت", _
                    "You should select the default path for contract files in options screen", vbExclamation)
            Return False
        End If
        If MRConstants.ContractTemplateFileName <> "" Then
            If File.Exists(MRConstants.ContractTemplateFileName) = False Then
                MsgBoxEx("ملف قالب العقود غير موجود, قد يكون الملف نقل أو تم تغيير اسمه أو حذف, " & _
                         "الرجاء تحديد ملف كقالب للعقود في الثوابت", _
                         "You should select the leases template file in options screen", vbExclamation)
                Return False
            End If
        Else
            MsgBoxEx("ملف قالب العقود غير محدد في الثوابت", _
                     "The leases template file isn't selected in options screen", vbExclamation)
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns True only when the copy succeeds; declining to replace or any error leaves False.
    ''' </summary>
    Private Function CreateNewContractFile(ByVal pContractTemplatePath As String, ByVal pNewFileName As String) As Boolean
        Dim vResult As MsgBoxResult
        Dim vOverwrite As Boolean = False
TryCopy:
        Try
            ' The first attempt never overwrites, so an existing target raises an IOException and
            ' triggers the replace prompt below.
            File.Copy(pContractTemplatePath, pNewFileName, vOverwrite)
            Return True
        Catch ioEx As IOException
            Dim vWasOverwrite As Boolean = vOverwrite
            ' Reset so that a later attempt never overwrites without asking.
            vOverwrite = False
            ' An IOException whose message contains "process" is treated as the target being open
            ' elsewhere; the user is asked to replace only when the target exists and no overwrite
            ' was tried yet, and any other IOException is reported as it is.
            If InStr(ioEx.Message, "process") > 0 Then
                MsgBoxEx(SwitchStrings("الملف", "Failed to create File:") & vbNewLine & _
                         pNewFileName & vbNewLine & _
                         SwitchStrings("مفتوح حالياً, أغلق الملف أولاً", _
                                       "Because it is currenly open"), _
                         vbExclamation)
            ElseIf vWasOverwrite OrElse Not File.Exists(pNewFileName) Then
                ErrorMessage(ioEx, True)
            Else
                vResult = MsgBoxEx(SwitchStrings("الملف", "File:") & vbNewLine & _
                                   pNewFileName & vbNewLine & _
                                   SwitchStrings("موجود حالياً في المجلد الجهة", "Already exists in the destination folder") & vbNewLine & _
                                   SwitchStrings("هل تريد استبداله؟", "Do you want to replace it?"), vbExclamation + vbYesNo)
                If vResult = MsgBoxResult.Yes Then
                    vOverwrite = True
                    ' Re-enters the Try with overwrite on. If that attempt fails again,
                    ' vWasOverwrite sends the error straight to ErrorMessage without asking a
                    ' second time.
                    GoTo TryCopy
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    
End Class
