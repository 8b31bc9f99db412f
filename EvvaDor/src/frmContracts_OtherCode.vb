' Holds the contract form's helper logic: date and payment validation, contract numbering and file
' naming, contract lookup, and the commit hook. Before a commit, entries and payments are
' validated, and then each changed payment copies its check number and bank name onto its linked
' receipt. The agent picture loads only when its tab is shown, either from a stored path or from
' bytes written to a temporary file, and a static agent ID prevents reloading for the same agent.
' Date and value edits recompute the period and monthly fees, and the open mode together with the
' contract type picks the lookup filter and the form type.
#Region "Imports"

Imports OleDb
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryConstants
Imports SharedLibrary.SharedLibraryGraphicsLibrary
Imports CrystalDecisions.Shared
Imports System.IO

#End Region

Partial Public Class frmContracts
    Inherits MRForm

#Region "Class Members"

#End Region

#Region "Methods"

#Region "Data Validation"

    ''' <summary>
    ''' End date is required only when pValidateToDateExistance is set. Whenever an end date is
    ''' entered, it must be a date strictly after the start date, so equal dates are rejected.
    ''' </summary>
    Private Function ValidateFromToDate(ByVal pValidateToDateExistance As Boolean) As Boolean
        Try
            ' The result starts as True, so the function only yields False from an explicit Return
            ' False after a failed check; each failure also moves focus to the offending text box.
            ValidateFromToDate = True

            'First check that start of rent date is entered
            If txtFromDate.Text = "" Then
                MsgBoxEx("يجب إدخال تاريخ بدء العقد", "Please enter start date", MsgBoxStyle.Exclamation)
                txtFromDate.Focus()
                Return False
            End If

            ' IsDate parses using the current culture, so a text that passes here is also accepted
            ' by the CDate comparison further down.
            If Not IsDate(txtFromDate.Text) Then
                MsgBoxEx("القيمة المحددة كتاريخ بداية للعقد لا تمثل تاريخاً", "Invalid date", MsgBoxStyle.Exclamation)
                txtFromDate.Focus()
                Return False
            End If

            If pValidateToDateExistance Then
                If txtToDate.Text = "" Then
                    MsgBoxEx("يجب تحديد تاريخ نهاية العقد", "You should specify contract's end date", MsgBoxStyle.Exclamation)
                    txtToDate.Focus()
                    Return False
                End If
            End If

            ' Even when the end date is optional, any text typed into it must still be a valid
            ' date and must follow the start date.
            If txtToDate.Text <> "" Then
                If Not IsDate(txtToDate.Text) Then
                    MsgBoxEx("القيمة المحددة كتاريخ لنهاية العقد لا تمثل تاريخاً", "Invalid date", MsgBoxStyle.Exclamation)
                    txtToDate.Focus()
                    Return False
                End If

                ' A start of 1/1 with an end of 1/1 fails here, and so does any end date earlier
                ' than the start; an end of 1/2 passes.
                If CDate(txtToDate.Text) <= CDate(txtFromDate.Text) Then
                    MsgBoxEx("تاريخ نهاية العقد يجب أن يكون أكبر من تاريخ بدايته", "End date must bigger than start date", MsgBoxStyle.Exclamation)
                    txtToDate.Focus()
                    Return False
                End If
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Sub GenerateNewContractNo(ByVal pNewRow As DataRowView)
        Try
            ' The new number is whatever GetMaxPlusOne returns for the ContractNo column of
            ' RDAT0CNT, written straight into the new row before it is bound.
            pNewRow.Item("ContractNo") = GetMaxPlusOne("RDAT0CNT", "ContractNo", Nothing, True)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Function BuildContractFileName(ByVal pAgentName As String, ByVal pBuildingName As String, ByVal pContractNo As String) As String
        Try
            Dim pstrContractFileName As String
            ' A Nothing argument compares equal to "" in Visual Basic, so a missing value also
            ' takes the fallback branch. For example, "Agent1", "Bldg" and "15" become
            ' "Agent1_Bldg_15" before RepairFileName is applied.
            If pAgentName <> "" And pBuildingName <> "" And pContractNo <> "" Then
                pstrContractFileName = pAgentName & "_" & pBuildingName & "_" & pContractNo
                Return RepairFileName(pstrContractFileName)
            Else
                ' When any part is empty, a GUID keeps the generated name unique, so two
                ' incomplete contracts never share a file name.
                Return "Contract " & Guid.NewGuid.ToString()
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function LookupContract(ByRef pFilter As String, ByRef pContractID As Guid) As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor

            ' The form's open mode becomes the closed-state filter for the lookup: closed only
            ' maps to True, opened only maps to False, and all contracts maps to UseDefault, which
            ' means no filter.
            Dim pContractClosedState As TriState
            Select Case gOpenMode
                Case OpenModesEnum.OnlyClosedContracts
                    pContractClosedState = TriState.True
                Case OpenModesEnum.OnlyOpenedContracts
                    pContractClosedState = TriState.False
                Case OpenModesEnum.AllContracts
                    pContractClosedState = TriState.UseDefault
            End Select

            Dim pfrmLookupContracts As New frmLookupContracts(frmLookupContracts.OpenModesEnum.ByForm, gContractType, pContractClosedState)
            ' Here ShowDialog hands back the lookup form itself, so its result and selection can
            ' be read afterwards. The ByRef outputs are written only on OK with at least one row;
            ' in every other case the function returns its default of False and leaves them
            ' untouched.
            With pfrmLookupContracts.ShowDialog
                If .DialogResult = DialogResult.OK And .RowsCount > 0 Then
                    pFilter = .Criteria
                    pContractID = .ContractID
                    Return True
                End If
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region "Button Clicks"

    Private Sub btnDeletePayments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeletePayments.Click
        ' Deletion is delegated to the grid only after PrepareGridSelectedRows reports a
        ' selection; otherwise the user is asked to select payments first.
        If PrepareGridSelectedRows(dgPayments) Then
            dgPayments.ManageDeletion()
        Else
            MsgBoxEx("يجب أن تحدد أولاً الدفعات التي تريد حذفها", "You should select the payments which you want to delete", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Function GetReceiptFormByContractType() As FormEnum
        ' Sell maps to the buy receipt form and Rent to the rent receipt form; any other contract
        ' type returns the enum's default value.
        Select Case gContractType
            Case ContractTypesEnum.Sell : Return FormEnum.BuyReceipt
            Case ContractTypesEnum.Rent : Return FormEnum.RentReceipt
        End Select
    End Function

#End Region

#Region "Payments Data Grid"

    Private Function ValidatePayments() As Boolean
        Try
            Dim pdvCurrentPayments As DataView = dgPayments.GridBinder.DataView
            ' A payment view with zero rows gives an index of -1, so the loop does not run and
            ' validation succeeds.
            Dim pintLastPaymentIndex As Integer = pdvCurrentPayments.Count - 1
            Dim pstrInvalidColumnName As String = Nothing
            Dim pblnInvalidEntryFound As Boolean
            Dim pintDrvPayment As Integer
            ' Validation stops at the first failing row. After Exit For, pintDrvPayment still
            ' holds that row's index, which is later used as the grid row number to focus.
            For pintDrvPayment = 0 To pintLastPaymentIndex
                If Not ValidatePayment(pdvCurrentPayments.Item(pintDrvPayment).Row, pstrInvalidColumnName) Then
                    pblnInvalidEntryFound = True
                    Exit For
                End If
            Next

            If pblnInvalidEntryFound Then
                tcContracts.SelectedTab = tpgPayments
                ' The column style is found by the field name that ValidatePayment reported, then
                ' turned into a column index so the exact failing cell can be selected.
                Dim pintInvalidColumnNumber As Integer = dgPayments.TableStyle.GridColumnStyles.IndexOf(dgPayments.TableStyle.GridColumnStyles(pstrInvalidColumnName))
                dgPayments.CurrentCell = New DataGridCell(pintDrvPayment, pintInvalidColumnNumber)
                ' Focusing the column's TextBox puts the cursor into the cell editor, so the user
                ' can type the correction straight away.
                CType(dgPayments.TableStyle.GridColumnStyles(pintInvalidColumnNumber), DataGridTextBoxColumn).TextBox.Focus()
            End If

            'Verification
            Return Not pblnInvalidEntryFound
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function ValidatePayment(ByVal pRow As DataRow, ByRef pIvalidColumnName As String) As Boolean
        Try
            'Vaidate payment number field
            ValidatePayment = True
            ' The checks run in a fixed order (number, value, start date, end date, uniqueness),
            ' and only the first failure is reported. The failing field name goes back through
            ' pIvalidColumnName so ValidatePayments can focus that cell.
            If IsVoid(pRow.Item("PayNo")) OrElse Not IsNumeric(pRow.Item("PayNo")) Then
                MsgBoxEx("أدخل رقم الدفعة", "You should enter payment No.", MsgBoxStyle.Exclamation)
                pIvalidColumnName = "PayNo"
                Return False
            End If

            'Validate payment value
            If IsVoid(pRow.Item("PayValue")) OrElse Not IsNumeric(pRow.Item("PayValue")) Then
                MsgBoxEx("أدخل قيمة الدفعة", "You should enter payment value", MsgBoxStyle.Exclamation)
                pIvalidColumnName = "PayValue"
                Return False
            End If

            'Validate payment start date
            If IsVoid(pRow.Item("FromDate")) OrElse Not IsDate(pRow.Item("FromDate")) Then
                MsgBoxEx("أدخل تاريخ بداية الدفعة", "You should enter payment start date", MsgBoxStyle.Exclamation)
                pIvalidColumnName = "FromDate"
                Return False
            End If

            'Validate payment end date
            If IsVoid(pRow.Item("ToDate")) OrElse Not IsDate(pRow.Item("ToDate")) Then
                MsgBoxEx("أدخل تاريخ نهاية الدفعة", "You should enter payment end date", MsgBoxStyle.Exclamation)
                pIvalidColumnName = "ToDate"
                Return False
            End If

            'Validate the uniqueness of the payment No.
            If Not IsValueUnique(dgPayments.GridBinder.DataView, "PayNo", pRow.Item("PayNo")) Then
                MsgBoxEx("رقم الدفعة يجب أن لا يتكرر", "You musn't duplicate payment No.", MsgBoxStyle.Exclamation)
                pIvalidColumnName = "PayNo"
                Return False
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region "Data Binding"

    ''' <summary>
    ''' Setting the ByRef Cancel flag stops the data binder's commit. Form entries are checked
    ''' first, then payments, and only after both pass does the receipt synchronisation run.
    ''' </summary>
    Private Sub dbContracts_BeforeCommit(ByRef Cancel As Boolean) Handles dbContracts.BeforeCommit
        If Not ValidateEntries() Then
            Cancel = True
            Exit Sub
        End If

        If Not ValidatePayments() Then
            Cancel = True
            Exit Sub
        End If

        With dgPayments.GridBinder.DataView
            Dim pintLastPaymentIndex As Integer = .Count - 1
            Dim pintPayment As Integer
            For pintPayment = 0 To pintLastPaymentIndex
                Dim pdrPayment As DataRow = .Item(pintPayment).Row
                ' Only rows that were added or edited since the last load are looked at, so
                ' payments that were not touched never cause their receipts to be rewritten.
                If pdrPayment.RowState <> DataRowState.Unchanged Then
                    ' A payment's receipt is found through RDAT0RCV.RDAT0PAY_ID; if a payment has
                    ' no receipt, nothing more is done for that row.
                    Dim pdrReceiptID As Object = DLookUp("SELECT ID FROM RDAT0RCV WHERE RDAT0PAY_ID = " & PrepareValue(pdrPayment.Item("ID")))
                    If Not IsNull(pdrReceiptID) Then
                        Dim pdrReceipt As DataRow = DLookUpRow("SELECT * FROM RDAT0RCV WHERE ID = " & PrepareValue(pdrReceiptID))
                        If Not pdrReceipt Is Nothing Then
                            ' Check number and bank name are required only when the linked receipt
                            ' was paid by check. The first missing one cancels the commit and
                            ' selects that cell in the grid.
                            If CInt(nz(pdrReceipt("PaymentType"))) = frmReceiveSpend.PaymentTypesEnum.Check Then
                                If IsVoid(pdrPayment.Item("CheckNo")) Then
                                    MsgBoxEx("الرجاء إدخال رقم الشيك", "Please enter check no", MsgBoxStyle.Exclamation)
                                    dgPayments.CurrentCell = New DataGridCell(pintPayment, dgPayments.TableStyle.GridColumnStyles.IndexOf(dgPayments.TableStyle.GridColumnStyles("CheckNo")))
                                    Cancel = True
                                    Exit Sub
                                End If
                                If IsVoid(pdrPayment.Item("BankName")) Then
                                    MsgBoxEx("الرجاء إدخال اسم البنك", "Please enter bank name", MsgBoxStyle.Exclamation)
                                    dgPayments.CurrentCell = New DataGridCell(pintPayment, dgPayments.TableStyle.GridColumnStyles.IndexOf(dgPayments.TableStyle.GridColumnStyles("BankName")))
                                    Cancel = True
                                    Exit Sub
                                End If
                            End If
                            ' The receipt's CheckNo and BankName are overwritten from the payment
                            ' row whatever its payment type, so the receipt always mirrors what
                            ' the payments grid shows.
                            RunSql("UPDATE RDAT0RCV SET CheckNo = " & PrepareValue(pdrPayment.Item("CheckNo")) & ", BankName = " & PrepareValue(pdrPayment.Item("BankName")) & " WHERE ID = " & PrepareValue(pdrReceiptID))
                        End If
                    End If
                End If
            Next pintPayment
        End With
    End Sub

#End Region

#Region "Agent Picture"

    Private Sub tcContracts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcContracts.SelectedIndexChanged
        ' The picture is loaded only when its tab is selected, so browsing contracts does not
        ' query or decode images for tabs that are hidden.
        If tcContracts.SelectedTab Is tpAgentPicture Then LoadAgentPictureFromDatabase()
    End Sub

    Private Sub LoadAgentPictureFromDatabase()
        ' A Static local keeps its value across calls. The next guard uses it to skip reloading
        ' when the same agent's picture is already on screen.
        Static pLastAgentID As Guid
        Try
            ' The method leaves early if the picture tab is not selected or if the current row's
            ' agent matches the last one loaded; a missing agent counts as Guid.Empty.
            If tcContracts.SelectedTab IsNot tpAgentPicture OrElse _
                CType(nz(dbContracts.CurrentRowView.Item("RCON0AGN_ID"), Guid.Empty), Guid) = pLastAgentID Then Exit Sub

            pLastAgentID = nz(cboRCON0AGN_ID.Value, Guid.Empty)
            Dim pAgentPictureID As Guid = nz(DLookUp("SELECT Picture_ID FROM RCON0AGN WHERE ID = " & PrepareValue(dbContracts.CurrentRowView.Item("RCON0AGN_ID"), DataTypeEnum.dtGUID)), Nothing)
            Dim strSqlPictureID As String = PrepareValue(pAgentPictureID, DataTypeEnum.dtGUID)
            Dim pstrPictureFileName As String

            ' The storage type stored with the picture decides whether the image comes from a file
            ' path or from bytes held in RCON0PPR.
            Dim pPictureStorageType As ImageStorageTypesEnum = DLookUp("SELECT PictureStorageType FROM RCON0PPR WHERE ID = " & strSqlPictureID)

            Select Case pPictureStorageType
                Case ImageStorageTypesEnum.StorePath
                    Dim pGuarantorAttachmentPath As String = nvString(DLookUp("SELECT PicturePath FROM RCON0PPR WHERE ID = " & strSqlPictureID))
                    ' If the path is empty or the file no longer exists, the picture box is
                    ' cleared instead of showing the previous agent's image.
                    If pGuarantorAttachmentPath <> Nothing AndAlso IO.File.Exists(pGuarantorAttachmentPath) Then
                        pstrPictureFileName = pGuarantorAttachmentPath
                    Else
                        EmptyAgentPictureBox()
                        Exit Sub
                    End If

                Case ImageStorageTypesEnum.StoreImage
                    Dim pabAttachment() As Byte = nz(DLookUp("SELECT PictureData FROM RCON0PPR WHERE ID = " & strSqlPictureID), Nothing)
                    If Not IsArray(pabAttachment) Then
                        EmptyAgentPictureBox()
                        Exit Sub
                    End If

                    ' The stored bytes are written to a temporary file so Image.FromFile can load
                    ' them the same way as a stored path; UBound + 1 is the array length.
                    Dim pstrAttachmentFile As String = GetTempFileName()
                    Dim pswAttachmentStream As New IO.StreamWriter(pstrAttachmentFile)
                    pswAttachmentStream.BaseStream.Write(pabAttachment, 0, UBound(pabAttachment) + 1)
                    pswAttachmentStream.Flush()
                    pswAttachmentStream.Close()
                    pstrPictureFileName = pstrAttachmentFile
            End Select

            Dim pAgentPicture As Image = Image.FromFile(pstrPictureFileName)
            ' A missing ViewMode falls back to 0, which is OriginalSize, the first member of
            ' PictureViewModesEnum.
            Dim pPictureViewMode As PictureViewModesEnum = nvInteger(DLookUp("SELECT ViewMode FROM RCON0PPR WHERE ID = " & strSqlPictureID), 0)

            picAgent.Image = pAgentPicture
            SetAgentPictureViewMode(pPictureViewMode)

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Public Sub EmptyAgentPictureBox()
        With picAgent
            ' The previous image is disposed before it is dropped, which releases its resources
            ' and any file it was loaded from.
            If .Image IsNot Nothing Then .Image.Dispose()
            .Image = Nothing
            .SizeMode = PictureBoxSizeMode.Normal
            ' The box is shrunk to 1x1 while SizeMode is Normal, then switched back to AutoSize,
            ' so an empty box takes no room in the panel and the next image can size it.
            .Size = New Size(1, 1)
            .SizeMode = PictureBoxSizeMode.AutoSize
        End With
    End Sub

    Private Sub SetAgentPictureViewMode(ByVal pViewMode As PictureViewModesEnum)
        ' Without an image there is nothing to size, and the aspect-ratio division below would
        ' need the image's width.
        If IsNothing(picAgent.Image) Then Exit Sub
        If pViewMode = PictureViewModesEnum.OriginalSize Then
            picAgent.SizeMode = PictureBoxSizeMode.AutoSize
        Else
            picAgent.SizeMode = PictureBoxSizeMode.Normal
            ' In fit-width mode the width leaves 2 pixels of the panel free, and the height keeps
            ' the image's proportions. For example, a panel 402 wide and an 800x600 image give
            ' 400x300, so stretching does not distort it.
            picAgent.Width = pnlAgentPicture.Width - 2
            picAgent.Height = CInt(picAgent.Width * (picAgent.Image.Height / picAgent.Image.Width))
            picAgent.SizeMode = PictureBoxSizeMode.StretchImage
        End If
    End Sub

#End Region

#Region "Dates / Values Changes"

    Private Sub txtContractDate_AfterUpdate(ByVal sender As SharedLibrary.IEControl) Handles txtToDate.AfterUpdate, txtFromDate.AfterUpdate
        ' The period is recomputed only after a date edit is committed, whichever of the two date
        ' boxes was changed.
        txtPeriod.Value = GetContractPeriod()
    End Sub

    ''' <summary>
    ''' Monthly fees are refreshed on every value change and again on validation, so they follow the
    ''' dates both while typing and after leaving the field.
    ''' </summary>
    Private Sub txtContractDate_ValueChanged(ByVal sender As SharedLibrary.IEControl) Handles txtToDate.ValueChanged, txtFromDate.ValueChanged
        SetMonthlyFees()
    End Sub

    Private Sub txtContractDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtToDate.Validated, txtFromDate.Validated
        SetMonthlyFees()
    End Sub

    Private Sub txtTheValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTheValue.Validated
        SetMonthlyFees()
    End Sub

#End Region

#Region "Realty Browser"

    Private Sub rbMain_BuildingChanged(ByVal sender As Object) Handles rbMain.BuildingChanged
        lblOwnerName.Text = rbMain.OwnerName
        ' The building's rent value is filled in only when no value has been typed yet, so an
        ' amount the user entered is never overwritten.
        If txtTheValue.Text = "" Then
            txtTheValue.Value = rbMain.RentValue
        End If
        gidRCON0BLD_ID.Value = rbMain.BuildingID
    End Sub

#End Region

#Region "Ownership Manipulation"

    Private Sub cboOwnerShipType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOwnerShipType.SelectedIndexChanged
        ' The delegation controls' enabled state follows every index change, whether it comes from
        ' the user or from data binding.
        SetDelegationEnabledState()
    End Sub

    Private Sub cboOwnerShipType_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOwnerShipType.SelectionChangeCommitted
        ' SelectionChangeCommitted fires only for user choices, so the delegate is cleared when
        ' the user picks full ownership, not when a record loads. The combo's index order must
        ' match OwnershipType, where Full is 0.
        If cboOwnerShipType.SelectedIndex = OwnershipType.Full Then txtDelegate.Text = Nothing
    End Sub

#End Region

#Region "Payments"

    Private Sub btnGenerateReceipts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateReceipts.Click
        ' Receipts are generated from saved data, so the action stops unless EnsureDataSaved
        ' succeeds.
        If Not EnsureDataSaved() Then Exit Sub
        If CType(dgPayments.DataSource, DataTable).Rows.Count = 0 Then
            MsgBoxEx("لا توجد دفعات, يمكنك توزيع الدفعات بسهولة من خلال أمر 'توزيع الدفعات'", "No payments, you canu easly distribute the payments by clicking 'Distribute Payments'", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim pfrmGenerateReceiptsForPayments As New frmGenerateReceiptsForPayments(gidID.Value)
        If pfrmGenerateReceiptsForPayments.ShowDialog(Me) = DialogResult.OK Then
            ' After receipts are generated, the payments are reloaded for the current contract ID,
            ' and the dirty flag is cleared so the reload does not count as a pending edit.
            dgPayments.GridBinder.LoadData(dbContracts.CurrentRowView.Item("ID"))
            dbContracts.SetDirty(False)
        End If
    End Sub

    Private Sub btnPrintReceipt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintReceipt.Click
        'Let's do it!
        Dim pfrmReportViewer As New frmReportViewer
        Dim pReportInfo As frmReportViewer.PaymentsReceiptReportInfo
        ' The report receives the current contract's ID and the state of the print-checks box
        ' through PaymentsReceiptReportInfo.
        pReportInfo.ContractID = gidID.Value
        pReportInfo.ShowChecks = chkPrintChecks.Checked

        pfrmReportViewer.Show(frmReportViewer.ReportTypeEnum.PaymentsReceipt, Nothing, pReportInfo)
    End Sub

#End Region

#Region "Links to the lookups"

    Private Sub SetLinkLabelTexts()
        ' SwitchStrings chooses one of the two texts, so the link labels are relabelled whenever
        ' the layout direction changes.
        lblAgent.Text = SwitchStrings("العميل", "Agent")
        lblOwner.Text = SwitchStrings("المالك", "Landlord")
    End Sub

    Protected Overrides Sub OnRightToLeftChanged(ByVal e As System.EventArgs)
        MyBase.OnRightToLeftChanged(e)

        SetLinkLabelTexts()
    End Sub

    Private Sub lblAgent_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblAgent.LinkClicked
        ' The agent form opens only when an agent is selected; its ID is passed in so that agent
        ' is shown.
        If IsVoid(cboRCON0AGN_ID.Value) Then Exit Sub
        Dim pfrmAgents As New frmAgents(cboRCON0AGN_ID.Value)
        pfrmAgents.ShowDialog(Me)
    End Sub

    Private Sub lblOwner_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblOwner.LinkClicked
        If IsVoid(gidRCON0BLD_ID.Value) Then Exit Sub
        ' The owner is resolved from the contract's building via GetOwnerID, so the link does
        ' nothing until a building is set.
        Dim pfrmOwners As New frmOwners(Me.GetOwnerID(gidRCON0BLD_ID.Value))
        pfrmOwners.ShowDialog(Me)
    End Sub

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' The base form works against dbContracts as its master binder for this form.
    ''' </summary>
    Protected Overrides ReadOnly Property MasterDataBinder() As SharedLibrary.DataBinder
        Get
            Return dbContracts
        End Get
    End Property

    Protected Overrides ReadOnly Property FormType() As FormEnum
        Get
            ' The open mode and the contract type together select the form type. The
            ' AddNewContract mode, and any combination not listed here, fall back to
            ' FormEnum.Contracts.
            Select Case gOpenMode
                Case OpenModesEnum.AllContracts : Return FormEnum.Contracts
                Case OpenModesEnum.OnlyClosedContracts
                    Select Case gContractType
                        Case ContractTypesEnum.Rent : Return FormEnum.ClosedRentContracts
                        Case ContractTypesEnum.Sell : Return FormEnum.ClosedBuyCotracts
                    End Select
                Case OpenModesEnum.OnlyOpenedContracts
                    Select Case gContractType
                        Case ContractTypesEnum.Rent : Return FormEnum.OpenRentContracts
                        Case ContractTypesEnum.Sell : Return FormEnum.OpenBuyContracts
                    End Select
            End Select
            Return FormEnum.Contracts
        End Get
    End Property

#End Region

#Region "Enums"

    ''' <summary>
    ''' These modes drive both the lookup's closed-state filter and the value of FormType.
    ''' </summary>
    Public Enum OpenModesEnum
        AllContracts
        OnlyOpenedContracts
        OnlyClosedContracts
        AddNewContract
    End Enum

    ''' <summary>
    ''' The member values 0 and 1 are compared with the integer ViewMode stored in RCON0PPR.
    ''' </summary>
    Private Enum PictureViewModesEnum
        OriginalSize
        FitWidth
    End Enum

    ''' <summary>
    ''' Full is 0 and Delegation is 1, matching the index order of the ownership-type combo box.
    ''' </summary>
    Public Enum OwnershipType
        Full
        Delegation
    End Enum

#End Region

#Region "Parameter Names"
    ''' <summary>
    ''' Callers must use these exact string values. Several differ from their constant names:
    ''' ContractTheValue is "TheValue", ContractTheValueAsText is "TheValueAsText",
    ''' ContractMonthlyValue is "MonthlyValue", ContractRemarks is "Remarks", and BuildingRegCode is
    ''' "RegCode".
    ''' </summary>
    Public Class ParameterNames
        Public Const ContractNo As String = "ContractNo"
        Public Const ContractDate As String = "ContractDate"
        Public Const ContractDay As String = "ContractDay"
        Public Const ContractFromDate As String = "ContractFromDate"
        Public Const ContractToDate As String = "ContractToDate"
        Public Const ContractTheValue As String = "TheValue"
        Public Const ContractTheValueAsText As String = "TheValueAsText"
        Public Const ContractMonthlyValue As String = "MonthlyValue"
        Public Const ContractRemarks As String = "Remarks"

        Public Const RealtyName As String = "RealtyName"
        Public Const RealtyNo As String = "RealtyNo"
        Public Const RealtyArea As String = "RealtyArea"
        Public Const RealtyFloor As String = "RealtyFloor"

        Public Const BuildingName As String = "BuildingName"
        Public Const BuildingAddress As String = "BuildingAddress"
        Public Const BuildingFloorsCount As String = "BuildingFloorsCount"
        Public Const BuildingNo As String = "BuildingNo"
        Public Const BuildingRegCode As String = "RegCode"
        Public Const BuildingArea As String = "BuildingArea"
        Public Const BuildingSite As String = "BuildingSite"
        Public Const BuildingView As String = "BuildingView"
        Public Const BuildingWaterGaugeNo As String = "BuildingWaterGaugeNo"
        Public Const Usage As String = "Usage"
        Public Const BuildingElectricityGaugeNo As String = "BuildingElectricityGaugeNo"
        Public Const BuildingPhoneExchangeNo As String = "BuildingPhoneExchangeNo"

        Public Const OwnerName As String = "OwnerName"
        Public Const OwnerAddress As String = "OwnerAddress"
        Public Const OwnerNationality As String = "OwnerNationality"

        Public Const ContractPeriod As String = "ContractPeriod"

        Public Const SponsorName As String = "SponsorName"
        Public Const SponsorIDNo As String = "SponsorIDNo"
        Public Const SponsorMobilePhone As String = "SponsorMobilePhone"
        Public Const SponsorHomePhone As String = "SponsorHomePhone"
        Public Const SponsorWorkPhone As String = "SponsorWorkPhone"
        Public Const SponsorFax As String = "SponsorFax"
        Public Const SponsorAddress As String = "SponsorAddress"

        Public Const OwnershipType As String = "OwnershipType"
        Public Const DelegateName As String = "DelegateName"
    End Class

#End Region

End Class
