' Lists money records in a grid in one of four open modes: spend, receipts tied to contracts, free
' receipts, or a general balance. The form filters the rows by building, agent and query criteria,
' totals them, and prints the ticked rows as a report or as receipt cards. The constructor stores
' the mode and contract type, and Initializer then picks the base SELECT, the captions, the
' permissions and the layout. Show runs Execute, where PrepareQueryStatment(False) turns
' gBaseSelectStatment plus gCriteria into gSelectStatment, InitializeData reloads the grid, and
' ManageTotals sums the result. The preview buttons rebuild the statement with pForPrint True
' before GetReportDataView collects the ticked rows. In Receive mode, paid flags and deletions
' stay in the DataTable until SaveReceiveChangedRows writes them through an OleDb adapter; unsaved
' edits block previews and prompt on reload and close.
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared
Imports System.ComponentModel

Public Class frmAllReceive_Spend

#Region "Declartions"

    ''' <summary>
    ''' A pair of sums for one period. ManageTotals fills one side or both depending on the mode.
    ''' For example, Debit 500 and Credit 200 give Balance 300 and SignedBalance -300, and
    ''' SetBalanceDescription shows that as Debit.
    ''' </summary>
    Public Structure Total
        Public Debit As Double
        Public Credit As Double
        Public Sub New(ByVal pDebit As Double, ByVal pCredit As Double)
            Me.Debit = pDebit
            Me.Credit = pCredit
        End Sub

        ''' <summary>
        ''' Unsigned, so it loses which side is larger; only SignedBalance keeps the direction.
        ''' </summary>
        Public ReadOnly Property Balance() As Double
            Get
                Return Math.Abs(Debit - Credit)
            End Get
        End Property
        ''' <summary>
        ''' Credit minus Debit. Its sign alone decides the Debit/Credit text in
        ''' SetBalanceDescription.
        ''' </summary>
        Public ReadOnly Property SignedBalance() As Double
            Get
                Return Credit - Debit
            End Get
        End Property
    End Structure
    ''' <summary>
    ''' Selects which of the three description labels SetBalanceDescription writes to.
    ''' </summary>
    Public Enum TotalTypesEnum
        Total
        PreviousTotal
        GrandTotal
    End Enum
    ''' <summary>
    ''' Fixed at construction. Nearly every method branches on it to choose the base query, the
    ''' totals columns, the grid captions and the report.
    ''' </summary>
    Public Enum OpenModesEnum
        Spend
        Receive
        Balance
        FreeReceive
    End Enum
    ''' <summary>
    ''' ShowBalanceCheckReport fills Totals as three entries: previous total, period total, then
    ''' grand total.
    ''' </summary>
    Public Structure BalanceCheckReportInfo
        Public Totals() As Total
        Public FromDate As String
        Public ToDate As String
    End Structure
    Friend Structure QueryStatments
        ''' <summary>
        ''' Gives the receive grid columns, with each receipt linked through its payment and
        ''' contract to the unit, its parent building and the floor. The right joins keep receipts
        ''' that have no payment or contract.
        ''' </summary>
        Public Const AllReceive As String = "SELECT RDAT0RCV.ID, RDAT0RCV.BillNo, RDAT0RCV.BillDate, RDAT0RCV.TheValue, RDAT0RCV.TheValueText, RDAT0RCV.IsPaid, RDAT0RCV.FromAgentName, RDAT0RCV.IsRCV, RDAT0RCV.PaymentType, RDAT0RCV.CheckNo, RDAT0RCV.CheckDate, RDAT0RCV.BankName, RCON0BLD.ID AS RCON0BLD_ID, RCON0BLD.CODE AS RCON0BLD_CODE, RCON0BLD.BType, RCON0BLD.RCON0BLD_ID AS RCON0BLD_Building_ID, RCON0BLD.NameA AS RCON0BLD_NameA, RCON0LVL.NameA AS Floor, RCON0BLD_Building.NameA AS RCON0BLD_Building_NameA, RDAT0RCV.RCON0AGN_ID AS AgentID, RDAT0RCV.Description FROM ((RCON0LVL RIGHT JOIN (RCON0BLD AS RCON0BLD_Building RIGHT JOIN (RCON0BLD RIGHT JOIN RDAT0CNT ON RCON0BLD.ID = RDAT0CNT.RCON0BLD_ID) ON RCON0BLD_Building.ID = RCON0BLD.RCON0BLD_ID) ON RCON0LVL.ID = RCON0BLD.RCON0LVL_ID) RIGHT JOIN RDAT0PAY ON RDAT0CNT.ID = RDAT0PAY.RDAT0CNT_ID) RIGHT JOIN RDAT0RCV ON RDAT0PAY.ID = RDAT0RCV.RDAT0PAY_ID WHERE RDAT0RCV.IsRCV <> 0"

        ''' <summary>
        ''' Contains the same columns as AllReceive, plus the contract's agent name, the unit
        ''' owner's name, the contract number and the payment's number, period and value. Card
        ''' printing needs these extra columns.
        ''' </summary>
        Public Const ReceiveCard As String = "SELECT RDAT0RCV.ID, RDAT0RCV.BillNo, RDAT0RCV.BillDate, RDAT0RCV.TheValue, RDAT0RCV.TheValueText, RDAT0RCV.IsPaid, RDAT0RCV.FromAgentName, RDAT0RCV.IsRCV, RDAT0RCV.PaymentType, RCON0BLD.ID AS RCON0BLD_ID, RCON0BLD.CODE AS RCON0BLD_CODE, RCON0BLD.BType, RCON0BLD.RCON0BLD_ID AS RCON0BLD_Building_ID, RCON0BLD.NameA AS RCON0BLD_NameA, RCON0LVL.NameA AS Floor, RCON0BLD_Building.NameA AS RCON0BLD_Building_NameA, RDAT0RCV.RCON0AGN_ID AS AgentID, RDAT0RCV.Description, RCON0AGN.NameA AS AgentName, RCON0AGN_1.NameA AS OwnerName, RDAT0PAY.PayNo, RDAT0CNT.ContractNo, RDAT0RCV.CheckNo, RDAT0RCV.CheckDate, RDAT0RCV.BankName, RDAT0PAY.FromDate, RDAT0PAY.ToDate, RDAT0PAY.PayNo, RDAT0PAY.PayValue FROM (RCON0AGN RIGHT JOIN (((RCON0LVL RIGHT JOIN (RCON0BLD AS RCON0BLD_Building RIGHT JOIN (RCON0BLD RIGHT JOIN RDAT0CNT ON RCON0BLD.ID = RDAT0CNT.RCON0BLD_ID) ON RCON0BLD_Building.ID = RCON0BLD.RCON0BLD_ID) ON RCON0LVL.ID = RCON0BLD.RCON0LVL_ID) RIGHT JOIN RDAT0PAY ON RDAT0CNT.ID = RDAT0PAY.RDAT0CNT_ID) RIGHT JOIN RDAT0RCV ON RDAT0PAY.ID = RDAT0RCV.RDAT0PAY_ID) ON RCON0AGN.ID = RDAT0CNT.RCON0AGN_ID) LEFT JOIN RCON0AGN AS RCON0AGN_1 ON RCON0BLD.RCON0OWN_ID = RCON0AGN_1.ID WHERE RDAT0RCV.IsRCV <> 0"

        ''' <summary>
        ''' Sorts by parent building name, then unit name, then newest receipt first.
        ''' GetReceiveOrderByClause falls back to this or the matching card constant, whose text is
        ''' identical.
        ''' </summary>
        Public Const AllReceiveOrderByClauseDeafult As String = " ORDER BY RCON0BLD_Building.NameA, RCON0BLD.NameA, RDAT0RCV.BillDate DESC"
        Public Const ReceiveCardOrderByClauseDefault As String = " ORDER BY RCON0BLD_Building.NameA, RCON0BLD.NameA, RDAT0RCV.BillDate DESC"
        Public Const AllReceiveOrderByClauseBase As String = " ORDER BY RCON0BLD_Building.NameA"
        Public Const ReceiveCardOrderByClauseBase As String = " ORDER BY RCON0BLD_1.NameA"
    End Structure
    ''' <summary>
    ''' The three commands of the Selection column's context menu, applied by ChangeSelection.
    ''' </summary>
    Private Enum SelectionCommandsEnum
        SelectAll
        UnSelectAll
        ReversSelection
    End Enum
    ''' <summary>
    ''' Created on first use by the PrintManager property; read only through that property.
    ''' </summary>
    Private _PrintManager As RentReceiptPrintManager
    ''' <summary>
    ''' The per-mode SELECT without user filters. Initializer sets it, and in Receive mode
    ''' PrepareBaseQueryStatmentInReceiveMode replaces it before every query.
    ''' </summary>
    Private gBaseSelectStatment As String
    ''' <summary>
    ''' The complete statement last built by PrepareQueryStatment. InitializeData loads the grid
    ''' from it, and card printing reloads rows from it.
    ''' </summary>
    Private gSelectStatment As String
    ''' <summary>
    ''' The WHERE text from qmMain with the building filter added. ManageTotals reuses it to build
    ''' the previous-total query.
    ''' </summary>
    Private gCriteria As String
    Private Const cIsReceivePaidColumnName As String = "IsPaid"
    Private gContractType As ContractTypesEnum
    ''' <summary>
    ''' Boolean tick column added to every loaded table. Ticked rows are the ones printed, and its
    ''' edits are not counted as data changes.
    ''' </summary>
    Private Const cSelectionColumnName As String = "Selection"
#End Region
#Region "Constractor"
    ''' <summary>
    ''' Defaults the contract type to Rent.
    ''' </summary>
    Public Sub New(ByVal pOpenMode As OpenModesEnum)
        MyClass.New(pOpenMode, mdlShared.ContractTypesEnum.Rent)
    End Sub

    ''' <summary>
    ''' InitializeComponent must run before Initializer because Initializer moves and captions
    ''' controls. Both fields are set first because Initializer branches on them.
    ''' </summary>
    Public Sub New(ByVal pOpenMode As OpenModesEnum, ByVal pContractType As ContractTypesEnum)
        MyBase.New()
        InitializeComponent()
        Me.gOpenMode = pOpenMode
        Me.gContractType = pContractType
        Me.Initializer()
    End Sub
#End Region

#Region "Variables Declaration"
    Private gOpenMode As OpenModesEnum
    ''' <summary>
    ''' gTotal holds the rows shown, gPreviousTotal holds everything before the from date, and
    ''' gGrandTotal holds their sum. ManageTotals fills the last two only in Balance mode.
    ''' </summary>
    Private gTotal As Total
    Private gGrandTotal As Total
    Private gPreviousTotal As Total
    ''' <summary>
    ''' The last cards view built for the print manager, kept as a field so it outlives the click
    ''' handler.
    ''' </summary>
    Private gCardsView As DataView
#End Region
#Region "Report"
    ''' <summary>
    ''' Sends the ticked rows, building name and date range to the report viewer. The viewer is
    ''' shown only when OpenAllSpendReport returns True, and any exception goes to ErrorMessage.
    ''' </summary>
    Private Sub ShowAllSpendReport()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim vReportViewer As New frmReportViewer()
            vReportViewer.MdiParent = Me.MdiParent
            If vReportViewer.OpenAllSpendReport(Me.GetReportDataView, Me.rbMain.BuildingName, Me.txtFromDate.Text, Me.txtToDate.Text) = True Then
                vReportViewer.Caption = New DualStrings("تقرير كشف المصاريف", "Expenses Statment Report")
                vReportViewer.Show()
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowAllReceiveReport()
        Dim vOnPageEnum As frmReportViewer.ReceiveReportInfo.CardsOnPageEnum
        Dim vReceiptType As frmReceiveSpend.ReceiptType
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim vReportViewer As New frmReportViewer
            ' Maps the spinner to the cards-per-page enum. A value other than 1 to 3 leaves
            ' vOnPageEnum at its zero value.
            Select Case Me.numCardsOnPage.Value
                Case 1
                    vOnPageEnum = frmReportViewer.ReceiveReportInfo.CardsOnPageEnum.OneCard
                Case 2
                    vOnPageEnum = frmReportViewer.ReceiveReportInfo.CardsOnPageEnum.TwoCards
                Case 3
                    vOnPageEnum = frmReportViewer.ReceiveReportInfo.CardsOnPageEnum.ThreeCards
            End Select
            ' The owner copy counts only when the check box is both enabled and checked.
            ' chkPrintAsCards_CheckedChanged enables it only in card mode.
            Dim vReceiveInfo As New frmReportViewer.ReceiveReportInfo("", Me.GetReportDataView, vOnPageEnum, chkPrintOwnerVersion.Enabled And chkPrintOwnerVersion.Checked, Me.IsReceiveCard)

            vReceiveInfo.BuildingName = Me.rbMain.BuildingName
            vReceiveInfo.AgentName = Me.cboAgent.Text
            vReceiveInfo.FromDate = Me.txtFromDate.Text
            vReceiveInfo.ToDate = Me.txtToDate.Text
            vReportViewer.MdiParent = Me.MdiParent
            ' FreeReceive prints free receipts, and Receive chooses by contract type. Any other
            ' combination leaves vReceiptType at its zero value.
            Select Case Me.gOpenMode
                Case OpenModesEnum.FreeReceive
                    vReceiptType = frmReceiveSpend.ReceiptType.Free
                Case OpenModesEnum.Receive
                    Select Case gContractType
                        Case mdlShared.ContractTypesEnum.Rent
                            vReceiptType = frmReceiveSpend.ReceiptType.Rent
                        Case mdlShared.ContractTypesEnum.Sell
                            vReceiptType = frmReceiveSpend.ReceiptType.Sell
                    End Select
            End Select
            vReportViewer.ShowReceiveReport(vReceiveInfo, vReceiptType)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' In card mode the rows are reloaded from gSelectStatment, which carries the extra print
    ''' columns. The grid's ticks are copied across by receipt ID; the grid's sort is applied to
    ''' the new view so the cards print in the grid's order. The ticked rows are then copied into
    ''' a separate table.
    ''' </summary>
    Private Function GetReportDataView() As DataView
        If Me.chkPrintAsCards.Checked = True Then
            ' Relies on PrepareQueryStatment(True) having just run, so gSelectStatment is the
            ' print statement with card columns. If the lookup returns no table, the method
            ' returns Nothing.
            Dim vTable As DataTable = DlookupTable(Me.gSelectStatment)
            Dim vCardsView As DataView
            If vTable IsNot Nothing Then
                vCardsView = vTable.DefaultView
            Else
                Return Nothing
            End If
            Dim vView As DataView = Me.dgResults.GridBinder.DataTable.DefaultView
            vTable.Columns.Add(cSelectionColumnName, GetType(Boolean))
            ' Spend rows have no payment type, so only the other modes get the text column for
            ' printing.
            If Me.gOpenMode <> OpenModesEnum.Spend Then
                AddPaymentTypeValueColumn(vTable)
            End If
            ' The grid's sort string names grid columns. The reloaded table has those columns once
            ' Selection and PaymentType_Value are added, so this line must follow those additions.
            vCardsView.Sort = vView.Sort
            ' Ticks are matched by the ID column rather than by row position, because the reloaded
            ' table may hold rows in another order. Contains compares the boxed values with
            ' Equals. For example, 3 ticked rows out of 100 give 3 IDs, each looked up for every
            ' reloaded row.
            Dim vTickedIDs As New ArrayList
            For vPrintIndex As Integer = 0 To vView.Count - 1
                If SharedLibraryData.nvBoolean(vView.Item(vPrintIndex)(cSelectionColumnName), False) Then
                    vTickedIDs.Add(vView.Item(vPrintIndex)("ID"))
                End If
            Next
            For Each vCardRow As DataRow In vTable.Rows
                If vTickedIDs.Contains(vCardRow("ID")) Then vCardRow(cSelectionColumnName) = True
            Next
            ' Leaves only the rows whose IDs were ticked in the grid, kept in the grid's sort
            ' order.
            vCardsView.RowFilter = "Selection = True"
            Dim vTable2 As New DataTable
            ' The filtered rows become a separate table, and its default view is what the report
            ' or print manager receives.
            vTable2 = CopyDataViewToDataTable(vCardsView)
            Return vTable2.DefaultView
        Else
            ' Without cards, the grid table itself is filtered on the tick column. No sort is
            ' given, so rows come in table order rather than the grid's sort, and CurrentRows
            ' leaves out rows marked deleted.
            Return New DataView(Me.dgResults.GridBinder.DataTable, "Selection <> 0", "", DataViewRowState.CurrentRows)
        End If
    End Function
#End Region
#Region "Load data"
    ''' <summary>
    ''' Runs once from the constructor. The first Select sets the caption, base statement, agent
    ''' list and permission form per mode; the later blocks hide and move controls so each mode
    ''' shows only its own panels.
    ''' </summary>
    Private Sub Initializer()
        Try
            Dim vFormMode As FormEnum
            Select Case Me.gOpenMode
                Case OpenModesEnum.Spend
                    Me.Caption = New SharedLibraryShared.DualStrings("كشف مصاريف بناء", "Building Expenses Statment")
                    ' Spend and Balance read from saved queries. Their base statements have no
                    ' WHERE, which PrepareQueryStatment checks for before adding criteria.
                    gBaseSelectStatment = "SELECT * FROM QR_AllSpend"
                    ' Spend agents are the non-owner agents flagged as spend destinations.
                    cboAgent.RowSource = "SELECT ID, Code, NameA FROM RCON0AGN WHERE IsOwner = 0 AND IsSpendDestination <> 0" & _
            " ORDER BY NameA"
                    Me.lblAgent.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("جهة الصرف", "Pay Account")
                    vFormMode = FormEnum.SpendBills
                Case OpenModesEnum.Receive
                    ' Index 0 makes qmMain_CriteriaGathered add IsClosed = 0 until the user picks
                    ' otherwise.
                    Me.cboContractState.SelectedIndex = 0
                    Select Case gContractType
                        Case mdlShared.ContractTypesEnum.Sell
                            Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("كشف وصولات البيع", "Sell Receipt Statment")
                            vFormMode = FormEnum.BuyReceipt
                        Case mdlShared.ContractTypesEnum.Rent
                            Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("كشف وصولات الإيجار", "Rent Receipt Statment")
                            ' Page setup exists only for rent receipts. OnClosed saves it back
                            ' under the same mode and contract type condition.
                            Me.btnPageSetup.Show()
                            Me.PrintManager.LoadPageSetup()
                            vFormMode = FormEnum.RentReceipt
                    End Select
                    ' The same text as the non-print statement in
                    ' PrepareBaseQueryStatmentInReceiveMode, which replaces it before every query.
                    gBaseSelectStatment = "SELECT RDAT0RCV.ID, RDAT0RCV.BillNo, RDAT0RCV.BillDate, RDAT0RCV.TheValue, RDAT0RCV.TheValueText, RDAT0RCV.IsPaid, RDAT0RCV.FromAgentName, RDAT0RCV.IsRCV, RDAT0RCV.PaymentType, RDAT0RCV.CheckNo, RDAT0RCV.CheckDate, RDAT0RCV.BankName, RCON0BLD.ID AS RCON0BLD_ID, RCON0BLD.CODE AS RCON0BLD_CODE, RCON0BLD.BType, RCON0BLD.RCON0BLD_ID AS RCON0BLD_Building_ID, RCON0BLD.NameA AS RCON0BLD_NameA, RCON0LVL.NameA AS Floor, RCON0BLD_Building.NameA AS RCON0BLD_Building_NameA, RDAT0RCV.RCON0AGN_ID AS AgentID, RDAT0RCV.Description FROM ((RCON0LVL RIGHT JOIN (RCON0BLD AS RCON0BLD_Building RIGHT JOIN (RCON0BLD RIGHT JOIN RDAT0CNT ON RCON0BLD.ID = RDAT0CNT.RCON0BLD_ID) ON RCON0BLD_Building.ID = RCON0BLD.RCON0BLD_ID) ON RCON0LVL.ID = RCON0BLD.RCON0LVL_ID) RIGHT JOIN RDAT0PAY ON RDAT0CNT.ID = RDAT0PAY.RDAT0CNT_ID) RIGHT JOIN RDAT0RCV ON RDAT0PAY.ID = RDAT0RCV.RDAT0PAY_ID WHERE RDAT0RCV.IsRCV <> 0"
                    Select Case gContractType
                        Case mdlShared.ContractTypesEnum.Sell
                            Me.lblAgent.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("المشتري", "Buyer")
                            Me.chkPrintOwnerVersion.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("طباعة نسخة للمالك ونسخة للمشتري", "Print landlord and buyer copies")
                        Case mdlShared.ContractTypesEnum.Rent
                            Me.lblAgent.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("العميل", "Agent")
                    End Select
                Case OpenModesEnum.FreeReceive
                    Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("كشف وصولات القبض", "Receits Statment")
                    ' Free receipts are those with no RDAT0PAY_ID. The INNER JOIN to RCON0AGN
                    ' drops receipts with no matching agent, and the order is added later by
                    ' PrepareQueryStatment.
                    gBaseSelectStatment = "SELECT RDAT0RCV.BillNo, RDAT0RCV.BillDate, RDAT0RCV.TheValue, RDAT0RCV.TheValueText, RDAT0RCV.IsPaid, RDAT0RCV.PaymentType, RDAT0RCV.CheckNo, RDAT0RCV.CheckDate, RDAT0RCV.BankName, RCON0BLD.NameA AS BuildingName, RCON0LVL.NameA AS Floor, RCON0BLD_1.NameA AS ParentBuildingName, RCON0AGN.NameA AS AgentName, RDAT0RCV.VoucherNo, RDAT0RCV.VoucherDate, RDAT0RCV.Description, RCON0BLD_1.ID AS ParentBuildingID, RCON0AGN.ID AS AgentID, RCON0BLD.ID AS BuildingID FROM RCON0AGN INNER JOIN (RCON0LVL RIGHT JOIN ((RCON0BLD AS RCON0BLD_1 RIGHT JOIN RCON0BLD ON RCON0BLD_1.ID = RCON0BLD.RCON0BLD_ID) RIGHT JOIN RDAT0RCV ON RCON0BLD.ID = RDAT0RCV.RCON0BLD_ID) ON RCON0LVL.ID = RCON0BLD.RCON0LVL_ID) ON RCON0AGN.ID = RDAT0RCV.RCON0AGN_ID WHERE RDAT0RCV.IsRCV <> 0 AND RDAT0RCV.RDAT0PAY_ID IS NULL"
                    vFormMode = FormEnum.FreeReceipt
                Case OpenModesEnum.Balance
                    Me.Caption = New SharedLibraryShared.DualStrings("كشف عام بالأموال", "General Statment")
                    gBaseSelectStatment = "SELECT * FROM QR_Balance"
            End Select
            ' Delete permission shows the delete button and update permission shows the
            ' paid/unpaid buttons. Save and undo appear when either permission is granted, since
            ' both kinds of change are saved together.
            Dim vAllowDelete As Boolean = IsActionAllowed(vFormMode, ActionEnum.Delete)
            Me.btnDelete.Visible = vAllowDelete
            Dim vAllowUpdate As Boolean = IsActionAllowed(vFormMode, ActionEnum.Update)
            Me.btnSetBillPaid.Visible = vAllowUpdate
            Me.btnSetBillUnPaid.Visible = vAllowUpdate
            Me.btnSaveChanges.Visible = vAllowUpdate Or vAllowDelete
            Me.btnUndoChanges.Visible = vAllowUpdate Or vAllowDelete
            Select Case Me.gOpenMode
                ' FreeReceive and Balance list every non-owner agent, because their rows mix
                ' receipts and spends.
                Case OpenModesEnum.FreeReceive, OpenModesEnum.Balance
                    cboAgent.RowSource = "SELECT ID, Code, NameA FROM RCON0AGN WHERE IsOwner = 0 ORDER BY NameA"
                    Me.lblAgent.Caption = New SharedLibraryShared.DualStrings("العميل/الجهة", "Agent/Spend")
            End Select
            ' Outside Balance, the previous and grand total panels are hidden and the totals panel
            ' moves up. The grid then grows into the freed space; Receive mode keeps the
            ' grand-totals height for its receipt options.
            If Me.gOpenMode <> OpenModesEnum.Balance Then
                Me.pnlPreviousTotal.Hide()
                Me.pnlGrandTotals.Hide()
                Me.pnlTotals.Top = Me.pnlGrandTotals.Top
                If Me.gOpenMode <> OpenModesEnum.FreeReceive Then
                    Me.dgResults.Top = Me.pnlPreviousTotal.Top
                    Me.dgResults.Height += Me.pnlPreviousTotal.Height
                Else
                    Me.dgResults.Top = Me.pnlPreviousTotal.Top
                    Me.dgResults.Height += Me.pnlPreviousTotal.Height
                    ' The building picker is hidden for free receipts further down, so the agent
                    ' combo and its label take its place.
                    Me.cboAgent.Location = Me.rbMain.Location
                    Me.cboAgent.Size = Me.rbMain.Size
                    Me.lblAgent.Location = Me.lblBuilding.Location
                End If
                If Me.gOpenMode <> OpenModesEnum.Receive Then
                    Me.dgResults.Height += Me.pnlGrandTotals.Height
                End If
            End If
            If Me.gOpenMode = OpenModesEnum.Spend Or Me.gOpenMode = OpenModesEnum.Balance Then
                Me.pnlReceiveReportOptions.Hide()
            End If
            If Me.gOpenMode <> OpenModesEnum.Receive Then
                Me.pnlReceiveReportOptions.Hide()
                Me.cboContractState.Hide()
                Me.lblContractState.Hide()
            End If
            ' Receive and FreeReceive show only the debit figure as the total, because
            ' ManageTotals puts their sums in Debit. Spend moves the credit figure into the debit
            ' position, because its sum goes to Credit.
            If gOpenMode <> OpenModesEnum.Balance Then
                Me.lblTotalBalance.Hide()
                Me.lblTotalBalanceDescription.Hide()
                Me.lblBalanceLabel.Hide()
                Select Case gOpenMode
                    Case OpenModesEnum.Receive, OpenModesEnum.FreeReceive
                        Me.lblTotalCredit.Hide()
                        Me.lblTotalCreditLabel.Hide()
                        Me.lblTotalDebitLabel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مجموع", "Total")
                        Me.lblTotalDebit.Left += 32
                        If gOpenMode = OpenModesEnum.FreeReceive Then
                            Me.chkIncludeChildBuildings.Hide()
                            Me.rbMain.Hide()
                            Me.lblBuilding.Hide()
                        End If
                    Case OpenModesEnum.Spend
                        Me.lblTotalDebit.Hide()
                        Me.lblTotalDebitLabel.Hide()
                        Me.lblTotalCreditLabel.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مجموع", "Total")
                        Me.lblTotalCredit.Left += 32
                        Me.lblTotalCredit.Location = Me.lblTotalDebit.Location
                        Me.lblTotalCreditLabel.Location = Me.lblTotalDebitLabel.Location
                        Me.cboPayType.Hide()
                        Me.lblPayType.Hide()
                End Select
            End If
            ' The grid binder starts with the unfiltered base statement; later loads use
            ' gSelectStatment through InitializeData.
            dgResults.GridBinder.SelectStatment = gBaseSelectStatment
            dgResults.GridBinder.InitializeControl()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the condition on RDAT0CNT.Type: 1 for Sell, 0 for Rent, and Nothing for any other
    ''' type. For Rent the result is " RDAT0CNT.Type = 0".
    ''' </summary>
    Private Function GetContractTypeCondition() As String
        Dim vCodition As String = " RDAT0CNT.Type = "
        Select Case gContractType
            Case mdlShared.ContractTypesEnum.Sell
                Return vCodition & "1"
            Case mdlShared.ContractTypesEnum.Rent
                Return vCodition & "0"
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Picks the base statement for Receive mode. Only a print in card mode uses the wider
    ''' statement with agent, owner, contract and payment columns.
    ''' ChangeCriteriaColumnNamesByReceiveReportMode switches the agent filter column to match, so
    ''' the two must be called together.
    ''' </summary>
    Private Sub PrepareBaseQueryStatmentInReceiveMode(ByVal pForPrint As Boolean)
        If pForPrint Then
            If Me.IsReceiveCard Then
                gBaseSelectStatment = "SELECT RDAT0RCV.ID, RDAT0RCV.BillNo, RDAT0RCV.BillDate, RDAT0RCV.TheValue, RDAT0RCV.TheValueText, RDAT0RCV.IsPaid, RDAT0RCV.FromAgentName, RDAT0RCV.IsRCV, RDAT0RCV.PaymentType, RCON0BLD.ID AS RCON0BLD_ID, RCON0BLD.CODE AS RCON0BLD_CODE, RCON0BLD.BType, RCON0BLD.RCON0BLD_ID AS RCON0BLD_Building_ID, RCON0BLD.NameA AS RCON0BLD_NameA, RCON0LVL.NameA AS Floor, RCON0BLD_Building.NameA AS RCON0BLD_Building_NameA, RDAT0RCV.RCON0AGN_ID AS AgentID, RDAT0RCV.Description, RCON0AGN.NameA AS AgentName, RCON0AGN_1.NameA AS OwnerName, RDAT0PAY.PayNo, RDAT0CNT.ContractNo, RDAT0RCV.CheckNo, RDAT0RCV.CheckDate, RDAT0RCV.BankName, RDAT0PAY.FromDate, RDAT0PAY.ToDate, RDAT0PAY.PayNo, RDAT0PAY.PayValue FROM (RCON0AGN RIGHT JOIN (((RCON0LVL RIGHT JOIN (RCON0BLD AS RCON0BLD_Building RIGHT JOIN (RCON0BLD RIGHT JOIN RDAT0CNT ON RCON0BLD.ID = RDAT0CNT.RCON0BLD_ID) ON RCON0BLD_Building.ID = RCON0BLD.RCON0BLD_ID) ON RCON0LVL.ID = RCON0BLD.RCON0LVL_ID) RIGHT JOIN RDAT0PAY ON RDAT0CNT.ID = RDAT0PAY.RDAT0CNT_ID) RIGHT JOIN RDAT0RCV ON RDAT0PAY.ID = RDAT0RCV.RDAT0PAY_ID) ON RCON0AGN.ID = RDAT0CNT.RCON0AGN_ID) LEFT JOIN RCON0AGN AS RCON0AGN_1 ON RCON0BLD.RCON0OWN_ID = RCON0AGN_1.ID WHERE RDAT0RCV.IsRCV <> 0"
            Else
                gBaseSelectStatment = "SELECT RDAT0RCV.ID, RDAT0RCV.BillNo, RDAT0RCV.BillDate, RDAT0RCV.TheValue, RDAT0RCV.TheValueText, RDAT0RCV.IsPaid, RDAT0RCV.FromAgentName, RDAT0RCV.IsRCV, RDAT0RCV.PaymentType, RDAT0RCV.CheckNo, RDAT0RCV.CheckDate, RDAT0RCV.BankName, RCON0BLD.ID AS RCON0BLD_ID, RCON0BLD.CODE AS RCON0BLD_CODE, RCON0BLD.BType, RCON0BLD.RCON0BLD_ID AS RCON0BLD_Building_ID, RCON0BLD.NameA AS RCON0BLD_NameA, RCON0LVL.NameA AS Floor, RCON0BLD_Building.NameA AS RCON0BLD_Building_NameA, RDAT0RCV.RCON0AGN_ID AS AgentID, RDAT0RCV.Description FROM ((RCON0LVL RIGHT JOIN (RCON0BLD AS RCON0BLD_Building RIGHT JOIN (RCON0BLD RIGHT JOIN RDAT0CNT ON RCON0BLD.ID = RDAT0CNT.RCON0BLD_ID) ON RCON0BLD_Building.ID = RCON0BLD.RCON0BLD_ID) ON RCON0LVL.ID = RCON0BLD.RCON0LVL_ID) RIGHT JOIN RDAT0PAY ON RDAT0CNT.ID = RDAT0PAY.RDAT0CNT_ID) RIGHT JOIN RDAT0RCV ON RDAT0PAY.ID = RDAT0RCV.RDAT0PAY_ID WHERE RDAT0RCV.IsRCV <> 0"
            End If
        Else
            gBaseSelectStatment = "SELECT RDAT0RCV.ID, RDAT0RCV.BillNo, RDAT0RCV.BillDate, RDAT0RCV.TheValue, RDAT0RCV.TheValueText, RDAT0RCV.IsPaid, RDAT0RCV.FromAgentName, RDAT0RCV.IsRCV, RDAT0RCV.PaymentType, RDAT0RCV.CheckNo, RDAT0RCV.CheckDate, RDAT0RCV.BankName, RCON0BLD.ID AS RCON0BLD_ID, RCON0BLD.CODE AS RCON0BLD_CODE, RCON0BLD.BType, RCON0BLD.RCON0BLD_ID AS RCON0BLD_Building_ID, RCON0BLD.NameA AS RCON0BLD_NameA, RCON0LVL.NameA AS Floor, RCON0BLD_Building.NameA AS RCON0BLD_Building_NameA, RDAT0RCV.RCON0AGN_ID AS AgentID, RDAT0RCV.Description FROM ((RCON0LVL RIGHT JOIN (RCON0BLD AS RCON0BLD_Building RIGHT JOIN (RCON0BLD RIGHT JOIN RDAT0CNT ON RCON0BLD.ID = RDAT0CNT.RCON0BLD_ID) ON RCON0BLD_Building.ID = RCON0BLD.RCON0BLD_ID) ON RCON0LVL.ID = RCON0BLD.RCON0LVL_ID) RIGHT JOIN RDAT0PAY ON RDAT0CNT.ID = RDAT0PAY.RDAT0CNT_ID) RIGHT JOIN RDAT0RCV ON RDAT0PAY.ID = RDAT0RCV.RDAT0PAY_ID WHERE RDAT0RCV.IsRCV <> 0"
        End If
    End Sub
    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        ' Unsaved paid or delete edits would make the printed rows differ from the stored ones, so
        ' the preview is refused until they are saved or undone.
        If Me.gOpenMode = OpenModesEnum.Receive AndAlso ReceiveDataDirty() Then
            MsgBoxEx("يجب حفظ التغييرات أو التراجع عنها قبل المعاينة", "You must save or undo changes before print preview", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Me.CheckAnySelectedRows = False Then
            Exit Sub
        End If
        ' Rebuilds gSelectStatment in print form. GetReportDataView needs it only in card mode,
        ' but it also refreshes gCriteria.
        PrepareQueryStatment(True)
        Select Case Me.gOpenMode
            Case OpenModesEnum.Spend
                Me.ShowAllSpendReport()
            Case OpenModesEnum.Receive, OpenModesEnum.FreeReceive
                ShowAllReceiveReport()
            Case OpenModesEnum.Balance
                Me.ShowBalanceCheckReport()
        End Select
    End Sub
    ''' <summary>
    ''' Wraps AnySelectedRows with the message shown to the user; both preview buttons use it.
    ''' </summary>
    Private Function CheckAnySelectedRows() As Boolean
        If Not AnySelectedRows() Then
            MsgBoxEx("اختر السجلات التي تريد طباعتها", "Please specify records you want to print", MsgBoxStyle.Exclamation)
            Return False
        End If
        Return True
    End Function
    Private Function AnySelectedRows() As Boolean
        Dim vTable As DataTable = Me.dgResults.GridBinder.DataTable
        ' Before the first Show there is no table, and the check passes rather than blocking the
        ' preview.
        If vTable Is Nothing Then
            Return True
        End If
        Dim vView As New DataView(Me.dgResults.GridBinder.DataTable, "Selection <> 0", "", DataViewRowState.CurrentRows)
        Return vView.Count > 0
    End Function
    ''' <summary>
    ''' Passes the totals from the last ManageTotals run, not recalculated ones, so they match the
    ''' grid only if Show ran after the last filter change.
    ''' </summary>
    Private Sub ShowBalanceCheckReport()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim vReportInfo As BalanceCheckReportInfo
            Dim vTotals(2) As Total
            vTotals(0) = gPreviousTotal
            vTotals(1) = gTotal
            vTotals(2) = gGrandTotal
            vReportInfo.Totals = vTotals
            vReportInfo.FromDate = Me.txtFromDate.Text
            vReportInfo.ToDate = txtToDate.Text
            Dim vReportViewer As New frmReportViewer
            vReportViewer.MdiParent = Me.MdiParent
            vReportViewer.OpenBalanceCheckReport(Me.GetReportDataView, vReportInfo)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Child buildings can be included only when the picked item is of type Building.
    ''' PrepareQueryStatment also tests the type, not just the check box.
    ''' </summary>
    Private Sub gidRCON0BLD_ID_ValueChanged(ByVal sender As SharedLibrary.IEControl) Handles gidRCON0BLD_ID.ValueChanged
        Me.chkIncludeChildBuildings.Enabled = Me.rbMain.BuildingType = BuildingTypeEnum.Building
    End Sub
    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        ' ManageTotals reads the grid table that Execute has just reloaded, so the order matters.
        ' If the user cancels the save prompt, the totals are recomputed over the unchanged table.
        Me.Execute()
        Me.ManageTotals()
    End Sub
    ''' <summary>
    ''' Sums the loaded table per mode. Balance sums Debit and Credit, Receive and FreeReceive sum
    ''' TheValue into Debit, and Spend sums TheValue into Credit. For example, Balance rows with
    ''' debits 100 and 50 and a credit of 30 give Debit 150, Credit 30, Balance 120, and the
    ''' description Debit.
    ''' </summary>
    Private Sub ManageTotals()
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim vTable As DataTable
            vTable = Me.dgResults.GridBinder.DataTable

            Dim vColumnName As String
            If Not IsNothing(vTable) Then
                If gOpenMode = OpenModesEnum.Balance Or gOpenMode = OpenModesEnum.Receive Or gOpenMode = OpenModesEnum.FreeReceive Then
                    If gOpenMode = OpenModesEnum.Balance Then
                        vColumnName = "Debit"
                    Else
                        vColumnName = "TheValue"
                    End If
                    ' SUM over no rows gives DBNull, which is passed through nvDouble before it is
                    ' stored.
                    gTotal.Debit = nvDouble(vTable.Compute("SUM (" & vColumnName & ")", ""))
                End If
                If gOpenMode = OpenModesEnum.Balance Or gOpenMode = OpenModesEnum.Spend Then
                    If gOpenMode = OpenModesEnum.Balance Then
                        vColumnName = "Credit"
                    Else
                        vColumnName = "TheValue"
                    End If
                    gTotal.Credit = nvDouble(vTable.Compute("SUM (" & vColumnName & ")", ""))
                End If

            End If
            Me.lblTotalCredit.Text = gTotal.Credit
            Me.lblTotalDebit.Text = gTotal.Debit
            Me.lblTotalBalance.Text = gTotal.Balance
            Me.SetBalanceDescription(gTotal, TotalTypesEnum.Total)
            ' Only Balance mode has previous and grand totals; the other modes stop after the
            ' period labels.
            If gOpenMode <> OpenModesEnum.Balance Then
                Exit Sub
            End If
            ' The previous total repeats the current criteria with the from-date condition removed
            ' and replaced by BillDate before the from date. Both sums are then taken from
            ' QR_Balance.
            If IsVoid(Me.txtFromDate.Value) = False Then
                Dim vCriteria As String = gCriteria
                ' Removes the exact text the from-date control contributed to gCriteria, so the
                ' match depends on GetCriteria returning the same string it gave
                ' PrepareQueryStatment.
                vCriteria = vCriteria.Replace(Me.txtFromDate.GetCriteria(SharedLibraryData.ConditionTargetEnum.ctMDB), "")
                vCriteria = vCriteria.Replace("WHERE", "")
                ' If only spaces are left, the criteria become empty so no blank condition is
                ' added.
                If vCriteria <> "" AndAlso IsMonoString(vCriteria, " "c) Then vCriteria = ""
                ' Removing a condition between two others leaves a doubled AND, which is collapsed
                ' here.
                vCriteria = vCriteria.Replace("AND  AND", "AND")
                Dim vCondition As String = SharedLibraryData.AssembleCondition("BillDate", Me.txtFromDate.Value, SharedLibraryData.ComparisonOperatorEnum.LessThan, SharedLibraryData.WildcardsEnum.None, SharedLibraryData.DataTypeConvertionEnum.tcNone, SharedLibraryData.ConditionTargetEnum.ctMDB, SharedLibraryShared.DataTypeEnum.dtDate)
                SharedLibraryData.GatherConditions(vCriteria, vCondition, SharedLibraryData.LogicalOperators.opAND)
                gPreviousTotal.Debit = nvDouble(SharedLibraryData.DLookUp(SharedLibraryData.AddCondition("SELECT SUM (Debit) FROM QR_Balance ", vCriteria)))
                gPreviousTotal.Credit = nvDouble(SharedLibraryData.DLookUp(SharedLibraryData.AddCondition("SELECT SUM (Credit) FROM QR_Balance ", vCriteria)))
            End If
            Me.lblPreviousDebit.Text = gPreviousTotal.Debit
            Me.lblPreviousCredit.Text = gPreviousTotal.Credit
            Me.lblPreviousBalance.Text = gPreviousTotal.Balance
            SetBalanceDescription(gPreviousTotal, TotalTypesEnum.PreviousTotal)
            ' Each side is added separately. For example, previous 1000/400 plus period 150/30
            ' gives a grand total of 1150/430, with Balance 720.
            gGrandTotal.Debit = gPreviousTotal.Debit + gTotal.Debit
            gGrandTotal.Credit = gPreviousTotal.Credit + gTotal.Credit
            Me.lblGrandTotalDebit.Text = gGrandTotal.Debit
            Me.lblGrandTotalCredit.Text = gGrandTotal.Credit
            Me.lblGrandTotalBalance.Text = gGrandTotal.Balance
            SetBalanceDescription(gGrandTotal, TotalTypesEnum.GrandTotal)
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the label by total type and writes the text from the sign of Credit minus Debit:
    ''' below zero shows Debit in dark red, above zero shows Credit in dark green, and zero clears
    ''' the text.
    ''' </summary>
    Private Sub SetBalanceDescription(ByVal pTotal As Total, ByVal pTotalType As TotalTypesEnum)
        Dim vControl As Label
        Dim vBalance As Double = pTotal.SignedBalance
        Select Case pTotalType
            Case TotalTypesEnum.Total
                vControl = Me.lblTotalBalanceDescription
            Case TotalTypesEnum.PreviousTotal
                vControl = Me.lblPreviousBalanceDescription
            Case TotalTypesEnum.GrandTotal
                vControl = Me.lblGrandTotalBalanceDescription
        End Select
        If vBalance < 0 Then
            vControl.Text = SharedLibraryShared.SwitchStrings("مدين", "Debit")
            vControl.ForeColor = Color.DarkRed
        ElseIf vBalance > 0 Then
            vControl.Text = SharedLibraryShared.SwitchStrings("دائن", "Credit")
            vControl.ForeColor = Color.DarkGreen
        Else
            vControl.Text = ""
        End If
    End Sub
    Private Sub InitializeData()
        Try
            ' Commits any pending cell edit into the old table before it is cleared, so the edit
            ' does not land on a reloaded row.
            If dgResults.DataSource IsNot Nothing Then
                Me.dgResults.BindingContext(dgResults.DataSource).EndCurrentEdit()
            End If
            Me.dgResults.DBRSelectStatment = Me.gSelectStatment
            ' Clearing first makes LoadData fill an empty table instead of adding to the previous
            ' rows.
            Me.dgResults.GridBinder.DataTable.Clear()
            Me.dgResults.GridBinder.LoadData()
            Me.dgResults.RefreshData()
            ' The current row is set only when rows exist, because position 0 is invalid in an
            ' empty view.
            If Me.dgResults.GridBinder.DataView.Count > 0 Then
                Me.dgResults.CurrentRowIndex = 0
            End If
            ' For Mono: its grid commits its untouched check box into the first row as it loads,
            ' leaving that row in an edit (Selection null) that views miss; the loaded rows are reset.
            Me.dgResults.GridBinder.DataTable.RejectChanges()
            ' PaymentType_Value is refilled on every load, but its grid column style is added
            ' once. The table style persists across reloads, so a second Add would duplicate the
            ' column.
            If Me.gOpenMode <> OpenModesEnum.Spend Then
                AddPaymentTypeValueColumn(Me.dgResults.GridBinder.DataTable)
                If dgResults.TableStyle.GridColumnStyles.Contains("PaymentType_Value") Then Exit Sub
                Dim vColumn As New DataGridTextBoxColumn
                vColumn.MappingName = "PaymentType_Value"
                vColumn.HeaderText = SharedLibraryShared.SwitchStrings("طريقة الدفع", "Payment Type")
                vColumn.NullText = ""
                Me.dgResults.TableStyle.GridColumnStyles.Add(vColumn)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Adds (or refills) PaymentType_Value, the text of PaymentType: 1 is cash and 2 check.
    ''' </summary>
    Private Sub AddPaymentTypeValueColumn(ByVal pTable As DataTable)
        AddValueColumnToDataTable(pTable, "PaymentType", "PaymentType_Value", New RealAndVisibleValues() {New RealAndVisibleValues(CByte(1), "نقداً", "Cash"), New RealAndVisibleValues(CByte(2), "شيك", "Check")})
    End Sub

    ''' <summary>
    ''' True when the Print as cards check box is ticked. It decides the print statement, agent
    ''' filter column, order and report data path.
    ''' </summary>
    Private ReadOnly Property IsReceiveCard() As Boolean
        Get
            Return Me.chkPrintAsCards.Checked
        End Get
    End Property
    ''' <summary>
    ''' Builds gCriteria and gSelectStatment. pForPrint matters only in Receive mode, where it picks
    ''' the card statement, the agent column and an order taken from the grid. It is called with
    ''' False on Show and with True before both previews.
    ''' </summary>
    Public Sub PrepareQueryStatment(ByVal pForPrint As Boolean)
        Dim vChildBuildingFilterCondition As String
        Dim vMainFilterCondition As String
        Dim vIDColumnName As String
        Try
            If Me.gOpenMode = OpenModesEnum.Receive Then
                Me.PrepareBaseQueryStatmentInReceiveMode(pForPrint)
                Me.ChangeCriteriaColumnNamesByReceiveReportMode(pForPrint)
            ElseIf Me.gOpenMode = OpenModesEnum.Spend Or Me.gOpenMode = OpenModesEnum.Balance Then
                ' The saved queries expose the agent as AgentID, while Receive mode sets its own
                ' column names in ChangeCriteriaColumnNamesByReceiveReportMode.
                Me.cboAgent.CriteriaColumnName = "AgentID"

            End If
            gCriteria = qmMain.GetCriteria(SharedLibraryData.CriteriaTypeEnum.ctWhere)
            ' The unit column differs per mode: BuildingID in QR_AllSpend, RCON0BLD.ID in the
            ' receive joins, and UnitID in QR_Balance.
            Select Case Me.gOpenMode
                Case OpenModesEnum.Spend
                    vIDColumnName = "BuildingID"
                Case OpenModesEnum.Receive
                    vIDColumnName = "RCON0BLD.ID"
                Case OpenModesEnum.Balance
                    vIDColumnName = "UnitID"
            End Select
            vMainFilterCondition = SharedLibraryData.AssembleCondition(vIDColumnName, Me.gidRCON0BLD_ID.Value, SharedLibraryData.ComparisonOperatorEnum.EqualTo, SharedLibraryData.WildcardsEnum.None, SharedLibraryData.DataTypeConvertionEnum.tcNone, SharedLibraryData.ConditionTargetEnum.ctMDB, SharedLibraryShared.DataTypeEnum.dtGUID)
            ' Including children ORs the unit condition with one on the parent-building column, so
            ' a building matches both itself and its units. The OR is wrapped in parentheses so
            ' the following AND with gCriteria binds to the whole pair.
            If Me.rbMain.BuildingType = BuildingTypeEnum.Building And Me.chkIncludeChildBuildings.Checked Then
                Select Case Me.gOpenMode
                    Case OpenModesEnum.Spend
                        vIDColumnName = "ParentBuildingID"
                    Case OpenModesEnum.Receive
                        vIDColumnName = "RCON0BLD_Building.ID"
                    Case OpenModesEnum.Balance
                        vIDColumnName = "BuildingID"
                End Select
                vChildBuildingFilterCondition = SharedLibraryData.AssembleCondition(vIDColumnName, gidRCON0BLD_ID.Value, SharedLibraryData.ComparisonOperatorEnum.EqualTo, SharedLibraryData.WildcardsEnum.None, SharedLibraryData.DataTypeConvertionEnum.tcNone, SharedLibraryData.ConditionTargetEnum.ctMDB, SharedLibraryShared.DataTypeEnum.dtGUID)
                SharedLibraryData.GatherConditions(vMainFilterCondition, vChildBuildingFilterCondition, SharedLibraryData.LogicalOperators.opOR)
                If vMainFilterCondition <> "" Then
                    vMainFilterCondition = "(" & vMainFilterCondition & ")"
                End If
            End If
            SharedLibraryData.GatherConditions(gCriteria, vMainFilterCondition, SharedLibraryData.LogicalOperators.opAND)

            ' The receive base statement already ends in a WHERE clause, so the keyword is
            ' stripped and the criteria are ANDed onto it below.
            If Me.gOpenMode = OpenModesEnum.Receive Then
                If gCriteria <> "" Then
                    gCriteria = gCriteria.Replace(" WHERE ", "")
                End If
            End If
            gSelectStatment = Me.gBaseSelectStatment
            If Me.gOpenMode = OpenModesEnum.Receive Then
                ' The contract type condition goes into gCriteria first, so the receipts are
                ' limited to the form's contract type.
                SharedLibraryData.GatherConditions(gCriteria, GetContractTypeCondition(), LogicalOperators.opAND)
                SharedLibraryData.GatherConditions(gSelectStatment, gCriteria, LogicalOperators.opAND)
            ElseIf gOpenMode = OpenModesEnum.FreeReceive Then
                gSelectStatment = AddCondition(gSelectStatment, gCriteria)
            ElseIf gCriteria <> Nothing Then
                If gSelectStatment.ToLower.IndexOf(" where ") <> -1 Then
                    gSelectStatment = gSelectStatment & " AND " & gCriteria
                Else
                    gSelectStatment = gSelectStatment & " WHERE " & gCriteria
                End If
            End If
            ' ORDER BY is appended only after every condition, since conditions added after it
            ' would break the statement.
            If gOpenMode = OpenModesEnum.Receive Then
                gSelectStatment = gSelectStatment & GetReceiveOrderByClause(pForPrint)
            End If
            If Me.gOpenMode = OpenModesEnum.FreeReceive Then
                gSelectStatment = gSelectStatment & " ORDER BY RDAT0RCV.BillNo"
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Shown data always uses the default order. A print uses the grid's current sort translated to
    ''' query column names, so printed rows follow the grid. If the grid has no sort, the default
    ''' order is used; if the sort cannot be translated, no ORDER BY is added.
    ''' </summary>
    Private Function GetReceiveOrderByClause(ByVal pForPrint As Boolean) As String
        Dim vBaseOrderByClause As String
        Dim vDataView As DataView
        If Me.IsReceiveCard And pForPrint Then
            vBaseOrderByClause = QueryStatments.ReceiveCardOrderByClauseDefault
        Else
            vBaseOrderByClause = QueryStatments.AllReceiveOrderByClauseDeafult
        End If
        If pForPrint = False Then
            Return vBaseOrderByClause
        End If
        vDataView = SharedLibraryData.GetDataView(Me.dgResults.DataSource)
        If vDataView Is Nothing OrElse vDataView.Sort = "" Then
            Return vBaseOrderByClause
        Else
            Dim vSortBySelect As String = Me.TranslateDataViewColumnNameToQueryColumnName(vDataView.Sort)
            If vSortBySelect <> "" Then
                Return " ORDER BY " & vSortBySelect
            Else
                Return vSortBySelect
            End If
        End If
    End Function
    ''' <summary>
    ''' Converts one DataView sort term to a qualified query column and direction. For example,
    ''' "[BillDate] DESC" becomes "RDAT0RCV.BillDate DESC". A column not listed, or a sort over
    ''' several columns, returns "" and no order is applied.
    ''' </summary>
    Private Function TranslateDataViewColumnNameToQueryColumnName(ByVal pColumnName As String) As String
        pColumnName = pColumnName.ToUpper
        pColumnName = pColumnName.Replace("[", "")
        pColumnName = pColumnName.Replace("]", "")
        Dim vReversingKind As Boolean = pColumnName.IndexOf(" DESC") <> -1
        pColumnName = pColumnName.Replace(" DESC", "")
        pColumnName = pColumnName.Replace(" ASC", "")
        pColumnName = pColumnName.Trim

        Select Case pColumnName
            Case "ISPAID"
                pColumnName = "RDAT0RCV.IsPaid"
                ' For IsPaid the direction is inverted, so a descending grid sort becomes
                ' ascending in the query and the reverse.
                vReversingKind = Not vReversingKind
            Case "FROMAGENTNAME"
                pColumnName = "RDAT0RCV.FromAgentName"
            Case "BILLDATE"
                pColumnName = "RDAT0RCV.BillDate"
            Case "BILLNO"
                pColumnName = "RDAT0RCV.BillNo"
            Case "THEVALUE"
                pColumnName = "RDAT0RCV.TheValue"
            Case "RCON0BLD_NAMEA"
                pColumnName = "RCON0BLD.NameA"
            Case "DESCRIPTION"
                pColumnName = "RDAT0RCV.Description"
            Case Else
                Return ""
        End Select
        Return pColumnName & IIf(vReversingKind, " DESC", " ASC")
    End Function
    Private Sub Execute()
        ' The save prompt comes first; Cancel leaves the grid and its edits untouched.
        If Me.EnusreReceiveDataStability = False Then
            Exit Sub
        End If
        PrepareQueryStatment(False)
        Me.Cursor = Cursors.WaitCursor
        Me.InitializeData()
        Me.Cursor = Cursors.Default
        ' Runs after the load so the button states match the new row count and the dirty flag is
        ' cleared.
        Me.PerformAfterExecuteActions()
    End Sub
    ''' <summary>
    ''' Returns whether the caller may discard or replace the grid data. Yes saves and proceeds, No
    ''' proceeds and the reload or close drops the edits, and Cancel returns False. It is used by
    ''' both Execute and the form's Closing handler.
    ''' </summary>
    Private Function EnusreReceiveDataStability() As Boolean
        If Me.ReceiveDataDirty = False Then
            Return True
        End If
        Select Case MsgBoxEx("هل تريد حفظ التغييرات ؟", "Doyou want to save changes ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation)
            Case MsgBoxResult.Cancel
                Return False
            Case MsgBoxResult.No
                Return True
            Case MsgBoxResult.Yes
                SaveReceiveChangedRows()
                Return True
        End Select
    End Function
    ''' <summary>
    ''' Reports unsaved changes other than ticks. It pairs the modified rows' current and original
    ''' versions by index and compares every column except Selection, so ticking a row alone is not
    ''' a change. Any deleted row makes the data dirty.
    ''' </summary>
    Private Function ReceiveDataDirty() As Boolean
        Dim vTable As DataTable = SharedLibraryData.GetDataTable(Me.dgResults.DataSource)
        If vTable Is Nothing Then Return False
        Dim vChangedRowsTable As DataTable = vTable.GetChanges
        If vChangedRowsTable Is Nothing Then Return False
        Dim vAddedRowsView As New DataView(vChangedRowsTable, "", "", DataViewRowState.ModifiedCurrent)
        Dim vDeletedRowsView As New DataView(vChangedRowsTable, "", "", DataViewRowState.ModifiedOriginal)
        Dim vAddedRow As DataRowView
        Dim vDeletedRow As DataRowView

        Dim vRowIndex As Int32
        Dim vColumnIndex As Int32
        ' Despite the name, this is the last index of the modified rows.
        Dim vAddedColumnsCount As Int32 = vAddedRowsView.Count - 1
        Dim vColumnsCount As Int32 = vAddedRowsView.Table.Columns.Count - 1
        Dim vSelectionColumnIndex As Int32 = vAddedRowsView.Table.Columns.IndexOf(cSelectionColumnName)
        Dim vBreaker As Boolean = True
        For vRowIndex = 0 To vAddedColumnsCount
            vAddedRow = vAddedRowsView(vRowIndex)
            vDeletedRow = vDeletedRowsView(vRowIndex)
            For vColumnIndex = 0 To vColumnsCount
                If Not Object.Equals(vAddedRow(vColumnIndex), vDeletedRow(vColumnIndex)) AndAlso vColumnIndex <> vSelectionColumnIndex Then
                    vBreaker = False
                    Exit For
                End If
            Next

            If vBreaker = False Then
                Exit For
            End If
        Next
        If vBreaker = False Then
            Return True
        End If
        Dim vModifiedView As New DataView(vChangedRowsTable, "", "", DataViewRowState.Deleted)
        Return vModifiedView.Count <> 0
    End Function

    ''' <summary>
    ''' Only Receive mode has paid, delete, save and undo actions. The buttons are enabled when rows
    ''' exist, and the freshly loaded data starts clean.
    ''' </summary>
    Private Sub PerformAfterExecuteActions()
        If Me.gOpenMode <> OpenModesEnum.Receive Then
            Exit Sub
        End If
        Dim vTable As DataTable = SharedLibraryData.GetDataTable(Me.dgResults.DataSource)
        Dim vAnyRow As Boolean
        If vTable Is Nothing OrElse vTable.Rows.Count = 0 Then
            vAnyRow = False
        Else
            vAnyRow = True
        End If
        Me.btnSetBillPaid.Enabled = vAnyRow
        Me.btnSetBillUnPaid.Enabled = vAnyRow
        Me.btnDelete.Enabled = vAnyRow
        SetReceiveDataDirty(False)
    End Sub
    ''' <summary>
    ''' Sets the captions, hidden columns, widths and positions for the current mode. The Selection
    ''' column is moved to the first position, the payer column to position 5 and Description to 6.
    ''' Balance has no TheValue column, so its width step is skipped.
    ''' </summary>
    Private Sub InitializeDataGrid()

        Dim vPaidByColumnName As String = "AgentName"
        Dim vValueColumnName As String = "Thevalue"

        Me.dgResults.SetColumnCaption("Floor", "الدور", "Floor")
        Me.dgResults.SetColumnCaption(cIsReceivePaidColumnName, "مدفوع", "Paid")
        Me.dgResults.SetColumnCaption("Description", "الوصف", "Description")
        If gOpenMode <> OpenModesEnum.Spend Then
            Me.dgResults.SetColumnCaption("PaymentType", "طريقة الدفع", "Payment Type")
            Me.dgResults.SetColumnCaption("CheckNo", "رقم الشيك", "Check No")
            Me.dgResults.SetColumnCaption("CheckDate", "تاريخ الشيك", "CheckDate")
            Me.dgResults.SetColumnCaption("CheckDate", "تاريخ الشيك", "CheckDate")
            Me.dgResults.SetColumnCaption("BankName", "اسم البنك", "Bank Name")
            Me.dgResults.SetColumnFormat("CheckDate", mdlShared.StandardDateFormat)
        End If
        Select Case Me.gOpenMode
            Case OpenModesEnum.Spend
                With Me.dgResults
                    .SetColumnCaption("BillNo", "رقم السند", "Receipt No.")
                    .SetColumnCaption("BillDate", "تاريخ السند", "Receipt Date")
                    .SetColumnCaption("TheValue", "قيمة السند", "Receipt Value")
                    .SetColumnCaption("BuildingName", "اسم العقار", "Realty Name")
                    .SetColumnCaption("VoucherNo", "رقم الفاتورة", "Voucher No.")
                    .SetColumnCaption("VoucherDate", "تاريخ الفاتورة", "Voucher Date")
                    .SetColumnCaption("AgentName", "جهة الصرف", "Pay Account")
                    .SetColumnCaption("ParentBuildingName", "اسم البناء", "Building Name")
                    .SetColumnsHidden("TheValueText")
                End With
            Case OpenModesEnum.Receive
                Dim vDualStrings As DualStrings
                Select Case Me.gContractType
                    Case mdlShared.ContractTypesEnum.Sell
                        vDualStrings = New SharedLibrary.SharedLibraryShared.DualStrings("اسم المشتري", "Buyer Name")
                    ' None is handled with Rent, so vDualStrings has a caption for every type
                    ' except Sell's own.
                    Case mdlShared.ContractTypesEnum.Rent, ContractTypesEnum.None
                        vDualStrings = New SharedLibrary.SharedLibraryShared.DualStrings("اسم العميل", "Agent Name")
                End Select
                With dgResults
                    .SetColumnCaption("BillNo", "رقم الوصل", "Receipt No.")
                    .SetColumnCaption("BillDate", "تاريخ الوصل", "Receipt Date")
                    .SetColumnCaption("TheValue", "قيمة الوصل", "Receipt Value")
                    .SetColumnCaption("RCON0BLD_Building_NameA", "اسم البناء", "Building Name")
                    .SetColumnCaption("RCON0BLD_NameA", "اسم العقار", "Realty Name")
                    .SetColumnCaption("FromAgentName", vDualStrings)
                    .SetColumnsHidden("IsRCV", "BType", "RCON0BLD_Code", "TheValueText", "PaymentType")
                    vPaidByColumnName = "FromAgentName"
                End With
            Case OpenModesEnum.FreeReceive
                With dgResults
                    .SetColumnCaption("BillNo", "رقم الوصل", "Receipt No.")
                    .SetColumnCaption("BillDate", "تاريخ الوصل", "Receipt Date")
                    .SetColumnCaption("TheValue", "قيمة الوصل", "Receipt Value")
                    .SetColumnCaption("ParentBuildingName", "اسم البناء", "Building Name")
                    .SetColumnCaption("BuildingName", "اسم العقار", "Realty Name")
                    .SetColumnCaption("AgentName", "اسم العميل/الجهة", "Agent/Destination")
                    .SetColumnsHidden("TheValueText", "VoucherNo", "VoucherDate")
                End With
            Case OpenModesEnum.Balance
                With dgResults
                    .SetColumnCaption("BillNo", "رقم السند", "Receipt/Bill No.")
                    .SetColumnCaption("BillDate", "تاريخ السند", "Receipt/Bill Date")
                    .SetColumnCaption("Debit", "مدين", "Debit")
                    .SetColumnCaption("Credit", "دائن", "Credit")
                    .SetColumnCaption("AgentName", "العميل/الجهة", "Agent/Pay Account")
                    .SetColumnCaption("BuildingName", "اسم البناء", "Building Name")
                    .SetColumnCaption("UnitName", "اسم العقار", "Realty Name")
                    .SetColumnCaption("VoucherNo", "رقم الدفعة/الفاتورة", "Payment/Voucher No.")
                    .SetColumnCaption("VoucherDate", "تاريخ الدفعة/الفاتورة", "Payment/Voucher Date")
                    vValueColumnName = Nothing
                End With
        End Select
        With Me.dgResults
            .SetColumnFormat("BillDate", mdlShared.StandardDateFormat)
            .SetColumnFormat("VoucherDate", mdlShared.StandardDateFormat)
            .SetColumnWidth("Description", 200)
            .SetColumnWidth(cIsReceivePaidColumnName, 35)
            .MoveGridColumn(Me.dgResults.TableStyle, cSelectionColumnName, 0)
            .MoveGridColumn(Me.dgResults.TableStyle, vPaidByColumnName, 5)
            .MoveGridColumn(Me.dgResults.TableStyle, "Description", 6)
            .SetColumnCaption(cSelectionColumnName, "طباعة", "Print")
            .SetColumnWidth(cSelectionColumnName, 35)
            .SetColumnWidth(vPaidByColumnName, 100)
            .SetColumnWidth("BillNo", 60)
            .SetColumnWidth("BillDate", 60)
            If vValueColumnName <> Nothing Then
                .SetColumnWidth(vValueColumnName, 60)
            End If

        End With
        Me.SetDataGridReadOnlyState()
    End Sub
    ''' <summary>
    ''' Makes every column read-only except Selection, so the only edit in the grid is ticking. Paid
    ''' flags change only through the buttons.
    ''' </summary>
    Private Sub SetDataGridReadOnlyState()
        Dim vCounter As Integer
        Dim vColumnStyles As GridColumnStylesCollection = Me.dgResults.TableStyle.GridColumnStyles
        For vCounter = 0 To vColumnStyles.Count - 1
            vColumnStyles.Item(vCounter).ReadOnly = True
        Next
        vColumnStyles.Item(cSelectionColumnName).ReadOnly = False
    End Sub
#End Region
#Region "Data grid events"

    ''' <summary>
    ''' Runs before the grid applies its table style, so captions and column order are in place when
    ''' the style is set.
    ''' </summary>
    Private Sub dgResults_BeforeSetTableStyle(ByVal sender As Object, ByVal TableStyle As System.Windows.Forms.DataGridTableStyle) Handles dgResults.BeforeSetTableStyle
        Me.InitializeDataGrid()
    End Sub
    ''' <summary>
    ''' Card mode enables the card controls and disables the plain preview, so only one of the two
    ''' preview buttons is usable at a time.
    ''' </summary>
    Private Sub chkPrintAsCards_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrintAsCards.CheckedChanged
        Dim vDueEnableState As Boolean = Me.IsReceiveCard
        Me.numCardsOnPage.Enabled = vDueEnableState
        Me.btnPreviewCards.Enabled = vDueEnableState
        Me.btnPageSetup.Enabled = vDueEnableState
        Me.chkPrintOwnerVersion.Enabled = vDueEnableState
        Me.btnPreview.Enabled = Not vDueEnableState
        Me.lblCardsOnPage.Enabled = vDueEnableState
    End Sub
    Private Sub btnPreviewCards_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreviewCards.Click
        If Me.gOpenMode = OpenModesEnum.Receive AndAlso ReceiveDataDirty() Then
            MsgBoxEx("يجب حفظ التغييرات أو التراجع عنها قبل المعاينة", "You must save or undo changes before print preview", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Unlike btnPreview, the statement is built before the tick check; the result is the same
        ' since the check reads the grid table.
        Me.PrepareQueryStatment(True)
        If Me.CheckAnySelectedRows = False Then
            Exit Sub
        End If
        ' Receive mode with a receipt template prints through the print manager. Otherwise the
        ' cards go to the report viewer.
        If Me.gOpenMode = OpenModesEnum.Receive AndAlso MRConstants.RentReceiptTemplateFileName <> Nothing Then
            gCardsView = Me.GetReportDataView
            ' An empty view is disposed and nothing is sent to the printer.
            If gCardsView.Count = 0 Then
                gCardsView.Dispose()
                Exit Sub
            End If
            Me.PrintManager.Print(gCardsView, CInt(numCardsOnPage.Value))
        Else
            Me.ShowAllReceiveReport()
        End If
    End Sub
    Private ReadOnly Property PrintManager() As RentReceiptPrintManager
        Get
            ' Created on first access so modes that never print cards do not build the print
            ' manager.
            If _PrintManager Is Nothing Then _PrintManager = New RentReceiptPrintManager
            Return _PrintManager
        End Get
    End Property
    Private Sub chkPrintOwnerVersion_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrintOwnerVersion.CheckedChanged
    End Sub
    ''' <summary>
    ''' The card print statement joins RCON0AGN through the contract, so the agent filter targets
    ''' RCON0AGN.ID there. The other statement filters on the receipt's own agent column.
    ''' </summary>
    Private Sub ChangeCriteriaColumnNamesByReceiveReportMode(ByVal pForPrint As Boolean)
        If Me.IsReceiveCard And pForPrint Then
            Me.cboAgent.CriteriaColumnName = "RCON0AGN.ID"
        Else
            Me.cboAgent.CriteriaColumnName = "RDAT0RCV.RCON0AGN_ID"
        End If
    End Sub
    Private Sub btnSetBillPaid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetBillPaid.Click
        SetBillPaidState(True)
    End Sub
    Private Sub btnSetBillUnPaid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetBillUnPaid.Click
        SetBillPaidState(False)
    End Sub
    ''' <summary>
    ''' Sets IsPaid on every highlighted grid row and marks the data dirty; nothing is written until
    ''' saved. GetSelectedRows gives positions in the grid's view, so each position is resolved
    ''' through that same view.
    ''' </summary>
    Private Sub SetBillPaidState(ByVal pPaid As Boolean)
        If EnsureGridHasSelectedRows() = False Then Exit Sub
        Dim vPaidIndex As Int32
        Dim vSelectedRows() As Int32 = Me.dgResults.GetSelectedRows(0)
        Dim vLastPaidIndex As Int32 = vSelectedRows.Length - 1
        Dim vDataView As DataView = SharedLibraryData.GetDataView(Me.dgResults.DataSource)
        Dim vPaidColumn As Int32 = vDataView.Table.Columns.IndexOf(cIsReceivePaidColumnName)
        For vPaidIndex = 0 To vLastPaidIndex
            vDataView(vSelectedRows(vPaidIndex)).Row(vPaidColumn) = pPaid
        Next
        SetReceiveDataDirty(True)
    End Sub
    ''' <summary>
    ''' The save and undo buttons double as the dirty flag, and are enabled only while there is
    ''' unsaved work.
    ''' </summary>
    Private Sub SetReceiveDataDirty(ByVal pDirty As Boolean)
        Me.btnSaveChanges.Enabled = pDirty
        Me.btnUndoChanges.Enabled = pDirty
    End Sub
    ''' <summary>
    ''' Writes paid flags and deletions back to RDAT0RCV. The adapter has only update and delete
    ''' commands because the grid's view allows no new rows. The positional parameters match the ?
    ''' marks in order: IsPaid then ID for UPDATE, and ID for DELETE.
    ''' </summary>
    Private Sub SaveReceiveChangedRows()
        ' The grid's pending edit of the current row (Mono's grid starts one on it) is ended first,
        ' so a paid change made to that row is saved too.
        Me.dgResults.BindingContext(dgResults.DataSource).EndCurrentEdit()
        Dim vOleAdapter As New OleDb.OleDbDataAdapter
        With vOleAdapter
            .UpdateCommand = New OleDb.OleDbCommand("UPDATE RDAT0RCV SET IsPaid = ? WHERE ID = ?", SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection)
            .UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("?", OleDb.OleDbType.Boolean, 0, cIsReceivePaidColumnName))
            .UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("?", OleDb.OleDbType.Guid, 0, "ID"))
            .DeleteCommand = New OleDb.OleDbCommand("DELETE FROM RDAT0RCV WHERE ID = ?", SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection)
            .DeleteCommand.Parameters.Add(New OleDb.OleDbParameter("?", OleDb.OleDbType.Guid, 0, "ID"))
        End With
        Dim vReceiveTable As DataTable = SharedLibraryData.GetDataTable(Me.dgResults.DataSource)
        ' Update runs the UPDATE for modified rows and the DELETE for deleted rows. A row whose
        ' tick changed is also modified and is written with its unchanged IsPaid.
        vOleAdapter.Update(vReceiveTable)
        SetReceiveDataDirty(False)
    End Sub
    ''' <summary>
    ''' RejectChanges restores paid flags and deleted rows, and also clears ticks made since the
    ''' last load or save.
    ''' </summary>
    Private Sub UndoReceiveChanges()
        Dim vReceiveTable As DataTable = SharedLibraryData.GetDataTable(Me.dgResults.DataSource)
        If vReceiveTable Is Nothing Then Exit Sub
        vReceiveTable.RejectChanges()
        SetReceiveDataDirty(False)
    End Sub
    ''' <summary>
    ''' Whether any receipts are highlighted is decided by PrepareGridSelectedRows. When it returns
    ''' False, the user is told to select receipts.
    ''' </summary>
    Private Function EnsureGridHasSelectedRows() As Boolean
        Dim vSelectedRows() As Int32 = Me.dgResults.GetSelectedRows(0)
        If PrepareGridSelectedRows(Me.dgResults) = True Then
            Return True
        End If

        MsgBoxEx("حدد الوصولات التي تريدها", "Please select Receipts you want", MsgBoxStyle.Exclamation)
        Return False
    End Function

#End Region

    ''' <summary>
    ''' In Receive mode, unsaved edits trigger the save prompt, and Cancel keeps the form open.
    ''' </summary>
    Private Sub frmAllReceive_Spend_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Me.gOpenMode <> OpenModesEnum.Receive Then
            Exit Sub
        End If
        If Me.EnusreReceiveDataStability() = False Then
            e.Cancel = True
        End If
    End Sub

    Private Sub btnUndoChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndoChanges.Click
        Me.UndoReceiveChanges()

    End Sub

    Private Sub btnSaveChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveChanges.Click
        SaveReceiveChangedRows()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Me.DeleteBills()
    End Sub
    ''' <summary>
    ''' Marks the highlighted receipts as deleted; the database DELETE runs when changes are saved.
    ''' Rows are collected first and deleted in a second loop, because deleting while walking view
    ''' positions would shift the later positions onto other rows.
    ''' </summary>
    Private Sub DeleteBills()
        If EnsureGridHasSelectedRows() = False Then Exit Sub
        Dim vDeleteIndex As Int32
        Dim vSelectedRows() As Int32 = Me.dgResults.GetSelectedRows(0)
        Dim vLastDeleteIndex As Int32 = vSelectedRows.Length - 1
        Dim vDataView As DataView = SharedLibraryData.GetDataView(Me.dgResults.DataSource)
        Dim vRowsTodelete(vLastDeleteIndex) As DataRow
        For vDeleteIndex = 0 To vLastDeleteIndex
            vRowsTodelete(vDeleteIndex) = vDataView(vSelectedRows(vDeleteIndex)).Row
        Next
        For vDeleteIndex = 0 To vLastDeleteIndex
            vRowsTodelete(vDeleteIndex).Delete()
        Next

        SetReceiveDataDirty(True)
    End Sub
    ''' <summary>
    ''' Each new data source gets the Selection column and a locked view before the grid binds to
    ''' it.
    ''' </summary>
    Private Sub dgResults_BeforeSetDataSource(ByVal sender As Object, ByVal pDataSource As Object) Handles dgResults.BeforeSetDataSource
        Me.AddSelectionColumn(SharedLibraryData.GetDataTable(pDataSource))
        Me.PrepareDataGridDataView()
    End Sub
    ''' <summary>
    ''' The column rejects null and defaults to False, so loaded rows start unticked. The early exit
    ''' keeps the handler from being attached twice to the same table.
    ''' </summary>
    Private Sub AddSelectionColumn(ByVal pDataTable As DataTable)
        If pDataTable.Columns.Contains(cSelectionColumnName) Then Exit Sub
        Dim vNewColumn As New DataColumn(cSelectionColumnName, GetType(Boolean))
        With vNewColumn
            .AllowDBNull = False
            .DefaultValue = False
        End With
        pDataTable.Columns.Add(vNewColumn)
        AddHandler pDataTable.ColumnChanging, AddressOf OnSelectionColumnChanging
    End Sub
    ''' <summary>
    ''' Mono's grid writes DBNull into the current row's tick box when it leaves a cell whose state
    ''' it has not read yet (after a reload); such a row stays unticked.
    ''' </summary>
    Private Sub OnSelectionColumnChanging(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        If e.Column.ColumnName = cSelectionColumnName AndAlso IsDBNull(e.ProposedValue) Then e.ProposedValue = False
    End Sub
    Private Sub dgResults_AfterLoadData(ByVal sender As Object) Handles dgResults.AfterLoadData

    End Sub
    ''' <summary>
    ''' Blocks adding and deleting rows through the grid. DeleteBills deletes the DataRow objects
    ''' directly, which this does not prevent.
    ''' </summary>
    Private Sub PrepareDataGridDataView()
        Dim vDataView As DataView = Me.dgResults.GridBinder.DataView
        vDataView.AllowNew = False
        vDataView.AllowDelete = False
    End Sub
    Private Sub dgResults_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgResults.MouseUp
        ShowDataGridContextMenu(e)
    End Sub
    ''' <summary>
    ''' Shows the tick menu only for a right-click on the Selection column. The current cell is
    ''' first moved to row 0, column 1, and a failure there, such as on an empty grid, is ignored.
    ''' </summary>
    Private Sub ShowDataGridContextMenu(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button <> System.Windows.Forms.MouseButtons.Right Then Exit Sub
        Dim vTestHitInfo As DataGrid.HitTestInfo = Me.dgResults.HitTest(e.X, e.Y)
        Dim vSelectionColumnIndex As Int32 = Me.dgResults.TableStyle.GridColumnStyles.IndexOf(Me.dgResults.TableStyle.GridColumnStyles(cSelectionColumnName))
        If vTestHitInfo.Column <> vSelectionColumnIndex Then Exit Sub
        Try
            Me.dgResults.CurrentCell = New DataGridCell(0, 1)
        Catch
        End Try
        Me.cmSelection.Show(Me.dgResults, New Point(e.X, e.Y))
    End Sub
    Private Sub SelectionMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReverseSelection.Click, mnuSelectAll.Click, mnuUnSelectAll.Click
        Dim vSelectionCommand As SelectionCommandsEnum
        If sender Is Me.mnuSelectAll Then
            vSelectionCommand = SelectionCommandsEnum.SelectAll
        ElseIf sender Is Me.mnuUnSelectAll Then
            vSelectionCommand = SelectionCommandsEnum.UnSelectAll
        ElseIf sender Is Me.mnuReverseSelection Then
            vSelectionCommand = SelectionCommandsEnum.ReversSelection
        End If
        ChangeSelection(vSelectionCommand)

    End Sub
    ''' <summary>
    ''' Applies the command to every row that is not deleted, since a deleted row's fields cannot be
    ''' read or set. Redraw is turned off during the loop and restored in Finally even after an
    ''' error.
    ''' </summary>
    Private Sub ChangeSelection(ByVal pSelectionCommand As SelectionCommandsEnum)
        Try
            SharedLibraryShared.SetRedraw(Me.dgResults, False)
            Dim vNewSelection As Int32
            Select Case pSelectionCommand
                Case SelectionCommandsEnum.SelectAll
                    ' -1 stored in the Boolean column becomes True and 0 becomes False.
                    ' ReversSelection leaves this unused and negates each row.
                    vNewSelection = -1
                Case SelectionCommandsEnum.UnSelectAll
                    vNewSelection = 0
            End Select
            Dim vRows As DataRowCollection = Me.dgResults.GridBinder.DataTable.Rows
            Dim vLastRow As Int32 = vRows.Count - 1
            Dim vSlectionColumnIndex As Int32 = Me.dgResults.GridBinder.DataTable.Columns.IndexOf(cSelectionColumnName)
            Dim vRowIndex As Int32
            Dim vRow As DataRow
            For vRowIndex = 0 To vLastRow
                vRow = vRows(vRowIndex)
                If vRow.RowState <> DataRowState.Deleted Then
                    If pSelectionCommand <> SelectionCommandsEnum.ReversSelection Then
                        vRow(vSlectionColumnIndex) = vNewSelection
                    Else
                        ' The conversion needs a non-null value, which the column's AllowDBNull
                        ' False and OnSelectionColumnChanging keep in place.
                        vRow(vSlectionColumnIndex) = Not CType(vRow(vSlectionColumnIndex), Boolean)
                    End If
                End If
            Next
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        Finally
            SharedLibraryShared.SetRedraw(Me.dgResults, True)
            Me.dgResults.Refresh()
        End Try
    End Sub

    Private Sub dgResults_BeforeDisplayColumnContextMenu(ByVal sender As Object, ByVal pColumnName As String, ByRef Cancel As Boolean) Handles dgResults.BeforeDisplayColumnContextMenu
        ' Suppresses the grid's own column menu on the tick column so ShowDataGridContextMenu's
        ' selection menu is used there.
        Cancel = pColumnName = cSelectionColumnName
    End Sub

    ''' <summary>
    ''' ANDs the contract state onto every gathered condition: index 0 adds IsClosed = 0 and index 1
    ''' adds IsClosed &lt;&gt; 0. Any other index leaves the condition Nothing.
    ''' </summary>
    Private Sub qmMain_CriteriaGathered(ByVal sender As Object, ByRef Condition As String) Handles qmMain.CriteriaGathered

        Dim vContractStateCondition As String
        Select Case Me.cboContractState.SelectedIndex
            Case 0
                vContractStateCondition = "IsClosed = 0"
            Case 1
                vContractStateCondition = "IsClosed <> 0"
        End Select
        SharedLibraryData.GatherConditions(Condition, vContractStateCondition, LogicalOperators.opAND)
    End Sub

    Private Sub rbMain_BuildingChanged(ByVal sender As System.Object) Handles rbMain.BuildingChanged
        ' Copies the picked building into gidRCON0BLD_ID, whose value PrepareQueryStatment filters
        ' on and whose change event enables the child-building check box.
        Me.gidRCON0BLD_ID.Value = Me.rbMain.BuildingID
    End Sub

    Private Sub dgResults_AfterSetTableStyle(ByVal sender As Object) Handles dgResults.AfterSetTableStyle
        ' Keeps the tick check box two-state in the grid, matching the non-null column.
        CType(Me.dgResults.TableStyle.GridColumnStyles.Item(cSelectionColumnName), DataGridBoolColumn).AllowNull = False
    End Sub

    Private Sub btnPageSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPageSetup.Click
        Me.PrintManager.ShowPageSetupDialog()
    End Sub
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)
        ' Saves page setup under the same mode and contract type condition that loaded it in
        ' Initializer.
        If Me.gOpenMode = OpenModesEnum.Receive And Me.gContractType = mdlShared.ContractTypesEnum.Rent Then
            Me.PrintManager.SavePageSetup()
        End If
    End Sub
End Class
