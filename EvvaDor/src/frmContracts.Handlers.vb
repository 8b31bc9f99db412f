' Drives the contract card for both rent and sell contracts. The constructors fix the open mode
' and contract type, and these two values decide the navigator's row filter, the caption, the
' layout and whether the form acts as a single-contract data-entry dialog. The dbContracts
' navigator owns the contract row. Its Current, BeforeInsertRow, BeforeDeleteRow and AfterCommit
' events refresh dependent controls, fill defaults, guard deletion and update the building's
' state. The dgPayments grid holds the contract's payments, cached in gPaymentsTable and
' gPaymentsView once the grid initializes. Building the contract file, distributing payments and
' opening a receipt all require the contract to be saved first.
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryData.ComparisonOperatorEnum
Imports SharedLibrary.SharedLibraryData.WildcardsEnum
Imports SharedLibrary.SharedLibraryData.DataTypeConvertionEnum
Imports SharedLibrary.SharedLibraryData.ConditionTargetEnum
Imports SharedLibrary.SharedLibraryData.DataOperationsEnum
Imports SharedLibrary.SharedLibraryData.LogicalOperators
Imports SharedLibrary.SharedLibraryShared
Imports System.IO

Partial Public Class frmContracts
  Inherits MRForm

#Region " Constructors "

  ''' <summary>
  ''' Base constructor shared by the other overloads through Me.New, so the dialog title, link
  ''' labels and receipt buttons are set up before any mode-specific configuration.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    InitializeComponent()
    ofdContract.Title = SwitchStrings("استعراض ملف العقد", "Browse Contract File")
    SetLinkLabelTexts()
    Dim receiptForm As FormEnum = GetReceiptFormByContractType()
    ' The receipt button needs Show permission plus either Add or Update on the receipt form that
    ' matches the contract type; generating receipts needs only Add.
    btnOpenReceive.Visible = IsActionAllowed(receiptForm, ActionEnum.Show) AndAlso (IsActionAllowed(receiptForm, ActionEnum.Add) OrElse IsActionAllowed(receiptForm, ActionEnum.Update))
    btnGenerateReceipts.Visible = IsActionAllowed(receiptForm, ActionEnum.Add)
  End Sub
  ''' <summary>
  ''' Builds the navigator filter from the contract type and open mode, then configures the
  ''' navigator for that mode before the caption is set.
  ''' </summary>
  Public Sub New(ByVal pOpenMode As OpenModesEnum, ByVal pContractType As ContractTypesEnum)
    Me.New()
    Dim strWhere As String
    Try
      gOpenMode = pOpenMode
      ContractType = pContractType
      Select Case gContractType
        ' Sell and rent contracts share the RDAT0CNT table and differ only by its Type column, 0
        ' for rent and 1 for sell.
        Case ContractTypesEnum.Rent : strWhere = "RDAT0CNT.Type = 0"
        Case ContractTypesEnum.Sell : strWhere = "RDAT0CNT.Type = 1"
      End Select
      Select Case gOpenMode
        Case OpenModesEnum.OnlyOpenedContracts
          ' GatherConditions appends the open/closed test to the type filter with AND, so
          ' OnlyOpenedContracts on a rent card gives the rent filter plus "IsClosed = 0".
          GatherConditions(strWhere, "IsClosed = 0", LogicalOperators.opAND)
        Case OpenModesEnum.OnlyClosedContracts
          GatherConditions(strWhere, "IsClosed <> 0", LogicalOperators.opAND)
      End Select
      ' Set before any navigator reconfiguration so the data it loads is already restricted.
      dbContracts.WhereClause = strWhere
      Select Case gOpenMode
        ' Closed contracts are read-only: adding is disabled and the form is locked as if the
        ' current contract were closed.
        Case OpenModesEnum.OnlyClosedContracts
          dbContracts.IsAdditionAllowed = False
          dbContracts.AutoInitialize = False
          dbContracts.RepositionPanels()
          EnableContractFormByIsClosed(True)
        ' AddNewContract turns the navigator into a hidden data-entry backend, with no instant
        ' commit and no close actions; the dialog buttons and commit buttons take over saving.
        Case OpenModesEnum.AddNewContract
          dbContracts.DataEntry = True
          dbContracts.IsInstantCommit = False
          dbContracts.PerformCloseActions = False
          pnlDialogButtons.Show()
          btnCloseContract.Hide()
          btnCommit.Show()
          btnCommit2.Show()
          ' Moves the commit button into the slot of the hidden close-contract button.
          btnCommit.Location = New Point(btnCloseContract.Left, btnCloseContract.Top)
          dbContracts.Hide()
      End Select
      SetText()
    Catch ex As Exception
      SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
    End Try
  End Sub
  ''' <summary>
  ''' Overload used when a caller already knows the building; with pAddNew the form opens a new
  ''' contract for that building, otherwise it shows all contracts of the given type with no extra
  ''' filter.
  ''' </summary>
  Public Sub New(ByVal pAddNew As Boolean, ByVal pBuildingID As System.Guid, ByVal pContractType As ContractTypesEnum)
    Me.New()
    Try
      ContractType = pContractType
      If pAddNew Then
        gOpenMode = OpenModesEnum.AddNewContract
      Else
        gOpenMode = OpenModesEnum.AllContracts
      End If
      SetText()
      If pAddNew Then
        dbContracts.IsInstantCommit = False
        dbContracts.PerformCloseActions = False
        dbContracts.AutoInitialize = False
        dbContracts.DataEntry = True
        pnlDialogButtons.Show()
        btnCommit.Show()
        btnCommit2.Show()
        dbContracts.Hide()
        ' InitializeControl is called explicitly because AutoInitialize was turned off just above,
        ' and it runs before the building is assigned so the new row exists when rbMain receives
        ' the ID.
        dbContracts.InitializeControl()
        rbMain.BuildingID = pBuildingID
      End If
    Catch ex As Exception
      SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Setting the type also fixes gKeyword, which appears in the payment-deletion message, and
  ''' adjusts the layout. Only Sell enables building selection in rbMain.
  ''' </summary>
  Private Property ContractType() As ContractTypesEnum
    Get
      Return gContractType
    End Get
    Set(ByVal Value As ContractTypesEnum)
      gContractType = Value
      Select Case gContractType
        Case ContractTypesEnum.Sell : gKeyword = SwitchStrings("بيع", "sell")
        Case ContractTypesEnum.Rent : gKeyword = SwitchStrings("إيجار", "rent")
      End Select
      ChangeLayoutByContractType()
      If gContractType = ContractTypesEnum.Sell Then
        rbMain.BuildingSelectionAllowed = True
      End If
    End Set
  End Property
  ''' <summary>
  ''' Only non-rent contracts change anything here: usage fields are hidden and ownership type and
  ''' delegation fields are shown. For rent the controls keep their existing visibility.
  ''' </summary>
  Private Sub ChangeLayoutByContractType()
    If gContractType <> ContractTypesEnum.Rent Then
      lblUsage.Visible = False
      cboUsage.Visible = False
      cboOwnerShipType.Visible = True
      lblOwnershipType.Visible = True
      txtDelegate.Visible = True
      lblDelegation.Visible = True
    End If
  End Sub
  ''' <summary>
  ''' Caption depends on both mode and type, giving eight combinations; the value label text depends
  ''' only on the type.
  ''' </summary>
  Private Sub SetText()
    Select Case gOpenMode
      Case OpenModesEnum.AllContracts
        Select Case gContractType
          Case ContractTypesEnum.Sell : Me.Caption = New DualStrings("عقود البيع", "Sell Contracts")
          Case ContractTypesEnum.Rent : Me.Caption = New DualStrings("عقود الإيجار", "Leases")
        End Select
      Case OpenModesEnum.OnlyOpenedContracts
        Select Case gContractType
          Case ContractTypesEnum.Sell : Me.Caption = New DualStrings("عقود البيع المفتوحة", "Open Sell Contracts")
          Case ContractTypesEnum.Rent : Me.Caption = New DualStrings("عقود الإيجار المفتوحة", "Open Leases")
        End Select
      Case OpenModesEnum.OnlyClosedContracts
        Select Case gContractType
          Case ContractTypesEnum.Sell : Me.Caption = New DualStrings("عقود البيع المغلقة", "Closed Sell Contracts")
          Case ContractTypesEnum.Rent : Me.Caption = New DualStrings("عقود الإيجار المغلقة", "Closed Leases")
        End Select
      Case OpenModesEnum.AddNewContract
        Select Case gContractType
          Case ContractTypesEnum.Sell : Me.Caption = New DualStrings("عقد بيع جديد", "New Sell Contract")
          Case ContractTypesEnum.Rent : Me.Caption = New DualStrings("عقد إيجار جديد", "New Lease")
        End Select
    End Select
    Select Case gContractType
      Case ContractTypesEnum.Sell : lblValue.Caption = New DualStrings("قيمة البيع", "Value")
      Case ContractTypesEnum.Rent : lblValue.Caption = New DualStrings("قيمة الإيجار", "Value")
    End Select
  End Sub

#End Region

#Region " Contract File "

  Private Sub ofdContract_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ofdContract.FileOk
    ' Copies the chosen path into the bound field, so it is saved with the contract when the row
    ' is committed.
    txtContractFilePath.Value = ofdContract.FileName
  End Sub
  Private Sub btnBrowseContractFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseContractFile.Click
    BrowseContractFile()
  End Sub
  Private Sub btnCloseContract_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCloseContract.Click
    ' Passes the opposite of the current closed flag, so the same button closes an open contract
    ' and reopens a closed one.
    CloseOpenCurrentContract(Not chkIsClosed.Checked)
  End Sub

#End Region

#Region " dbContracts "

  ''' <summary>
  ''' Runs whenever the navigator moves to a row or creates one, and resynchronises every control
  ''' that is not directly bound.
  ''' </summary>
  Private Sub dbContracts_Current(ByVal Row As System.Data.DataRowView) Handles dbContracts.Current
    Try
      ' In OnlyClosedContracts mode the form was locked once in the constructor, so it is not
      ' re-evaluated per row.
      If gOpenMode <> OpenModesEnum.OnlyClosedContracts Then
        EnableContractFormByIsClosed(chkIsClosed.Checked)
      End If
      ' A Detached row is a new row not yet added to the table. It has no building yet, so the
      ' building selector and derived labels are cleared instead of loaded.
      If Row.Row.RowState <> DataRowState.Detached Then
        rbMain.BuildingID = Row("RCON0BLD_ID")
      Else
        ' State colouring is suspended while the blank row is prepared, and the Finally block
        ' turns it back on even when an error occurs.
        dbContracts.ChangeColorByState = False
        rbMain.Empty()
        lblOwnerName.Text = ""
        txtPeriod.Text = ""
      End If
      ' Clears the dirty flag raised by the control updates above, so merely moving to a row does
      ' not count as an unsaved edit for EnsureDataSaved or searching.
      dbContracts.SetDirty(False)
      LoadAgentPictureFromDatabase()
      SetMonthlyFees()
      SetDelegationEnabledState()
    Catch ex As Exception
      SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
    Finally
      dbContracts.ChangeColorByState = True
    End Try
  End Sub
  Private Sub SetDelegationEnabledState()
    ' The delegate field is editable only when the second ownership type (index 1) is selected.
    txtDelegate.Enabled = cboOwnerShipType.SelectedIndex = 1
  End Sub
  Private Function ManageDemoModeLimitation() As Boolean
    'in demo mode the number of contracts is limited
    Dim logResult As Boolean = True
    If MRConstants.IsDemoMode Then
      Try
        ' Adding is refused once the contract table holds 5 or more contracts, of either type. A
        ' null count is treated as 0.
        If nvInteger(DLookUp("SELECT COUNT(*) FROM RDAT0CNT"), 0) >= 5 Then
          ShowDemoModeLimitationViolationMessageBox(DemoModeLimitationPointsEnum.Contracts)
          logResult = False
        End If
      Catch ex As Exception
        SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
      End Try
    End If
    Return logResult
  End Function

#Region " Rental/Selling "

  Private Sub btnOpenContractFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenContractFile.Click
    ' Only an empty path is rejected here; an existing but missing file is left to OpenRTFFile.
    If txtContractFilePath.Text <> "" Then
      OpenRTFFile(txtContractFilePath.Text)
    Else
      MsgBoxEx("لا يوجد ملف للعقد", "Please specify a contract file to open", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
    End If
  End Sub
  ''' <summary>
  ''' Generates the contract document from a template: paths are validated and the contract must be
  ''' saved, a template is chosen by type, and a new file is created under the contract files
  ''' folder. The file is then loaded into rtbContract, its parameters are filled, and it is saved
  ''' back. Finally the new path is committed with the contract.
  ''' </summary>
  Private Sub btnBuildContractFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuildContractFile.Click
    Dim strContractFilePath As String, strPath As String, blnIsRentContract As Boolean
    Dim strTemplateFileName As String
    Try
      If Not ValidatePaths() Then Exit Sub
      If Not EnsureDataSaved() Then Exit Sub
      Me.Cursor = Cursors.WaitCursor
      strPath = MRConstants.ContractFilesPath
      Select Case gContractType
        Case ContractTypesEnum.Rent : strTemplateFileName = MRConstants.ContractTemplateFileName
        Case ContractTypesEnum.Sell : strTemplateFileName = MRConstants.SellContractTemplateFileName
      End Select
      ' The generated file keeps the template's extension; its name combines the agent text,
      ' building name and contract number.
      Dim extension As String = Path.GetExtension(strTemplateFileName)
      strContractFilePath = Path.Combine(strPath, BuildContractFileName(cboRCON0AGN_ID.Text, rbMain.BuildingName, txtContractNo.Text) & extension)
      ' Every later step depends on this result; when it is False, nothing is loaded, saved or
      ' committed, and no message is shown here.
      blnIsRentContract = CreateNewContractFile(strTemplateFileName, strContractFilePath)
      If blnIsRentContract Then
        Dim arrValues As ArrayList = AssembleContractParametersValues()
        If LoadContractFile(strContractFilePath) Then
          AssignContractFileParameters(strContractFilePath, arrValues)
          rtbContract.SaveFile(strContractFilePath)
          txtContractFilePath.Value = strContractFilePath
          ' Commits straight away because the path assignment just above makes the row dirty
          ' again.
          dbContracts.CommitChanges()
          MsgBoxEx("تم إنشاء ملف العقد بنجاح", "Contract file created successfully", MsgBoxStyle.OKOnly + MsgBoxStyle.Information)
        End If
      End If
    Catch ex As System.Exception
      SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub
  Private Function EnsureDataSaved() As Boolean
    Dim blnEnsured As Boolean = True
    ' A row counts as unsaved when it has pending edits or is still new.
    If dbContracts.IsDirty OrElse dbContracts.CurrentRowView.IsNew Then
      MsgBoxEx("يجب حفظ معلومات العقد أولاً", "You must save the contract first", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
      blnEnsured = False
    End If
    Return blnEnsured
  End Function

#End Region

#Region " Receipts "

  Private Sub btnOpenReceive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenReceive.Click
    Try
      ' Blocks the receipt when the contract row is new, whether Detached or Added, or when the
      ' payments table has pending changes. This is why AfterLoadData accepts changes after
      ' loading.
      If Me.dbContracts.CurrentRowView.Row.RowState = DataRowState.Detached Or Me.dbContracts.CurrentRowView.Row.RowState = DataRowState.Added Or Not Me.dgPayments.GridBinder.DataTable.GetChanges Is Nothing Then
        MsgBoxEx("ينبغي حفظ معلومات العقد أولاً", "Please save the contract first", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
      Else
        PrepareGridSelectedRows(dgPayments)
        Dim ar() As Integer = dgPayments.GetSelectedRows(0)
        ' Exactly one payment must be selected: UBound(ar) > 0 means two or more rows.
        If Not IsArray(ar) OrElse UBound(ar) > 0 Then
          MsgBoxEx("اختر دفعة واحدة لإظهار الوصل التابع لها", "Please select a payment to show its receipt", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
        Else
          OpenReceiveForm()
        End If
      End If
    Catch ex As Exception
      SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
    End Try
  End Sub

#End Region

#End Region

#Region " Controls "

#Region " GUIDCombo "

  Private Sub cboRCON0BLD_ID_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      ' Resolves the building's owner in two steps, building ID to owner ID and owner ID to owner
      ' row, then shows the owner's NameA.
      Dim Row As DataRow = Me.GetOwnerInfo(Me.GetOwnerID(gidRCON0BLD_ID.Value))
      Me.lblOwnerName.Text = nvString(Row("NameA"))
    Catch ex As Exception
      SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
    End Try
  End Sub

#End Region

#Region " txtTheValue, txtFromDate, txtToDate "

  ''' <summary>
  ''' Only rent contracts show a monthly figure. It is the total value divided by whole 30-day
  ''' months between the dates, using integer division. For example, 1 Jan to 31 Mar is 89 days, so
  ''' 2 months, and a value of 1200 shows 600 monthly. Spans under 30 days count as 1 month to avoid
  ''' dividing by zero.
  ''' </summary>
  Private Sub SetMonthlyFees()
    If gContractType = ContractTypesEnum.Rent Then
      If IsNumeric(txtTheValue.Value) AndAlso IsDate(txtFromDate.Value) AndAlso IsDate(txtToDate.Value) Then
        Try
          Dim months As Integer
          Dim span As TimeSpan = CType(txtToDate.Value, Date).Subtract(CType(txtFromDate.Value, Date))
          months = span.Days \ 30
          If months = 0 Then months = 1
          lblMonthlyRent.Text = "(" & mdlShared.FormatCurrency(CType(txtTheValue.Value, Single) / months) & SwitchStrings(" شهرياً)", " monthly)")
        Catch
          ' Any conversion failure just blanks the label instead of raising an error.
          lblMonthlyRent.Text = Nothing
        End Try
      Else
        lblMonthlyRent.Text = Nothing
      End If
    End If
  End Sub

#End Region

#End Region

#Region " Payments "

  Private Sub btnPaymentsDistribution_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPaymentsDistribution.Click
    Try
      ' Distribution is allowed only on a valid, saved contract with an empty payments grid, so
      ' generated payments never mix with existing ones.
      If Not ValidateEntries(True) Then Exit Sub
      If Not EnsureDataSaved() Then Exit Sub
      If dgPayments.GridBinder.DataView.Count > 0 Then
        MsgBoxEx("هناك دفعات موجودة حالياً, لذا لا يمكن توزيع الدفعات", "There are already some payments, you must delete them first", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
        Exit Sub
      End If
      Dim pdi As frmPaymentsDistribution.PaymentsDistributionInfo = ShowPaymentsDistributionForm()
      If pdi.DialogResult = Windows.Forms.DialogResult.OK Then
        ' Lets the closing dialog repaint the form before the grid redraw is suspended for the
        ' bulk insert.
        Application.DoEvents()
        Try
          Windows.Forms.Cursor.Current = Cursors.WaitCursor
          SetRedraw(dgPayments, False)
          DistributePayments(pdi)
        Finally
          Windows.Forms.Cursor.Current = Cursors.Default
          SetRedraw(dgPayments, True)
          dgPayments.Refresh()
        End Try
        ' The new payments are not committed here; marking the contract dirty makes them count as
        ' unsaved changes to be saved with the contract.
        dbContracts.SetDirty(True)
      End If
    Catch ex As Exception
      SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
    End Try
  End Sub

#Region " dgPayments "

  Private Sub dgPayments_BeforeDeleteRow(ByVal sender As Object, ByRef e As SharedLibrary.SharedLibraryData.BeforeDeleteRowEventArgs) Handles dgPayments.BeforeDeleteRow
    'A payment that has a receipt should not be deleted
    Try
      ' A payment linked to a receipt through RDAT0RCV_ID cannot be deleted. The message names the
      ' payment number and uses gKeyword for the contract kind.
      If Not IsVoid(e.RowView("RDAT0RCV_ID")) Then
        MsgBoxEx("الدفعة رقم (" & CStr(e.RowView("PayNo")) & ") لها وصل  " & gKeyword & "  لذا لا يمكن حذفها, احذف وصل ال" & gKeyword & " التابع لها أولاً", "Payment number:  (" & CStr(e.RowView("PayNo")) & ") has a receipt, delete it first", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
        e.Cancel = True
      End If
    Catch ex As Exception
      SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
    End Try
  End Sub

#End Region

#End Region

#Region " Open Contracts "

#Region " dbContracts Current Contract Deletion "

  ''' <summary>
  ''' A contract can be deleted only when none of its current payments is unpaid. After
  ''' confirmation, every payment row is deleted along with it; declining cancels the deletion.
  ''' </summary>
  Private Sub dbContracts_BeforeDeleteRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbContracts.BeforeDeleteRow
    Dim dvUnPaid As DataView, i As Integer
    Try
      dvUnPaid = New DataView(gPaymentsTable, "IsPaid = 0", "", DataViewRowState.CurrentRows Or DataViewRowState.ModifiedCurrent)
      If dvUnPaid.Count > 0 Then
        MsgBoxEx("لهذا العقد دفعات غير مسددة بالكامل, احذف الدفعات غير المسددة أولاً", "You cannot delete this contract because it has unpaid payments, you must delete them first", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
        Cancel = True
        Exit Sub
      End If
      ' DefaultButton2 makes No the default, so pressing Enter keeps the contract.
      Select Case MsgBoxEx("هل تريد بالتأكيد حذف العقد الحالي ودفعاته المسددة ؟", "Do you want to delete this contract along with its paid paments?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Exclamation)
        Case MsgBoxResult.Yes
          For i = 0 To gPaymentsTable.Rows.Count - 1
            gPaymentsTable.Rows(i).Delete()
          Next
        Case Else
          Cancel = True
      End Select
    Catch ex As Exception
      SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
    End Try
  End Sub

#End Region

#Region " dbContracts Searching "

  Private Sub dbContracts_SearchRequested(ByVal sender As Object, ByRef Filter As String, ByRef KeyValue As System.Guid) Handles dbContracts.SearchRequested
    ' Searching would move away from the current row, so it is refused while there are unsaved
    ' edits. Filter and KeyValue are passed by reference for LookupContract to fill.
    If Not dbContracts.IsDirty Then
      LookupContract(Filter, KeyValue)
    Else
      MsgBoxEx("ينبغي حفظ معلومات العقد أولاً", "Please save the contract first", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
    End If
  End Sub

#End Region

#Region " Error Handling "

  Private Sub dbContracts_DataExceptionOccured(ByVal DataException As System.Exception, ByVal DataOperation As SharedLibrary.SharedLibraryData.DataOperationsEnum, ByRef ShowDefaultMessage As Boolean) Handles dbContracts.DataExceptionOccured
    Try
      Select Case DataOperation
        ' Only unique-constraint violations on insert or update get a specific message, which the
        ' code ties to a duplicate contract number. ShowDefaultMessage is left as received.
        Case DataOperationsEnum.Insert, DataOperationsEnum.Update
          If SharedLibrary.DataExceptionServer.GetExceptionType(DataException) = SharedLibrary.DataExceptionServer.DataExceptionTypesEnum.UniqueConstraintViolation Then
            MsgBoxEx("هناك عقد يحمل هذا الرقم. رقم العقد يجب ألا يتكرر", "Contract number must be unique, there is already a lease with the same number", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
          End If
        Case Delete
      End Select
    Catch ex As Exception
      SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
    End Try
  End Sub

#End Region

#End Region

#Region " Open Payments "

#Region " dgPayments "

  Private Sub dgPayments_BeforeDeleteRows(ByVal sender As Object, ByVal RowsCount As Integer, ByRef Cancel As Boolean) Handles dgPayments.BeforeDeleteRows
    ' Confirmation for the grid's bulk delete, with No as the default button. Answering No cancels
    ' the delete.
    If MsgBoxEx("هل تريد بالتأكيد حذف هذه الدفعة/الدفعات؟", "Do you want to delete this payment(s)?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
      Cancel = True
    End If
  End Sub

#End Region

#End Region

#Region " Form "

#Region " Buttons "

  ''' <summary>
  ''' Validation failure and save failure both reset DialogResult to None, which keeps the form
  ''' open.
  ''' </summary>
  Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
    If ValidateEntries() Then
      ' A failed save (e.g. a duplicate contract number) keeps the card open.
      If dbContracts.CommitChanges() Then Me.Close() Else Me.DialogResult = Windows.Forms.DialogResult.None
    Else
      Me.DialogResult = Windows.Forms.DialogResult.None
    End If
  End Sub
  Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    ' Clears the flag so the Closing handler lets this close through even in AddNewContract mode.
    gCancelClose = False
    Me.Close()
  End Sub

#End Region

#Region " Initialization "

  ''' <summary>
  ''' Grid columns are configured just before the table style is applied.
  ''' </summary>
  Private Sub dgPayments_BeforeSetTableStyle(ByVal sender As Object, ByVal TableStyle As System.Windows.Forms.DataGridTableStyle) Handles dgPayments.BeforeSetTableStyle
    InitializeDataGrid()
  End Sub
  Private Sub dgPayments_AfterInitialize(ByVal sender As Object) Handles dgPayments.AfterInitialize
    ' Caches the grid's table and view; the contract deletion guard and the load handler work on
    ' these fields, so they are only valid after the grid has initialized.
    gPaymentsTable = dgPayments.GridBinder.DataTable
    gPaymentsView = dgPayments.GridBinder.DataView
    ' Payment permissions follow this form's own rights. Distribution is offered only when adding
    ' payments is allowed.
    dgPayments.DeleteAllowed = IsActionAllowed(FormType, ActionEnum.Delete)
    btnDeletePayments.Visible = dgPayments.DeleteAllowed
    With gPaymentsView
      .AllowEdit = IsActionAllowed(FormType, ActionEnum.Update)
      .AllowNew = IsActionAllowed(FormType, ActionEnum.Add)
      btnPaymentsDistribution.Visible = .AllowNew
    End With
  End Sub
  Private Sub dgPayments_AfterLoadData(ByVal sender As Object) Handles dgPayments.AfterLoadData
    ' New payments default to unpaid, and the IsPaid column is passed to nzc with False.
    gPaymentsTable.Columns("IsPaid").DefaultValue = False
    nzc(gPaymentsTable.Columns("IsPaid"), False)
    ' Accepting changes after the fill keeps freshly loaded payments from counting as pending
    ' changes, which would otherwise block opening receipts.
    gPaymentsTable.AcceptChanges()
  End Sub

#End Region

#Region " Form Events "

  ''' <summary>
  ''' In AddNewContract mode a set gCancelClose vetoes this close. The flag is reset each time, so
  ''' only one close attempt is blocked.
  ''' </summary>
  Private Sub frmContracts_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    If gOpenMode = OpenModesEnum.AddNewContract Then
      If gCancelClose Then e.Cancel = True
      gCancelClose = False
    End If
  End Sub

#End Region

#End Region

#Region " Commit "

#Region " Change Payments Color Mechanism "

  ''' <summary>
  ''' After every save, the building's state is recomputed: Hired if any open contract still
  ''' references it, otherwise Free. The result is then written to the building table.
  ''' </summary>
  Private Sub dbContracts_AfterCommit(ByVal sender As Object) Handles dbContracts.AfterCommit
    Try
      Dim bState As BuildingStateEnum, strCondition As String
      ' Open means IsClosed = 0, so closing the last open contract on a building returns it to
      ' Free on the next commit.
      bState = IIf(IsVoid(DLookUp("SELECT RCON0BLD_ID FROM RDAT0CNT WHERE IsClosed = 0 AND RCON0BLD_ID = " & PrepareValue(gidRCON0BLD_ID.Value))), BuildingStateEnum.Free, BuildingStateEnum.Hired)
      If Not IsVoid(gidRCON0BLD_ID.Value) Then
        strCondition = " WHERE " & AssembleCondition("ID", gidRCON0BLD_ID.Value, ComparisonOperatorEnum.EqualTo, WildcardsEnum.None, DataTypeConvertionEnum.tcNone, ConditionTargetEnum.ctMDB, SharedLibrary.SharedLibraryShared.DataTypeEnum.dtGUID)
      Else
        strCondition = ""
      End If
      RunSql("UPDATE RCON0BLD SET BState = " & CStr(bState) & strCondition)
    Catch ex As Exception
      SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
    End Try
  End Sub

#End Region

#End Region

#Region " Close Contract "
  Private Sub chkIsClosed_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIsClosed.CheckedChanged
    ' Locks or unlocks the contract fields as soon as the closed flag is toggled, without waiting
    ' for a save.
    EnableContractFormByIsClosed(chkIsClosed.Checked)
  End Sub
#End Region

#Region " Data Entry "
  ''' <summary>
  ''' Shared by both commit buttons shown in data-entry mode; the data is committed only after
  ''' validation passes.
  ''' </summary>
  Private Sub btnCommit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCommit.Click, btnCommit2.Click
    If ValidateEntries() Then
      dbContracts.CommitChanges()
    End If
  End Sub
  ''' <summary>
  ''' Runs before a new contract row is added. The demo limit can cancel it; otherwise the row gets
  ''' a generated number, today's start date, this form's contract type, ownership type 0, and no
  ''' agent, usage or employee.
  ''' </summary>
  Private Sub dbContracts_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbContracts.BeforeInsertRow
    If ManageDemoModeLimitation() Then
      GenerateNewContractNo(Row)
      Row("FromDate") = Now.Date
      Row("Type") = CInt(Me.gContractType)
      Row("OwnershipType") = 0
      Row("RCON0AGN_ID") = System.DBNull.Value
      Row("RCON0USE_ID") = System.DBNull.Value
      Row("RCON0EMP_ID") = System.DBNull.Value
    Else
      Cancel = True
    End If
  End Sub
#End Region

End Class
