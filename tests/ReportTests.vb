Imports System.Windows.Forms
Imports EvvaDor
Imports CrystalDecisions.CrystalReports.Engine
Imports SharedLibrary.SharedLibraryData

''' <summary>
''' The report jobs through frmReportViewer's own preparation, started from the lookup forms the
''' Reports menu opens: rows of the kinds the program writes go in, and the viewer's report comes
''' out (its class, the tables its grid shows and the texts set on its objects).
''' </summary>
Public Class ReportTests
    Implements IDisposable

    ' Answers the program's messages, so that a job that ends in one fails instead of waiting.
    Private ReadOnly gDriver As New DialogDriver
    Private ReadOnly gOwner As Guid = Guid.NewGuid(), gAlpha As Guid = Guid.NewGuid(), gBeta As Guid = Guid.NewGuid()
    Private ReadOnly gSaleContract As Guid = Guid.NewGuid(), gWarning As Guid = Guid.NewGuid(), gElectric As Guid = Guid.NewGuid()

    ''' <summary>
    ''' A landlord with a building, a leased flat, a shop and a land; agent Alpha rents the flat
    ''' (two payments of 600, receipt 1 paid, receipt 2 not), agent Beta (third degree) buys the shop
    ''' (payments 2000 and 3000, the first paid by cheque) and gave a free receipt of 100; the
    ''' electric company got a voucher of 250 for the building; Alpha got a warning.
    ''' </summary>
    Public Sub New()
        StartAfresh()
        gWasArabic = SharedLibrary.SLConstants.IsArabic
        MRConstants.Initialize(False, Not SharedLibrary.SharedLibraryWibu.Dongle(False))
        Assert.Equal(SharedLibrary.SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum.Success, mdlShared.EstablishMainConnection(NewDatabaseFile(), OleConnectionOpenModesEnum.ShareDenyNone))
        SetArabic(False)
        MRConstants.ReportHeaderVisible = False
        Dim lBuilding As Guid = Guid.NewGuid(), lFloor As Guid = Guid.NewGuid(), lFlat As Guid = Guid.NewGuid(), lShop As Guid = Guid.NewGuid()
        Dim lRent As Guid = Guid.NewGuid(), lPay1 As Guid = Guid.NewGuid(), lPay2 As Guid = Guid.NewGuid(), lSalePay As Guid = Guid.NewGuid(), lType As Guid = Guid.NewGuid()
        Const cAgent As String = "INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination, Degree, ID_No, PassportNo, ResidencyNo) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Execute(cAgent, gOwner, 1, "Owner One", True, False, DBNull.Value, "O-1", DBNull.Value, DBNull.Value)
        Execute(cAgent, gAlpha, 1, "Agent Alpha", False, False, 1, "N-2", "P-2", DBNull.Value)
        Execute(cAgent, gBeta, 2, "Agent Beta", False, False, 3, DBNull.Value, DBNull.Value, "R-3")
        Execute(cAgent, gElectric, 1, "Electric Company", False, True, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value)
        Const cRealty As String = "INSERT INTO RCON0BLD (ID, Code, NameA, BType, BState, RCON0BLD_ID, RCON0LVL_ID, RCON0OWN_ID, BValue) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Execute(cRealty, lBuilding, "1", "Tower A", 1, 1, DBNull.Value, DBNull.Value, gOwner, 100000)
        Execute("INSERT INTO RCON0LVL (ID, RCON0BLD_ID, Lvl, NameA) VALUES (?, ?, ?, ?)", lFloor, lBuilding, 1, "First")
        Execute(cRealty, lFlat, "1", "Flat 101", 2, 2, lBuilding, lFloor, gOwner, 1200)
        Execute(cRealty, lShop, "1", "Shop 1", 3, 2, lBuilding, lFloor, gOwner, 5000)
        Execute(cRealty, Guid.NewGuid(), "2", "Land East", 7, 1, DBNull.Value, DBNull.Value, gOwner, 30000)
        Const cContract As String = "INSERT INTO RDAT0CNT (ID, ContractNo, Type, RCON0AGN_ID, RCON0BLD_ID, FromDate, TheValue, IsClosed) VALUES (?, ?, ?, ?, ?, ?, ?, ?)"
        Execute(cContract, lRent, "R-1", 0, gAlpha, lFlat, #1/1/2026#, 1200, False)
        Execute(cContract, gSaleContract, "S-1", 1, gBeta, lShop, #2/1/2026#, 5000, False)
        Const cPayment As String = "INSERT INTO RDAT0PAY (ID, RDAT0CNT_ID, PayNo, PayDate, PayValue) VALUES (?, ?, ?, ?, ?)"
        Execute(cPayment, lPay1, lRent, 1, #1/1/2026#, 600)
        Execute(cPayment, lPay2, lRent, 2, #7/1/2026#, 600)
        Execute(cPayment, lSalePay, gSaleContract, 1, #2/1/2026#, 2000)
        Execute(cPayment, Guid.NewGuid(), gSaleContract, 2, #3/1/2026#, 3000)
        Const cReceipt As String = "INSERT INTO RDAT0RCV (ID, IsRCV, BillNo, BillDate, RCON0AGN_ID, RDAT0PAY_ID, RCON0BLD_ID, TheValue, Description, PaymentType, IsPaid, CheckNo, BankName) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Execute(cReceipt, Guid.NewGuid(), True, 1, #1/2/2026#, gAlpha, lPay1, DBNull.Value, 600, "Rent 1", 1, True, DBNull.Value, DBNull.Value)
        Execute(cReceipt, Guid.NewGuid(), True, 2, #7/2/2026#, gAlpha, lPay2, DBNull.Value, 600, "Rent 2", 1, False, DBNull.Value, DBNull.Value)
        Execute(cReceipt, Guid.NewGuid(), True, 3, #2/2/2026#, gBeta, lSalePay, DBNull.Value, 2000, "Sale 1", 2, True, "CH-9", "Bank X")
        Execute(cReceipt, Guid.NewGuid(), True, 4, #3/5/2026#, gBeta, DBNull.Value, lBuilding, 100, "Key deposit", 1, True, DBNull.Value, DBNull.Value)
        Execute(cReceipt, Guid.NewGuid(), False, 1, #3/10/2026#, gElectric, DBNull.Value, lBuilding, 250, "Electricity", 1, True, DBNull.Value, DBNull.Value)
        Execute("INSERT INTO RCON0WRN (ID, NameA) VALUES (?, ?)", lType, "Late rent")
        Execute("INSERT INTO RDAT0WRN (ID, WDate, RCON0WRN_ID, RDAT0CNT_ID, Subject) VALUES (?, ?, ?, ?, ?)", gWarning, #8/1/2026#, lType, lRent, "Dear @AgentName@, pay the rent of @BuildingName@ (@ParentBuildingAddress@).")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        gDriver.Dispose()
        StartAfresh()
        SetArabic(gWasArabic)
    End Sub

    Private gWasArabic As Boolean

    ''' <summary>
    ''' Sets the language as the language menu leaves it, without relaying out the open forms.
    ''' </summary>
    Private Sub SetArabic(ByVal pIsArabic As Boolean)
        GetType(SharedLibrary.SLConstants).GetField("gIsArabic", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, pIsArabic)
    End Sub

    ''' <summary>
    ''' Shows the form, presses its buttons in order and returns the report viewer that opened (the
    ''' last one shown).
    ''' </summary>
    Private Function Press(ByVal pForm As Form, ByVal ParamArray pButtons() As String) As frmReportViewer
        For Each lButton As String In pButtons
            Click(pForm, lButton)
        Next
        Dim lViewer As frmReportViewer = Application.OpenForms.OfType(Of frmReportViewer)().Where(Function(f) f.Visible).LastOrDefault()
        Assert.True(lViewer IsNot Nothing, "No report; messages: " & String.Join(" | ", gDriver.Messages))
        Return lViewer
    End Function

    Private Sub Click(ByVal pForm As Form, ByVal pButton As String)
        pForm.Show()
        Application.DoEvents()
        FindControl(Of Button)(pForm, pButton).PerformClick()
        Application.DoEvents()
    End Sub

    Private Function Report(ByVal pViewer As frmReportViewer) As ReportDocument
        Return CType(FindControl(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(pViewer, "crvMain").ReportSource, ReportDocument)
    End Function

    ''' <summary>
    ''' The tables the viewer shows, by their tab captions ("name (rows)").
    ''' </summary>
    Private Function Table(ByVal pViewer As frmReportViewer, ByVal pIndex As Integer) As DataTable
        Dim lTabs As TabControl = FindControl(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(pViewer, "crvMain").Controls.OfType(Of TabControl)().First()
        Return CType(CType(lTabs.TabPages(pIndex).Controls(0), DataGridView).DataSource, DataTable)
    End Function

    Private Function Text(ByVal pViewer As frmReportViewer, ByVal pSection As String, ByVal pObject As String) As String
        Return CType(Report(pViewer).ReportDefinition.Sections(pSection).ReportObjects(pObject), TextObject).Text
    End Function

    <Fact>
    Public Sub PeopleReports_AgentsListTheirContractsAndIDsBadAgentsTheThirdDegreeOwnersTheLandlords()
        Dim lViewer As frmReportViewer = Press(New frmLookupAgent(frmLookupAgent.OpenTypeEnum.Agent, False), "btnPreview")
        Dim lAlpha As DataRow = Table(lViewer, 0).Select("Code = 1")(0)
        Assert.Equal("Agent Alpha" & vbCrLf & ">Tower A - First - Flat 101 Contract R-1 (open)", lAlpha("NameA"))
        Assert.Equal("ID: N-2" & vbCrLf & "Passport: P-2", lAlpha("ID_No"))
        Assert.Equal("Residency: R-3", Table(lViewer, 0).Select("Code = 2")(0)("ID_No"))
        Assert.Equal("Agents Report", Text(lViewer, "Section8", "lblReportTitle"))

        lViewer = New frmReportViewer
        lViewer.Show(frmReportViewer.ReportTypeEnum.BadAgents, "", Nothing)
        Assert.Equal(New Object() {"Agent Beta"}, Table(lViewer, 0).Rows.Cast(Of DataRow).Select(Function(r) r("NameA")).ToArray())
        Assert.Equal("Inconvenient Agents Report", Text(lViewer, "Section8", "lblReportTitle"))

        lViewer = Press(New frmLookupAgent(frmLookupAgent.OpenTypeEnum.Owner, False), "btnPreview")
        Assert.Equal(New Object() {"Owner One"}, Table(lViewer, 0).Rows.Cast(Of DataRow).Select(Function(r) r("NameA")).ToArray())
    End Sub

    ''' <summary>
    ''' The realty lookup the Reports menu opens (the form is not public).
    ''' </summary>
    Private Function LookupBuildings(ByVal pType As BuildingTypeEnum) As Form
        Return CType(Activator.CreateInstance(GetType(frmMain).Assembly.GetType("EvvaDor.frmLookupBuildings"), pType), Form)
    End Function

    <Fact>
    Public Sub RealtyReports_FlatsShowTheirStateAndLandsRetitleTheBuildingsReport()
        Dim lViewer As frmReportViewer = Press(LookupBuildings(BuildingTypeEnum.Flat), "btnShow", "btnPreview")
        Assert.Equal("Leased", Table(lViewer, 0).Rows(0)("FlatStatus"))

        lViewer = Press(LookupBuildings(BuildingTypeEnum.Land), "btnShow", "btnPreview")
        Assert.Equal("Land East", Table(lViewer, 0).Rows(0)("NameA"))
        Assert.Equal(1, Table(lViewer, 0).Rows.Count)
        Assert.Equal("Land Name", Text(lViewer, "Section6", "lblBuilding"))
        Assert.Equal("Lands Report", Text(lViewer, "Section6", "txtReportTitle"))
    End Sub

    <Fact>
    Public Sub PaymentsAndSalesReports_CarryTheLookupsTotalsAndTheSoldAmounts()
        Dim lLookup As New frmLookupPayments
        Dim lViewer As frmReportViewer = Press(lLookup, "btnPreview")
        Assert.Equal(4, Table(lViewer, 0).Rows.Count)
        Assert.Equal(FindControl(Of Control)(lLookup, "lblPaid").Text, Text(lViewer, "ReportFooter", "PaidTotal"))
        Assert.Equal(FindControl(Of Control)(lLookup, "lblUnPaid").Text, Text(lViewer, "ReportFooter", "UnPaidTotal"))
        Assert.Contains("2,600", Text(lViewer, "ReportFooter", "PaidTotal"))
        ' A search that finds nothing shows zero totals, not those of the search before.
        Enter(lLookup, "txtFromDate", #1/1/2030#)
        Click(lLookup, "btnShow")
        Assert.Equal({FormatCurrency(0), FormatCurrency(0), FormatCurrency(0)}, {"lblPaid", "lblUnPaid", "lblTotal"}.Select(Function(n) FindControl(Of Control)(lLookup, n).Text).ToArray())

        Dim lSales As New frmLookupSales
        lViewer = Press(lSales, "btnShow", "btnPreview")
        Dim lSale As DataRow = Table(lViewer, 0).Rows(0)
        Assert.Equal("S-1", lSale("ContractNo"))
        Assert.Equal(2000.0, CDbl(lSale("PaidTotal")))
        Assert.Equal(3000.0, CDbl(lSale("Remaining")))
        ' A preview after new criteria, without Show, reports by them.
        Enter(lSales, "txtFromDate", #1/1/2030#)
        Click(lSales, "btnPreview")
        Assert.Equal("There is no data in report", gDriver.Messages.Last())
    End Sub

    <Fact>
    Public Sub AccountStatment_DebitsPaymentsCreditsPaidReceiptsAndShowsTheOwingSide()
        Dim lForm As New frmAccountStatment
        lForm.Show()
        CObj(FindControl(Of Control)(lForm, "cboAgent")).Value = gAlpha
        Dim lViewer As frmReportViewer = Press(lForm, "btnPreview")
        Dim lRows As DataTable = Table(lViewer, 0)
        Assert.Equal(3, lRows.Rows.Count)
        Assert.Equal(600.0, CDbl(lRows.Compute("SUM(Credit)", "")))
        Assert.Equal("1,200", Text(lViewer, "Section4", "txtDebitSum"))
        Assert.Equal("600", Text(lViewer, "Section4", "txtCreditSum"))
        Assert.Equal("600", Text(lViewer, "Section4", "txtDebitBalance"))
        Assert.Equal(0, Report(lViewer).ReportDefinition.Sections("Section4").ReportObjects("lblCreditBalance").Height)
        Assert.Equal("Agent Alpha", Text(lViewer, "Section10", "txtAgentName"))

        ' A period from June keeps July's payment only.
        CObj(FindControl(Of Control)(lForm, "txtFromDate")).Value = #6/1/2026#
        lViewer = Press(lForm, "btnPreview")
        Assert.Equal(1, Table(lViewer, 0).Rows.Count)
        Assert.Equal("R-1 / 2", Table(lViewer, 0).Rows(0)("Description"))
    End Sub

    <Fact>
    Public Sub Statements_ReportTheTickedRowsWithTheirTotalsAndDoubleTheCardsForTheOwner()
        Dim lForm As New frmAllReceive_Spend(frmAllReceive_Spend.OpenModesEnum.Receive, ContractTypesEnum.Rent)
        Click(lForm, "btnShow")
        SelectAll(lForm)
        Dim lViewer As frmReportViewer = Press(lForm, "btnPreview")
        Assert.Equal(2, Table(lViewer, 0).Rows.Count)
        Assert.Equal("Cash", Table(lViewer, 0).Rows(0)("PaymentType_Value"))
        Assert.Equal("1200", Text(lViewer, "Section4", "txtSumTotal"))
        Assert.Equal("600", Text(lViewer, "Section4", "txtSumPaid"))
        Assert.Equal("600", Text(lViewer, "Section4", "txtSumUnPaid"))
        Assert.Equal("Rent Receipts Report", Text(lViewer, "Header", "Title"))

        FindControl(Of CheckBox)(lForm, "chkPrintAsCards").Checked = True
        FindControl(Of CheckBox)(lForm, "chkPrintOwnerVersion").Checked = True
        lViewer = Press(lForm, "btnPreviewCards")
        Assert.Equal(New Object() {"Owner Version", "Agent Version", "Owner Version", "Agent Version"}, Table(lViewer, 0).Rows.Cast(Of DataRow).Select(Function(r) r("ReportTitle")).ToArray())
        Assert.Equal("Owner One", Table(lViewer, 0).Rows(0)("OwnerName"))
        ' One row ticked in a grid sorted by a click on the Print header, which puts the ticked row
        ' last, then by the payment type (a column Mono's grid does not lay out, so its view is
        ' sorted as a click on its header sorts it): the cards are that receipt's alone.
        Dim lGrid As SharedLibrary.eDataGrid = FindControl(Of SharedLibrary.eDataGrid)(lForm, "dgResults")
        Dim lHeader As Drawing.Rectangle = lGrid.GetCellBounds(0, 0)
        GridClick(lGrid, lHeader.X + 5, lHeader.Y - 5) : Application.DoEvents()
        SelectAll(lForm, "_mnuUnSelectAll")
        Tick(lGrid, 1)
        lViewer = Press(lForm, "btnPreviewCards")
        Assert.Equal(New Object() {"Rent 1", "Rent 1"}, Table(lViewer, 0).Rows.Cast(Of DataRow).Select(Function(r) r("Description")).ToArray())
        lViewer.Close()
        lGrid.GridBinder.DataView.Sort = "PaymentType_Value"
        lViewer = Press(lForm, "btnPreviewCards")
        Assert.Equal(New Object() {"Rent 1", "Rent 1"}, Table(lViewer, 0).Rows.Cast(Of DataRow).Select(Function(r) r("Description")).ToArray())
        ' A deleted row not yet saved: no cards until the change is saved or undone.
        Dim lViewers As Integer = Application.OpenForms.OfType(Of frmReportViewer)().Count()
        Click(lForm, "btnDelete")
        Click(lForm, "btnPreviewCards")
        Assert.Equal(New String() {"You must save or undo changes before print preview"}, gDriver.Messages.ToArray())
        Assert.Equal(lViewers, Application.OpenForms.OfType(Of frmReportViewer)().Count())
        gDriver.Messages.Clear()

        lForm = New frmAllReceive_Spend(frmAllReceive_Spend.OpenModesEnum.Spend)
        Click(lForm, "btnShow")
        SelectAll(lForm)
        lViewer = Press(lForm, "btnPreview")
        Assert.Empty(gDriver.Messages)
        Assert.Equal("Electricity", Table(lViewer, 0).Rows(0)("Description"))

        ' Without a start date the general statement has no previous and grand totals.
        lForm = New frmAllReceive_Spend(frmAllReceive_Spend.OpenModesEnum.Balance)
        Click(lForm, "btnShow")
        SelectAll(lForm)
        lViewer = Press(lForm, "btnPreview")
        Assert.Equal(5, Table(lViewer, 0).Rows.Count)
        Assert.Equal("3300", Text(lViewer, "Section4", "txtTotalDebit"))
        Assert.Equal("250", Text(lViewer, "Section4", "txtTotalCredit"))
        Assert.Equal("Debit", Text(lViewer, "Section4", "txtTotalDescription"))
        Assert.True(Report(lViewer).ReportDefinition.Sections("Section9").SectionFormat.EnableSuppress)
    End Sub

    Private Sub SelectAll(ByVal pForm As frmAllReceive_Spend, Optional ByVal pMenu As String = "_mnuSelectAll")
        CType(pForm.GetType().GetField(pMenu, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pForm), MenuItem).PerformClick()
    End Sub

    ''' <summary>
    ''' Ticks a row's print box as on Mono's grid: a click on the row's value, one on the box to make
    ''' it current, two more through its grey state to ticked, and a click on another row to commit.
    ''' </summary>
    Private Shared Sub Tick(ByVal pGrid As DataGrid, ByVal pRow As Integer)
        For Each lCell As Drawing.Rectangle In {3, 0, 0, 0}.Select(Function(c) pGrid.GetCellBounds(pRow, c)).Concat({pGrid.GetCellBounds(1 - pRow, 3)})
            GridClick(pGrid, lCell.X + lCell.Width \ 2, lCell.Y + lCell.Height \ 2) : Application.DoEvents()
        Next
    End Sub

    <Fact>
    Public Sub Cards_WarningFillsItsParametersAndThePaymentsReceiptShowsChecksOnRequest()
        Dim lViewer As New frmReportViewer
        lViewer.Show(frmReportViewer.ReportTypeEnum.WarningCard, "SELECT * FROM QR_Warning_Card WHERE RDAT0WRN_ID= " & PrepareValue(gWarning, ConditionTargetEnum.ctMDB), Nothing)
        Assert.Equal("Dear Agent Alpha, pay the rent of Flat 101 (............).", Table(lViewer, 0).Rows(0)("WarrentySubject"))

        lViewer = New frmReportViewer
        lViewer.Show(frmReportViewer.ReportTypeEnum.PaymentsReceipt, Nothing, New frmReportViewer.PaymentsReceiptReportInfo(gSaleContract, True))
        Assert.Equal(New Object() {"CH-9"}, Table(lViewer, 0).Rows.Cast(Of DataRow).Select(Function(r) r("CheckNo")).ToArray())
        Assert.Equal("Agent Beta", Text(lViewer, "PageHeader", "txtAgentName"))
        Assert.Equal("Tower A - First - Shop 1", Text(lViewer, "PageHeader", "txtRealty"))
        Assert.Equal("Five thousand", Text(lViewer, "PageHeader", "txtContractValueAsText"))
        Assert.False(Report(lViewer).ReportDefinition.Sections("Details").SectionFormat.EnableSuppress)

        lViewer = New frmReportViewer
        lViewer.Show(frmReportViewer.ReportTypeEnum.PaymentsReceipt, Nothing, New frmReportViewer.PaymentsReceiptReportInfo(gSaleContract, False))
        Assert.True(Report(lViewer).ReportDefinition.Sections("Details").SectionFormat.EnableSuppress)
        Assert.True(Report(lViewer).ReportDefinition.Sections("DetailsHeader").SectionFormat.EnableSuppress)
    End Sub

    <Fact>
    Public Sub Viewer_ChoosesTheReportOfTheLanguageHeadsItWithTheHeaderTextsAndTellsOfNoData()
        Const cContracts As String = "SELECT * FROM QR_Contracts"
        Dim lViewer As New frmReportViewer
        lViewer.Show(frmReportViewer.ReportTypeEnum.Contracts, cContracts, Nothing)
        Assert.IsType(Of crpContractsReport_English)(Report(lViewer))
        Assert.Equal("Contracts Report", lViewer.Text)
        ' A free receipt's card, from its own form's preview.
        lViewer = Press(New frmReceiveSpend(frmReceiveSpend.OpenModeEnum.NormalFreeReceive, frmReceiveSpend.ReceiptType.Free), "btnPreview")
        Assert.Equal("Receive Receipt", Text(lViewer, "Details", "Title"))

        SetArabic(True)
        MRConstants.ReportHeaderVisible = True
        Execute("INSERT INTO RCON0THH (ID, NameA, IsActive) VALUES (?, ?, ?)", Guid.NewGuid(), "Header", True)
        For i As Integer = 0 To 9
            Execute("INSERT INTO RCON0THL (ID, LineIndex, FontName, FontSize) VALUES (?, ?, ?, ?)", Guid.NewGuid(), i, "Tahoma", 12)
        Next
        Execute("INSERT INTO RCON0RHT (ID, TextLine1, TextLine2) VALUES (?, ?, ?)", Guid.NewGuid(), "Evva Realty Office", "Main street")
        lViewer = New frmReportViewer
        lViewer.Show(frmReportViewer.ReportTypeEnum.Contracts, cContracts, Nothing)
        Assert.IsType(Of crpContractsReport)(Report(lViewer))
        Assert.Equal("تقرير العقود", lViewer.Text)
        Assert.Equal("Evva Realty Office", Table(lViewer, 1).Rows(0)("TextLine1"))
        ' Two lines of a 12-point font stack up; the lines below them are suppressed.
        Dim lHeader As ReportDocument = Report(lViewer).OpenSubreport("ReportHeader")
        Assert.False(lHeader.ReportDefinition.Sections(0).ReportObjects("TextLine2").ObjectFormat.EnableSuppress)
        Assert.True(lHeader.ReportDefinition.Sections(0).ReportObjects("TextLine3").ObjectFormat.EnableSuppress)
        Assert.True(Report(lViewer).ReportDefinition.Sections(1).ReportObjects("ReportHeader").Height > 0)
        ' With every text line blank, the first is suppressed too.
        Execute("UPDATE RCON0RHT SET TextLine1 = NULL, TextLine2 = NULL")
        lViewer = New frmReportViewer
        lViewer.Show(frmReportViewer.ReportTypeEnum.Contracts, cContracts, Nothing)
        Assert.True(Report(lViewer).OpenSubreport("ReportHeader").ReportDefinition.Sections(0).ReportObjects("TextLine1").ObjectFormat.EnableSuppress)

        lViewer = New frmReportViewer
        lViewer.Show(frmReportViewer.ReportTypeEnum.Contracts, cContracts & " WHERE ContractNo = 'none'", Nothing)
        Assert.Equal(New String() {"لا يوجد معلومات للعرض في التقرير"}, gDriver.Messages.ToArray())
        ' The viewer that gave up is disposed, so it no longer follows the language (a hidden form's
        ' layout threw and stopped the language change).
        Assert.True(lViewer.IsDisposed)

        ' A report whose query fails is not shown, and its viewer is disposed.
        lViewer = New frmReportViewer
        lViewer.Show(frmReportViewer.ReportTypeEnum.Contracts, "SELECT * FROM NoSuchTable", Nothing)
        Assert.False(lViewer.Visible)
        Assert.True(lViewer.IsDisposed)
    End Sub

End Class
