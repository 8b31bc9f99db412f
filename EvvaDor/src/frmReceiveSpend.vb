' Edits receipt and spend vouchers (rows of RDAT0RCV) through the dbMain data binder, for rent,
' sell or free receipts. A constructor sets gOpenMode and gReceiptType first. PrepareForm,
' BeforeLoadData, BeforeInsertRow, IsReceive, IsFree and IsNewCard all read these two fields, so
' they decide which controls show, which rows load and how new rows start. A receipt is tied to a
' payment through gidRDAT0PAY_ID, which is set either by the filtered constructor or by
' ShowLookupPaymentForm. SetPaymentInfo then copies that payment's description and value into the
' card. ValidateEntries runs before saves from btnOK and from the BeforeCommit handler. Printing
' goes through RentReceiptPrintManager for receive and free cards that have a template, and
' through a report viewer otherwise.
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData

Public Class frmReceiveSpend
    Inherits MRForm

#Region " Windows Form For  Receive/Spend Card "
    ''' <summary>
    ''' Rent = 0 and Sell = 1 are joined into SQL as numbers, both as RDAT0CNT.Type in
    ''' BeforeLoadData and as Type in the payment lookup, so they must equal the stored contract
    ''' type codes. Free = -1 never reaches those filters; BeforeLoadData uses RDAT0PAY_ID IS NULL
    ''' for it instead.
    ''' </summary>
    Enum ReceiptType
        Free = -1
        Rent = 0
        Sell = 1
    End Enum
    ''' <summary>
    ''' Shared variant keyed by contract type instead of the form's receipt type; any type other
    ''' than Rent or Sell matches no Case, so it returns Nothing.
    ''' </summary>
    Private Shared ReadOnly Property Keyword(ByVal pContractType As mdlShared.ContractTypesEnum) As String
        Get
            Select Case pContractType
                Case mdlShared.ContractTypesEnum.Rent
                    Return SwitchStrings("إيجار", "Rent")
                Case mdlShared.ContractTypesEnum.Sell
                    Return SwitchStrings("بيع", "Sell")
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Panel widths for two, three and four buttons; each extra button adds about 88 to 90 pixels
    ''' (250 - 160 = 90, 338 - 250 = 88).
    ''' </summary>
    Private Enum ControlPanelWidthsEnum
        TwoButtonsWidth = 160
        ThreeButtonsWidth = 250
        FourButtonsWidth = 338
    End Enum
    ''' <summary>
    ''' The mode drives three derived flags: IsReceive is False only for the two Spend modes,
    ''' IsNewCard is True only for the three New modes, and IsFree is True only for the two Free
    ''' modes.
    ''' </summary>
    Public Enum OpenModeEnum
        NormalReceive
        NormalSpend
        FilteredReceive
        NewReceive
        NewSpend
        NewFreeReceive
        NormalFreeReceive
    End Enum
    ''' <summary>
    ''' PaymentType is stored from grpPaymentType.Value. ValidateEntries checks for a check payment
    ''' by comparing against rdbCheck.OptionValue, not against this enum.
    ''' </summary>
    Public Enum PaymentTypesEnum
        Cash = 1
        Check = 2
    End Enum
    ''' <summary>
    ''' Holds the agent name last written or seen by SetAgentName, so a later agent change can tell
    ''' whether the user has typed over it.
    ''' </summary>
    Private gPreviousAgentName As String
    ''' <summary>
    ''' Form height captured just before the check panel expands; ShowCheckPanel restores it on
    ''' collapse.
    ''' </summary>
    Private gOriginalHeight As Integer
    ''' <summary>
    ''' Set only while gidRCON0BLD_ID pushes its value into rpMain, so that rpMain's BuildingChanged
    ''' echo does not write the value back.
    ''' </summary>
    Private gBuildingChangedInternally As Boolean
    Private gOpenMode As OpenModeEnum = OpenModeEnum.NormalReceive
    Private gReceiptType As ReceiptType
    ''' <summary>
    ''' Refreshed on every Current event. It records whether the row had a payment when it became
    ''' current, so BeforeCommit can spot a link the user removed.
    ''' </summary>
    Private gHasPayment As Boolean
    ''' <summary>
    ''' Set only by the filtered constructor. BeforeLoadData and BeforeInsertRow read its ID,
    ''' PayValue and PayDate in that mode.
    ''' </summary>
    Private gPaymentRow As DataRow
    Private gAgentID As Guid
    ''' <summary>
    ''' Instance variant keyed by gReceiptType; unlike the shared overload it also covers Free.
    ''' </summary>
    Private ReadOnly Property Keyword() As String
        Get
            Select Case gReceiptType
                Case ReceiptType.Rent
                    Return SwitchStrings("إيجار", "Rent")
                Case ReceiptType.Sell
                    Return SwitchStrings("بيع", "Sell")
                Case ReceiptType.Free
                    Return SwitchStrings("قبض", "Receipt")
            End Select
        End Get
    End Property
#Region " Construction "
    ''' <summary>
    ''' Kept private so that every form instance goes through one of the public constructors, which
    ''' set the mode and receipt type before PrepareForm runs.
    ''' </summary>
    Private Sub New() 'The parameterless Constructor is private
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Opens the card for one payment of one agent. The binder flags are set before
    ''' InitializeControl is called explicitly, so the load and any new row are not committed until
    ''' btnOK. The payment filter is appended before the first load.
    ''' </summary>
    Public Sub New(ByVal pPaymentRow As DataRow, ByVal pAgentID As Guid, ByVal pReceiptType As ReceiptType)
        Me.New() : Try
            'Prepare the form for filtered mode:
            gOpenMode = OpenModeEnum.FilteredReceive
            Me.gReceiptType = pReceiptType
            Select Case gReceiptType
                Case ReceiptType.Sell : Caption = New SharedLibrary.SharedLibraryShared.DualStrings("وصولات البيع", "Receipts")
                Case ReceiptType.Rent : Caption = New SharedLibrary.SharedLibraryShared.DualStrings("وصولات الإيجار", "Receipts")
                Case ReceiptType.Free : Caption = New SharedLibrary.SharedLibraryShared.DualStrings("وصولات القبض", "Receipts")
            End Select
            Me.gPaymentRow = pPaymentRow
            Me.gAgentID = pAgentID
            'Get the existing record of the payment:
            dbMain.SelectStatment &= " AND RDAT0PAY_ID = " & PrepareValue(gPaymentRow("ID"))
            'Load the receive card:
            PrepareForm()
            'Prevent the data binder from updating the new record
            'each time new data is done:
            dbMain.IsInstantCommit = False
            dbMain.PerformCloseActions = False
            ' With automatic initialization off, the explicit InitializeControl below is what
            ' loads data, after the filter and flags are in place.
            dbMain.AutoInitialize = False
            'Load the db with data:
            dbMain.InitializeControl()
            'Initialize values shown in new record mode:
            If Not (Me.dbMain.CurrentRowView Is Nothing OrElse Me.dbMain.CurrentRowView.Row.RowState = DataRowState.Unchanged) Then
                'This is to prevent the agentname being set after CancelChanges
                'because when pressing CancelChanges, it will set the agentname
                'to the value of what is shown in the cboAgent (Which is the previous row)
                'so we check if a fresh record is being shown we will initialize
                'txtAgentName as well!
                txtFromAgentName.Value = cboAgent.Text
            End If
            ' Runs after the load so the description and value come from the payment.
            ' SetPaymentInfo clears the dirty flag again when the loaded row was Unchanged.
            Me.SetPaymentInfo(pPaymentRow)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' General constructor. Only the three New modes switch the binder to data entry with no
    ''' instant commit; the Normal modes keep the binder's own defaults and get the plural title.
    ''' </summary>
    Public Sub New(ByVal pOpenMode As OpenModeEnum, ByVal pReceiptType As ReceiptType)
        Me.New() : Try
            Me.gReceiptType = pReceiptType
            Me.gOpenMode = pOpenMode
            ' New cards are saved only by btnOK, which validates and then commits.
            If Me.IsNewCard Then
                'Do not commit changes automatically:
                dbMain.IsInstantCommit = False
                dbMain.PerformCloseActions = False
                'Make sure it's in data entry mode:
                dbMain.DataEntry = True
                Me.Text = SwitchStrings("وصل " & Keyword & " جديد", "New " & Keyword & " Receipt")
            Else
                ' The title is built from Keyword, so for each receipt type it names rent, sell or
                ' receipt vouchers.
                Me.Text = SwitchStrings("وصولات ال" & Keyword, "Receipts")
            End If
            PrepareForm()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private ReadOnly Property IsFree() As Boolean
        Get
            ' Or evaluates both comparisons; that is harmless here because neither has side
            ' effects.
            Return Me.gOpenMode = OpenModeEnum.NewFreeReceive Or Me.gOpenMode = OpenModeEnum.NormalFreeReceive
        End Get
    End Property
    ''' <summary>
    ''' Adjusts the visible controls for the current mode. It runs before the binder loads, so it
    ''' must rely only on gOpenMode and gReceiptType.
    ''' </summary>
    Private Sub PrepareForm()
        'Prepare the form depending on the open mode:
        Try
            Me.SuspendLayout()
            'Check if it's not a normal or new receive card:
            If Not (gOpenMode = OpenModeEnum.NormalReceive Or gOpenMode = OpenModeEnum.NewReceive) Then
                HidePaymentButton()
            End If
            If Me.IsFree Then
                ' Free receipts list only agents with IsOwner = 0. Spend destinations come first,
                ' then the rest sorted by name.
                cboAgent.RowSource = "SELECT ID, Code, NameA FROM RCON0AGN WHERE IsOwner = 0 ORDER BY IsSpendDestination DESC, NameA"
            End If
            ' Filtered and new cards hide the binder toolbar and show OK/Cancel. With ControlBox
            ' off, the card can only be closed through those buttons, which go through validation
            ' and commit.
            If gOpenMode = OpenModeEnum.FilteredReceive Then 'Show OK and cancel buttons
                cboAgent.Enabled = False
                dbMain.Hide()
                pnlOKCancel.Show()
                Me.ControlBox = False 'Do not allow to close the card
            ElseIf Me.IsNewCard Then 'If we are in the new record mode, do not show the toolbar:
                dbMain.Hide()
                pnlOKCancel.Show()
                Me.ControlBox = False
            End If
            ' Receive cards hide the realty picker, and the amount-in-words box takes its exact
            ' location and size.
            If Me.IsReceive Then
                Me.rpMain.Hide()
                Me.lblRealty.Hide()
                'Move the value text to the place of the realty browser:
                txtTheValueText.Location = Me.rpMain.Location
                txtTheValueText.Size = Me.rpMain.Size
            End If
            ' Only rent receipts get page setup. The setup loaded here is saved back in OnClosed
            ' under the same condition.
            If Me.gReceiptType = ReceiptType.Rent Then
                Me.btnPageSetup.Show()
                Me.PrintManager.LoadPageSetup()
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' ResumeLayout runs in Finally so that a failure inside still balances the
            ' SuspendLayout above.
            Me.ResumeLayout()
        End Try
    End Sub
    ''' <summary>
    ''' Any mode not listed falls off the end of the Select, so the function returns the Boolean
    ''' default, False.
    ''' </summary>
    Private Function IsNewCard() As Boolean
        Select Case gOpenMode
            Case OpenModeEnum.NewReceive, OpenModeEnum.NewSpend, OpenModeEnum.NewFreeReceive
                Return True
        End Select
    End Function
    ''' <summary>
    ''' Preview takes the hidden button's position, which keeps the remaining buttons together.
    ''' </summary>
    Private Sub HidePaymentButton()
        btnPayments.Hide()
        btnPreview.Location = btnPayments.Location
    End Sub
    ''' <summary>
    ''' Builds the receipt description for a payment row: the action word plus the formatted
    ''' building name found through the payment's contract. Rent also gets a period text and the
    ''' receipt date. It returns Nothing for a null row, for a contract type other than Sell or
    ''' Rent, or after a reported exception.
    ''' </summary>
    Public Shared Function GetDescription(ByVal pPaymentRow As DataRow, ByVal pContractType As mdlShared.ContractTypesEnum) As String
        Try
            If IsNothing(pPaymentRow) Then Return Nothing
            'Get the building name:
            Dim lBuildingID As Guid = CType(nz(DLookUp("SELECT RCON0BLD_ID FROM RDAT0CNT WHERE ID = " & _
                        PrepareValue(pPaymentRow("RDAT0CNT_ID"), ConditionTargetEnum.ctMDB))), Guid)
            Dim lFromDate As Date = CDate(pPaymentRow("FromDate"))
            Dim lToDate As Date = CDate(pPaymentRow("ToDate"))
            ' A one-month span is shown as a single month using the "M - yyyy" format, so a
            ' FromDate in March shows as "3 - " followed by the year. Any other span is written as
            ' a from/to range in StandardDateFormat. The period is computed for Sell too, but only
            ' Rent uses it.
            Dim lIsMonth As Boolean = SubtractDates(lFromDate, lToDate, True).Months = 1
            'return the description of what this payment is owed to
            Dim lTimePeriodDescription As String
            If lIsMonth Then
                lTimePeriodDescription = SwitchStrings(" عن شهر ", " for month ") & Format(lFromDate, "M - yyyy")
            Else
                lTimePeriodDescription = SwitchStrings(" عن الفترة من ", " for the period from ") & _
                    Format(lFromDate, StandardDateFormat) & SwitchStrings(" إلى ", " to ") & _
                    Format(lToDate, StandardDateFormat)
            End If
            Select Case pContractType
                Case mdlShared.ContractTypesEnum.Sell
                    ' Sell descriptions ignore the payment dates and contain only the action word
                    ' and the building name.
                    Return SwitchStrings("بيع", "Selling") & " " & mdlBuildings.FormatBuildingName(lBuildingID)
                Case mdlShared.ContractTypesEnum.Rent
                    Return SwitchStrings("إيجار", "Renting") & " " & mdlBuildings.FormatBuildingName(lBuildingID) & lTimePeriodDescription & SwitchStrings(", تاريخ الوصل:", ", receipt date:") & " " & Format(lFromDate, StandardDateFormat)
            End Select
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
#End Region
#Region " Controls events "
    Private Sub cboAgent_SelectionChangeCommited(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAgent.SelectionChangeCommitted
        SetAgentName()
    End Sub
    ''' <summary>
    ''' Fills the payer name from the chosen agent only when the box is empty or still holds the
    ''' last auto-filled name. For example, choosing agent A sets the name to A. If the user then
    ''' types "A Jr.", choosing agent B keeps "A Jr.", because it is neither empty nor A. The
    ''' remembered name then becomes "A Jr.".
    ''' </summary>
    Private Sub SetAgentName()
        Try
            'If the Agent Name is ""
            If (txtFromAgentName.Text = "" Or txtFromAgentName.Text = gPreviousAgentName) Then
                'or it still shows the previous agent name,
                'change the name of the agent:
                txtFromAgentName.Value = cboAgent.Text
            End If
            gPreviousAgentName = txtFromAgentName.Text
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub btnPayments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPayments.Click
        Me.ShowLookupPaymentForm()
    End Sub

    ''' <summary>
    ''' Keeps the amount-in-words text in step with each edit of the amount; an empty amount clears
    ''' the words rather than converting an empty string.
    ''' </summary>
    Private Sub txtTheValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTheValue.TextChanged
        'Initialize The Value Text
        If txtTheValue.Text <> "" Then
            txtTheValueText.Value = NumberToText(txtTheValue.Text, True)
        Else
            txtTheValueText.Value = ""
        End If
    End Sub
    Private Sub btnCancelPayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Cancel the selection of payment for a new payment
        CancelPayment()
    End Sub

    ''' <summary>
    ''' ShowCheckPanel also grows or shrinks the form, so the check fields appear without
    ''' overlapping other controls.
    ''' </summary>
    Private Sub rdbCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbCheck.CheckedChanged
        ShowCheckPanel(rdbCheck.Checked)
    End Sub
    ''' <summary>
    ''' Search loads other receipts, so it is refused while the current one has unsaved edits, which
    ''' would otherwise be lost.
    ''' </summary>
    Private Sub dbReceive_SearchRequested(ByVal sender As System.Object, ByRef Filter As String, ByRef KeyValue As System.Guid) Handles dbMain.SearchRequested
        If Not dbMain.IsDirty Then
            LookupReceive(Filter, KeyValue)
        Else
            MsgBoxEx("ينبغي حفظ معلومات الوصل أولاً", "You should save receipt first", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Copies the words text into the row before the update and cancels the update when validation
    ''' fails.
    ''' </summary>
    Private Sub dbReceive_BeforeUpdateRow(ByVal CurrentRow As System.Data.DataRowView, ByRef Cancel As Boolean)
        CurrentRow("TheValueText") = txtTheValueText.Text
        Cancel = Not ValidateEntries()
    End Sub
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            ' Detached means the new row is not yet in the table. The report reads the receipt
            ' from the database by gidID, so the row must be committed first.
            If dbMain.CurrentRowView.Row.RowState = DataRowState.Detached Or dbMain.IsDirty Then
                If MsgBoxEx("ينبغي حفظ معلومات الوصل أولاً" & ControlChars.CrLf & "هل تريد الحفظ الآن؟", "You should save receipt first" & ControlChars.CrLf & "Do you want to save it now?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation) = MsgBoxResult.Cancel Then
                    Return
                Else 'User chose to show report
                    ' A failed commit leaves the card as it is and shows no report.
                    If Not dbMain.CommitChanges() Then Return
                End If
            End If
            Me.ShowReceiveCardReport()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub dbReceive_BeforeDeleteRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbMain.BeforeDeleteRow
        ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
        If MsgBoxEx("هل تريد بالتأكيد حذف هذا الوصل؟", "Are you sure you want to delete this receipt?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
            Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Adds the WHERE conditions for the current mode to the binder's statement before each load.
    ''' ORDER BY is appended last, so every condition comes before it. For example, a normal rent
    ''' receive card adds " AND IsRCV &lt;&gt; 0 AND RDAT0CNT.Type = 0 ORDER BY RDAT0RCV.BillNo"; a
    ''' free card adds "AND RDAT0PAY_ID IS NULL" instead of the type test.
    ''' </summary>
    Private Sub dbReceive_BeforeLoadData(ByVal sender As Object) Handles dbMain.BeforeLoadData
        If Me.gOpenMode = OpenModeEnum.FilteredReceive Then
            dbMain.SelectStatment &= " AND RDAT0PAY_ID = " & PrepareValue(nz(gPaymentRow("ID"), Nothing))
        Else
            If IsReceive Then
                dbMain.SelectStatment &= " AND IsRCV <> 0"
            Else
                dbMain.SelectStatment &= " AND IsRCV = 0"
            End If
            If Not Me.gReceiptType = ReceiptType.Free Then
                ' Joining the enum into the string writes its numeric value, so Rent becomes 0 and
                ' Sell becomes 1 in the SQL.
                dbMain.SelectStatment &= " AND RDAT0CNT.Type = " & gReceiptType
            Else
                dbMain.SelectStatment &= " AND RDAT0PAY_ID IS NULL"
            End If
        End If
        dbMain.SelectStatment &= " ORDER BY RDAT0RCV.BillNo"
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidateEntries() Then
            ' A failed save (e.g. a duplicate number) keeps the card open.
            If dbMain.CommitChanges() Then Close()
        Else
            ' Resetting DialogResult keeps a modal card open after a validation failure, so the
            ' user can correct the entries.
            DialogResult = DialogResult.None
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Hides the base ShowDialog so callers also get row 0 of the binder's table, which in filtered
    ''' mode is the receipt for the given payment. If the table is empty, DataRow stays Nothing. If
    ''' an exception is reported, the default structure is returned.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResultInfo
        Try
            Dim lDialogResult As DialogResult = MyBase.ShowDialog()
            Dim lDialogResultInfo As DialogResultInfo
            lDialogResultInfo.DialogResult = lDialogResult
            If dbMain.DataTable.Rows.Count > 0 Then
                lDialogResultInfo.DataRow = dbMain.DataTable.Rows(0)
            End If
            Return lDialogResultInfo
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Starts a new receipt row. The bill number comes first. Filtered mode then copies the agent,
    ''' payment link, amount and date from the payment, while every other mode stamps the current
    ''' time. Direction and payment type are set for all modes, and IsPaid is set only for free
    ''' receipts.
    ''' </summary>
    Private Sub dbMain_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbMain.BeforeInsertRow
        Try
            GenerateNewBillNo(Row)
            With Row
                'Initialize a new record:
                Select Case Me.gOpenMode
                    Case OpenModeEnum.FilteredReceive
                        .Item("RCON0AGN_ID") = gAgentID
                        .Item("RDAT0PAY_ID") = gPaymentRow("ID")
                        .Item("TheValue") = gPaymentRow("PayValue")
                        .Item("BillDate") = gPaymentRow("PayDate")
                    Case Else
                        .Item("BillDate") = Date.Now
                End Select
                ' The stored IsRCV comes from IsReceive, so a filtered or free card always records
                ' a receipt, not a spend.
                .Item("IsRCV") = Me.IsReceive()
                .Item("PaymentType") = grpPaymentType.Value
                If Me.IsFree Then
                    .Item("IsPaid") = True
                End If
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' In filtered mode an empty result means the payment has no receipt yet, so the caption
    ''' announces a new one.
    ''' </summary>
    Private Sub dbReceive_AfterLoadData(ByVal sender As Object) Handles dbMain.AfterLoadData
        Try
            If gOpenMode = OpenModeEnum.FilteredReceive AndAlso dbMain.DataTable.Rows.Count = 0 Then
                Caption = New SharedLibrary.SharedLibraryShared.DualStrings(" - وصل " & Keyword & " جديد", "New " & Keyword & " Receipt")
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region
#Region " Data Manipulation "
    ''' <summary>
    ''' Lets the user pick a payment for the selected agent. The list holds payments of open
    ''' contracts of this receipt type that are unpaid and have no receipt. The sort by LEN first
    ''' puts contract "9" before "10", which a plain text sort would reverse.
    ''' </summary>
    Private Sub ShowLookupPaymentForm()
        Try
            If ValidateAgent() Then
                Dim lAgentID As Guid = CType(cboAgent.SelectedValue, Guid)
                Dim lStatement As String = "SELECT Q_RDAT0PAY.ID, Q_RDAT0PAY.RDAT0CNT_ID, Q_RDAT0PAY.PayNo, Q_RDAT0PAY.PayValue, Q_RDAT0PAY.PayDate, Q_RDAT0PAY.ToDate, Q_RDAT0PAY.FromDate, RDAT0CNT.ContractNo, RCON0BLD.NameA AS BuildingName FROM RCON0BLD RIGHT JOIN (RDAT0CNT RIGHT JOIN Q_RDAT0PAY ON RDAT0CNT.ID = Q_RDAT0PAY.RDAT0CNT_ID) ON RCON0BLD.ID = RDAT0CNT.RCON0BLD_ID WHERE RDAT0CNT_ID IN (SELECT ID AS ContractID FROM RDAT0CNT WHERE Type = " & gReceiptType & " AND IsClosed = 0 AND RCON0AGN_ID = " & PrepareValue(cboAgent.Value, ConditionTargetEnum.ctMDB) & ") AND ((IsPaid = 0) AND RDAT0RCV_ID IS NULL)"
                ' In the statement's order: ToDate comes before FromDate.
                Dim lArabicColumns As String() = New String() {"رقم الدفعة", "قيمة الدفعة", "تاريخ الاستحقاق", "إلى تاريخ", "من تاريخ", "رقم العقد", "اسم العقار"}
                Dim lEnglishColumns As String() = New String() {"Payment No", "Payment Value", "Due Date", "To Date", "From Date", "Contract No", "Realty"}

                'Include the payment already selected for this receipt:
                If Not IsVoid(gidRDAT0PAY_ID.Value) Then
                    ' AND binds tighter than OR, so this clause adds the already linked payment
                    ' whatever its agent, contract or paid state. It stays selectable after it has
                    ' been marked paid.
                    lStatement = lStatement & " OR (Q_RDAT0PAY.ID = " & PrepareValue(gidRDAT0PAY_ID.Value, ConditionTargetEnum.ctMDB) & ")"
                End If
                lStatement &= " ORDER BY LEN(RDAT0CNT.ContractNo), RDAT0CNT.ContractNo, PayNo"
                Dim lColumns As String()
                If SLConstants.IsArabic Then
                    lColumns = lArabicColumns
                Else
                    lColumns = lEnglishColumns
                End If
                Dim lReturn As ValueListReturn = ShowValueList(lStatement, "ID", gidRDAT0PAY_ID.Value, lColumns, SwitchStrings("اختيار دفعة", "Payments"), SwitchStrings("لا توجد دفعات غير مسددة لهذا العميل", "No unpaid payments for the agent"), True, FlatStyle.Flat)
                ' An empty return (such as a cancelled list) leaves the current link untouched. A
                ' value without a row still clears the description and amount.
                If Not lReturn.IsEmpty Then
                    gidRDAT0PAY_ID.Value = lReturn.Value
                    If Not IsNothing(lReturn.Row) Then
                        SetPaymentInfo(lReturn.Row.Row)
                    Else
                        SetPaymentInfo(Nothing)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#Region " Get Values "
    ''' <summary>
    ''' Returns the full payment row. After a reported exception it returns Nothing.
    ''' </summary>
    Private Function GetPaymentRow(ByVal pPaymentID As Guid) As DataRow
        Try
            Return DLookUpRow("SELECT * FROM RDAT0PAY WHERE ID = " & PrepareValue(pPaymentID, DataTypeEnum.dtGUID))
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Finds the building through the contract's RCON0BLD_ID. It returns Nothing if the lookup
    ''' throws.
    ''' </summary>
    Private Shared Function GetBuildingRow(ByVal pContractID As Guid) As DataRow
        Try
            Return DLookUpRow("SELECT * FROM RCON0BLD WHERE ID IN (SELECT RCON0BLD_ID FROM RDAT0CNT WHERE ID = " & PrepareValue(pContractID, DataTypeEnum.dtGUID) & ")")
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Plain lookup of a building row by its own ID; it returns Nothing on a reported exception.
    ''' </summary>
    Private Shared Function GetParentBuildingRow(ByVal pBuildingID As Guid) As DataRow
        Try
            Return DLookUpRow("SELECT * FROM RCON0BLD WHERE ID = " & PrepareValue(pBuildingID, DataTypeEnum.dtGUID))
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Unlinks the payment and clears its description, amount and words only when the user
    ''' confirms. If the row had a payment when it became current, the BeforeCommit check then asks
    ''' again before saving.
    ''' </summary>
    Private Sub CancelPayment()
        Try
            Dim lResult As MsgBoxResult = MsgBoxEx("هل تريد بالتأكيد إلغاء الدفعة من هذا الوصل؟", "Do you want cancel the payment from this receipt?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation)
            If lResult = MsgBoxResult.Yes Then
                gidRDAT0PAY_ID.Value = Nothing
                SetPaymentInfo(Nothing)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' The height is stored before the form grows, so the collapse returns to the exact earlier
    ''' size. For example, with a height of 400 and a panel height of 80, the form shows at 480 and
    ''' returns to 400.
    ''' </summary>
    Private Sub ShowCheckPanel(ByVal pShow As Boolean)
        Try
            If pShow Then
                'Adjust height:
                gOriginalHeight = Me.Height
                Me.Height = Me.Height + pnlCheck.Height
            Else
                Me.Height = gOriginalHeight
            End If
            pnlCheck.Visible = pShow
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the receive lookup dialog. It writes the filter and ID back to the caller only when
    ''' the dialog returns OK with at least one matching row; otherwise the caller's values are left
    ''' unchanged.
    ''' </summary>
    Private Function LookupReceive(ByRef pFilter As String, ByRef pReceiveID As Guid) As String
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim lFrmLookupReceive As New frmLookupReceive_Spend(frmLookupReceive_Spend.OpenModesEnum.Receive)
            Dim lReturn As frmLookupReceive_Spend.LookupReceiveReturnStructure = lFrmLookupReceive.ShowDialog
            If lReturn.DialogResult = DialogResult.OK And lReturn.RowsCount > 0 Then
                pFilter = lReturn.Criteria
                pReceiveID = lReturn.ReceiveID
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
#End Region
#Region " Print Receipt "
    Private Sub btnPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageSetup.Click
        PrintManager.ShowPageSetupDialog()
    End Sub
    Private _PrintManager As mdlShared.RentReceiptPrintManager
    ''' <summary>
    ''' Created on first use and then reused, so the page setup loaded in PrepareForm, the dialog,
    ''' the print call and the save in OnClosed all share one manager.
    ''' </summary>
    Private ReadOnly Property PrintManager() As mdlShared.RentReceiptPrintManager
        Get
            If _PrintManager Is Nothing Then
                _PrintManager = New mdlShared.RentReceiptPrintManager
            End If
            Return _PrintManager
        End Get
    End Property
    ''' <summary>
    ''' The base close handling runs first, then rent cards save any page setup the user changed.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)
        If gReceiptType = ReceiptType.Rent Then
            Me.PrintManager.SavePageSetup()
        End If
    End Sub
    ''' <summary>
    ''' Chooses a template by receipt type. Receive and free cards with a template name are printed
    ''' directly from a fresh database row. All other cards, including spend cards, open the receive
    ''' report in a report viewer inside the same MDI parent.
    ''' </summary>
    Private Sub ShowReceiveCardReport()
        Dim lReportName As String
        Try
            Cursor.Current = Cursors.WaitCursor
            Select Case Me.gReceiptType
                Case ReceiptType.Rent
                    lReportName = MRConstants.RentReceiptTemplateFileName
                Case ReceiptType.Free
                    lReportName = MRConstants.ReceiptTemplateFileName
                Case ReceiptType.Sell
                    lReportName = MRConstants.SellReceiptTemplateFileName
            End Select

            ' Comparing a String with Nothing treats Nothing as an empty string, so an empty
            ' template name also falls through to the report viewer.
            If (Me.IsReceive Or Me.IsFree) AndAlso lReportName <> Nothing Then
                ' Limited to IsRCV <> 0 and this card's ID. The right joins keep the receipt even
                ' when it has no payment, contract or building, and the payment period fields are
                ' included for the print manager.
                Dim lReceiveRow As DataRow = DLookUpRow("SELECT RDAT0RCV.ID, RDAT0RCV.BillNo, RDAT0RCV.BillDate, RDAT0RCV.TheValue, RDAT0RCV.TheValueText, RDAT0RCV.IsPaid, RDAT0RCV.FromAgentName, RDAT0RCV.IsRCV, RDAT0RCV.PaymentType, RCON0BLD.ID AS RCON0BLD_ID, RCON0BLD.CODE AS RCON0BLD_CODE, RCON0BLD.BType, RCON0BLD.RCON0BLD_ID AS RCON0BLD_Building_ID, RCON0BLD.NameA AS RCON0BLD_NameA, RCON0LVL.NameA AS Floor, RCON0BLD_Building.NameA AS RCON0BLD_Building_NameA, RDAT0RCV.RCON0AGN_ID AS AgentID, RDAT0RCV.Description, RCON0AGN.NameA AS AgentName, RCON0AGN_1.NameA AS OwnerName, RDAT0PAY.PayNo, RDAT0CNT.ContractNo, RDAT0RCV.CheckNo, RDAT0RCV.CheckDate, RDAT0RCV.BankName, RDAT0PAY.FromDate, RDAT0PAY.ToDate, RDAT0PAY.PayNo, RDAT0PAY.PayValue FROM (RCON0AGN RIGHT JOIN (((RCON0LVL RIGHT JOIN (RCON0BLD AS RCON0BLD_Building RIGHT JOIN (RCON0BLD RIGHT JOIN RDAT0CNT ON RCON0BLD.ID = RDAT0CNT.RCON0BLD_ID) ON RCON0BLD_Building.ID = RCON0BLD.RCON0BLD_ID) ON RCON0LVL.ID = RCON0BLD.RCON0LVL_ID) RIGHT JOIN RDAT0PAY ON RDAT0CNT.ID = RDAT0PAY.RDAT0CNT_ID) RIGHT JOIN RDAT0RCV ON RDAT0PAY.ID = RDAT0RCV.RDAT0PAY_ID) ON RCON0AGN.ID = RDAT0CNT.RCON0AGN_ID) LEFT JOIN RCON0AGN AS RCON0AGN_1 ON RCON0BLD.RCON0OWN_ID = RCON0AGN_1.ID WHERE RDAT0RCV.IsRCV <> 0 AND RDAT0RCV.ID = " & PrepareValue(gidID.Value))
                PrintManager.ReceiptType = Me.gReceiptType
                PrintManager.Print(lReceiveRow)
                ' Only the table the lookup created is disposed; the printed values have already
                ' been used by Print.
                lReceiveRow.Table.Dispose()
            Else
                Dim lReceiveReport As New crpReceiveCardReport
                Dim lFrmReportViewer As New frmReportViewer
                lFrmReportViewer.MdiParent = Me.MdiParent
                ' The agent is inner-joined on the receipt's own agent ID, so a receipt without an
                ' agent yields no report rows. The other joins stay optional.
                Dim lStatement As String = "SELECT RDAT0RCV.ID, RDAT0RCV.BillNo, RDAT0RCV.BillDate, RDAT0RCV.TheValue, RDAT0RCV.TheValueText, RDAT0RCV.IsPaid, RDAT0RCV.FromAgentName, RDAT0RCV.IsRCV, RDAT0RCV.PaymentType, RCON0BLD.ID AS RCON0BLD_ID, RCON0BLD.CODE AS RCON0BLD_CODE, RCON0BLD.BType, RCON0BLD.RCON0BLD_ID AS RCON0BLD_Building_ID, RCON0BLD.NameA AS RCON0BLD_NameA, RCON0LVL.NameA AS Floor, RCON0BLD_Building.NameA AS RCON0BLD_Building_NameA, RDAT0RCV.RCON0AGN_ID AS AgentID, RDAT0RCV.Description, RCON0AGN.NameA AS AgentName, RCON0AGN_1.NameA AS OwnerName, RDAT0PAY.PayNo, RDAT0CNT.ContractNo, RDAT0RCV.CheckNo, RDAT0RCV.CheckDate, RDAT0RCV.BankName FROM RCON0AGN INNER JOIN ((((RCON0LVL RIGHT JOIN (RCON0BLD AS RCON0BLD_Building RIGHT JOIN (RCON0BLD RIGHT JOIN RDAT0CNT ON RCON0BLD.ID = RDAT0CNT.RCON0BLD_ID) ON RCON0BLD_Building.ID = RCON0BLD.RCON0BLD_ID) ON RCON0LVL.ID = RCON0BLD.RCON0LVL_ID) LEFT JOIN RCON0AGN AS RCON0AGN_1 ON RCON0BLD.RCON0OWN_ID = RCON0AGN_1.ID) RIGHT JOIN RDAT0PAY ON RDAT0CNT.ID = RDAT0PAY.RDAT0CNT_ID) RIGHT JOIN RDAT0RCV ON RDAT0PAY.ID = RDAT0RCV.RDAT0PAY_ID) ON RCON0AGN.ID = RDAT0RCV.RCON0AGN_ID WHERE RDAT0RCV.ID = " & PrepareValue(gidID.Value, ConditionTargetEnum.ctMDB)
                Dim lReportData As DataTable = DlookupTable(lStatement)
                Dim lDataView As DataView
                ' If the lookup returns no table, the view is passed as Nothing along with the
                ' statement.
                If Not lReportData Is Nothing Then lDataView = lReportData.DefaultView
                lFrmReportViewer.ShowReceiveReport(New frmReportViewer.ReceiveReportInfo(lStatement, lDataView, frmReportViewer.ReceiveReportInfo.CardsOnPageEnum.OneCard, False, True), gReceiptType)
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' The cursor is reset in Finally so it does not stay busy after a failure.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
#End Region
#Region " Errors handling "
    ''' <summary>
    ''' A unique-key clash on the bill number is explained with the number and agent, and focus
    ''' moves to the number. Every data error also resets DialogResult, so a modal card stays open
    ''' for correction.
    ''' </summary>
    Private Sub dbReceive_DataExceptionOccured(ByVal DataException As System.Exception, ByVal DataOperation As SharedLibrary.SharedLibraryData.DataOperationsEnum, ByRef ShowDefaultMessage As Boolean) Handles dbMain.DataExceptionOccured
        Try
            If DataExceptionServer.GetExceptionType(DataException) = DataExceptionServer.DataExceptionTypesEnum.UniqueConstraintViolation Then
                MsgBoxEx(SwitchStrings("هناك وصل إيجار/ بيع أو سند صرف آخر يحمل الرقم ", "There is already a receipt or voucher with number: ") & txtBillNo.Text & SwitchStrings(" للعميل ", " for agent: ") & cboAgent.Text & SwitchStrings(", الرجاء اختيار رقم أخر للسند", ", please use another number"), MsgBoxStyle.Exclamation)
                txtBillNo.Focus() 'Focus on the receive No.
            End If
            DialogResult = DialogResult.None
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' The next bill number is the maximum plus one among rows of the same direction. CInt(True) is
    ''' -1 in VB, so receive cards filter on "IsRCV = -1" and spend cards on "IsRCV = 0". Receipts
    ''' and spend vouchers are therefore numbered separately.
    ''' </summary>
    Private Sub GenerateNewBillNo(ByVal pNewRow As DataRowView)
        Try
            pNewRow("BillNo") = GetMaxPlusOne("RDAT0RCV", "BillNo", "IsRCV = " & CInt(Me.IsReceive()), False)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' True for every mode except NewSpend and NormalSpend, so filtered and free cards count as
    ''' receive cards.
    ''' </summary>
    Private ReadOnly Property IsReceive() As Boolean
        Get
            Return Not (gOpenMode = OpenModeEnum.NewSpend Or gOpenMode = OpenModeEnum.NormalSpend)
        End Get
    End Property
    ''' <summary>
    ''' Asks for confirmation only when the row had a payment on arrival (gHasPayment) but none now,
    ''' meaning the link was removed during this edit.
    ''' </summary>
    Private Sub dbReceive_BeforeCommit(ByRef Cancel As Boolean)
        Try
            If IsVoid(gidRDAT0PAY_ID.Value) And gHasPayment Then
                If MsgBoxEx("هذا الوصل غير مرتبط بدفعة هل تريد بالتأكيد حفظه؟", "This receipt is not associated with a payment, do you want to save it anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                    Cancel = True
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Takes the snapshot that BeforeCommit compares against, each time the binder moves to another
    ''' row.
    ''' </summary>
    Private Sub dbReceive_Current(ByVal CurrentRow As System.Data.DataRowView) Handles dbMain.Current
        Try
            gHasPayment = Not IsVoid(Me.gidRDAT0PAY_ID.Value)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Fills or clears the payment-derived fields. The row state is captured first because writing
    ''' the fields marks the row dirty. If the row was Unchanged, the dirty flag is cleared again,
    ''' so just showing a payment does not ask the user to save.
    ''' </summary>
    Private Sub SetPaymentInfo(ByVal pPaymentRow As DataRow)
        Try
            'Save The State of current row before setting value:
            Dim lCurrentState As DataRowState
            ' With no current row, lCurrentState keeps the value 0. DataRowState has no member
            ' with that value, so the dirty reset below is skipped.
            If Not dbMain.CurrentRowView Is Nothing Then
                lCurrentState = Me.dbMain.CurrentRowView.Row.RowState
            End If
            If Not IsNothing(pPaymentRow) Then
                Dim lContractType As mdlShared.ContractTypesEnum
                ' For Free receipts neither Case matches, so lContractType keeps its default value
                ' when passed to GetDescription.
                Select Case Me.gReceiptType
                    Case ReceiptType.Rent
                        lContractType = mdlShared.ContractTypesEnum.Rent
                    Case ReceiptType.Sell
                        lContractType = mdlShared.ContractTypesEnum.Sell
                End Select

                txtDescription.Value = GetDescription(pPaymentRow, lContractType)
                ' nz turns a null PayValue into 0, so the words conversion always gets a number.
                txtTheValue.Value = nz(pPaymentRow("PayValue"), 0)
                'Initialize The Value Text
                txtTheValueText.Value = NumberToText(txtTheValue.Text, True)
            Else
                'Clear the fields
                txtDescription.Value = ""
                txtTheValue.Value = ""
                txtTheValueText.Value = ""
            End If
            'The record was unchanged, so we reset its dirty state
            If lCurrentState = DataRowState.Unchanged Then
                dbMain.SetDirty(False)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the fields in display order. At the first failure it shows a message, focuses the
    ''' offending control where there is one, and returns False. A payment link is required only for
    ''' receive cards that are not free. The check number, date and bank name are required only when
    ''' the chosen payment type is the check option.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        ValidateEntries = True
        Try
            If txtBillNo.Text = "" Then
                MsgBoxEx("يجب إدخال رقم الوصل", "You should enter receipt No.", MsgBoxStyle.Exclamation)
                txtBillNo.Focus()
                ValidateEntries = False
                Exit Function
            End If
            If txtBillDate.Text = "" Then
                MsgBoxEx("يحب إدخال تاريخ الوصل", "You should enter receipt date", MsgBoxStyle.Exclamation)
                txtBillDate.Focus()
                ValidateEntries = False
                Exit Function
            End If
            If cboAgent.Text = "" Then
                MsgBoxEx("يجب تحديد العميل", "You must select the agent", MsgBoxStyle.Exclamation)
                cboAgent.Focus()
                ValidateEntries = False
                Exit Function
            End If
            ' The agent combo and the payer name are both required, because a user can clear the
            ' name after the agent has filled it.
            If txtFromAgentName.Text = "" Then
                MsgBoxEx("يجب تحديد العميل", "You must select the agent", MsgBoxStyle.Exclamation)
                txtFromAgentName.Focus()
                ValidateEntries = False
                Exit Function
            End If
            If IsVoid(gidRDAT0PAY_ID.Value) And IsReceive() And Not IsFree() Then
                MsgBoxEx("الرجاء تحديد الدفعة", "Please specify a payment", MsgBoxStyle.Exclamation)
                ValidateEntries = False
                Exit Function
            End If
            If txtTheValue.Text = "" Then
                MsgBoxEx("يجب إدخال قيمة الوصل", "You must enter receipt value", MsgBoxStyle.Exclamation)
                txtTheValue.Focus()
                ValidateEntries = False
                Exit Function
            End If
            If CType(grpPaymentType.Value, Integer) = rdbCheck.OptionValue Then
                If txtCheckNo.Text = "" Then
                    MsgBoxEx("الدفع من خلال شيك, لذا يجب إدخال رقم الشيك", "You should enter check No.", MsgBoxStyle.Exclamation)
                    txtCheckNo.Focus()
                    ValidateEntries = False
                    Exit Function
                End If
                ' OrElse skips IsDate on an empty text. A non-empty text that is not a valid date
                ' is rejected as well.
                If txtCheckDate.Text = "" OrElse Not IsDate(txtCheckDate.Text) Then
                    txtCheckDate.Focus()
                    MsgBoxEx("الدفع من خلال شيك, لذا يجب تحديد تاريخ الشيك", "You should enter check date", MsgBoxStyle.Exclamation)
                    ValidateEntries = False
                    Exit Function
                End If
                If txtBankName.Text = "" Then
                    txtBankName.Focus()
                    MsgBoxEx("الدفع من خلال شيك, أدخل اسم البنك", "Enter bank name", MsgBoxStyle.Exclamation)
                    ValidateEntries = False
                    Exit Function
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Returns False with a message when no agents are defined or none is selected. The payment
    ''' lookup depends on this check, because it reads cboAgent.SelectedValue right after.
    ''' </summary>
    Private Function ValidateAgent() As Boolean
        Try
            ValidateAgent = True
            If cboAgent.Items.Count > 0 Then
                If IsNothing(cboAgent.SelectedValue) Then
                    MsgBoxEx("اختر أحد العملاء لترى الدفعات التابعة له", "Select an agent to display his payments", MsgBoxStyle.Exclamation)
                    cboAgent.Focus()
                    ValidateAgent = False
                    Exit Function
                End If
            Else
                MsgBoxEx("لا يوجد عملاء معرفين, يمكنك تعريف عملاء من شاشة العملاء", "There is no defined agents you must enter new agent in agents screen", MsgBoxStyle.Information)
                ValidateAgent = False
                Exit Function
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
#Region " Building Parent Building Control "
    ''' <summary>
    ''' The form closes first and the result is set afterwards.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
        DialogResult = DialogResult.OK
    End Sub
    ''' <summary>
    ''' Ignores the echo caused by gidRCON0BLD_ID_ValueChanged; only a user change in rpMain writes
    ''' back to the bound field.
    ''' </summary>
    Private Sub rpMain_BuildingChanged(ByVal sender As Object) Handles rpMain.BuildingChanged
        If Not gBuildingChangedInternally Then
            Me.gidRCON0BLD_ID.Value = rpMain.BuildingID
        End If
    End Sub
    ''' <summary>
    ''' For example, a user picks a building in rpMain, the bound field changes and this handler
    ''' runs. It pushes the same ID back into rpMain with the flag set, so rpMain's BuildingChanged
    ''' returns without writing, and the cycle stops.
    ''' </summary>
    Private Sub gidRCON0BLD_ID_ValueChanged(ByVal sender As SharedLibrary.IEControl) Handles gidRCON0BLD_ID.ValueChanged
        gBuildingChangedInternally = True
        rpMain.BuildingID = gidRCON0BLD_ID.Value
        gBuildingChangedInternally = False
    End Sub
#End Region
    ''' <summary>
    ''' Toolbar saves are validated the same way as btnOK.
    ''' </summary>
    Private Sub dbMain_BeforeCommit(ByRef Cancel As Boolean) Handles dbMain.BeforeCommit
        Cancel = Not ValidateEntries()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        If Me.IsNewCard Then
            'Default To null value not to make the cash as default
            Me.cboAgent.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Maps each receipt type to the FormEnum value reported to the base form; Sell maps to
    ''' BuyReceipt.
    ''' </summary>
    Protected Overrides ReadOnly Property FormType() As mdlShared.FormEnum
        Get
            Select Case gReceiptType
                Case ReceiptType.Free
                    Return FormEnum.FreeReceipt
                Case ReceiptType.Rent
                    Return FormEnum.RentReceipt
                Case ReceiptType.Sell
                    Return FormEnum.BuyReceipt
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tells the base form that dbMain is the binder for this card.
    ''' </summary>
    Protected Overrides ReadOnly Property MasterDataBinder() As SharedLibrary.DataBinder
        Get
            Return Me.dbMain
        End Get
    End Property

    ''' <summary>
    ''' Returned by the ShowDialog overload. DataRow is Nothing when the binder's table has no rows.
    ''' </summary>
    Public Structure DialogResultInfo
        Dim DialogResult As DialogResult
        Dim DataRow As DataRow
    End Structure
#End Region
End Class 'frmReceiveSpend
