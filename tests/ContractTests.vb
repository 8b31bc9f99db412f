Imports System.Windows.Forms
Imports EvvaDor
Imports SharedLibrary.SharedLibraryData

''' <summary>
''' Contracts, payments and receipts: frmContracts with frmPaymentsDistribution and
''' frmGenerateReceiptsForPayments, frmGenerateReceive and frmReceiveSpend, on a fresh database
''' connected the way the program connects, logged in as the administrator, with a landlord, three
''' agents and a building of three flats.
''' </summary>
Public Class ContractTests

    ''' <summary>
    ''' Fixed ids for the rows the tests come back to: two agents and two of the three flats, all
    ''' inserted by the constructor.
    ''' </summary>
    Private Shared ReadOnly Agent1 As New Guid("00000000-0000-0000-0000-0000000000a1")
    Private Shared ReadOnly Agent2 As New Guid("00000000-0000-0000-0000-0000000000a2")
    Private Shared ReadOnly Flat1 As New Guid("00000000-0000-0000-0000-0000000000b1")
    Private Shared ReadOnly Flat3 As New Guid("00000000-0000-0000-0000-0000000000b3")
    ''' <summary>
    ''' The folder of the test database; templates, receipt templates and contract files are written
    ''' beside it.
    ''' </summary>
    Private ReadOnly gFolder As String

    ''' <summary>
    ''' xUnit builds the class once per test, so each test starts from StartAfresh and a new
    ''' database file holding the same rows.
    ''' </summary>
    Public Sub New()
        StartAfresh()
        ' As EntryPoint.Main: dates read day first, English, no debug boxes.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        ' The second argument is the inverse of the dongle check.
        MRConstants.Initialize(False, Not SharedLibrary.SharedLibraryWibu.Dongle(False))
        Dim lDatabase As String = NewDatabaseFile()
        gFolder = Path.GetDirectoryName(lDatabase)
        ' The test stops here if the connection fails, since every later step needs the database.
        Assert.Equal(SharedLibrary.SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum.Success, mdlShared.EstablishMainConnection(lDatabase, OleConnectionOpenModesEnum.ShareDenyNone))
        MRConstants.UserName = "Admin"
        MRConstants.IsAdmin = True
        SharedLibrary.SLConstants.Initialize(False, False, New SharedLibrary.SharedLibraryShared.DualStrings("الميزان للإيجارات", "EvvaDor"))
        ' The owner, building and floor get random ids; tests reach them by name, as with 'Tower
        ' A' below.
        Dim lOwner As Guid = Guid.NewGuid(), lBuilding As Guid = Guid.NewGuid(), lFloor As Guid = Guid.NewGuid()
        ' Owners and agents share RCON0AGN and are told apart by IsOwner. -1 is the true value
        ' these inserts use for boolean columns.
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination, Address) VALUES (?, 1, 'Owner One', -1, 0, 'Owner street')", lOwner)
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination, ID_No) VALUES (?, 1, 'Agent Alpha', 0, 0, 'ID-111')", Agent1)
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner, IsSpendDestination) VALUES (?, 2, 'Agent Beta', 0, 0)", Agent2)
        ' The building is BType 1 with code '10'; the contract file is expected to show "Tower A
        ' (10)".
        Execute("INSERT INTO RCON0BLD (ID, Code, NameA, BType, BState, RCON0OWN_ID, Address) VALUES (?, '10', 'Tower A', 1, 1, ?, 'Main street 5')", lBuilding, lOwner)
        Execute("INSERT INTO RCON0LVL (ID, RCON0BLD_ID, Lvl, NameA) VALUES (?, ?, 1, 'First')", lFloor, lBuilding)
        For Each lFlat As Guid In {Flat1, New Guid("00000000-0000-0000-0000-0000000000b2"), Flat3}
            ' Flats are BType 2, children of the building and floor. Their code and name come from
            ' the id's last character, so Flat1 gets code "1" and name "Flat 1". BState starts at
            ' 1.
            Execute("INSERT INTO RCON0BLD (ID, Code, NameA, BType, BState, RCON0BLD_ID, RCON0LVL_ID, RCON0OWN_ID, Area) VALUES (?, ?, ?, 2, 1, ?, ?, ?, 90)", lFlat, Right(lFlat.ToString, 1), "Flat " & Right(lFlat.ToString, 1), lBuilding, lFloor, lOwner)
        Next
    End Sub

    ''' <summary>
    ''' Runs a query and returns the first column of each row as text. Booleans come back as "True"
    ''' or "False", as the assertions show.
    ''' </summary>
    Private Shared Function Column(ByVal pSql As String) As String()
        Return DlookupTable(pSql).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray()
    End Function

    ''' <summary>
    ''' A saved contract (no payments) and its payments of 1000, one a month from January 2026.
    ''' </summary>
    Private Function AddContract(ByVal pNo As String, ByVal pType As Integer, ByVal pAgent As Guid, ByVal pFlat As Guid, ByVal pPayments As Integer) As Guid
        ' TheValue is pPayments × 1000; 0 payments gives a contract worth 0. Payment n is due on
        ' the 1st of month n and ends the day before the next month starts: payment 2 covers 1
        ' Feb–28 Feb 2026. More than 12 payments would make New Date throw on month 13.
        Dim lID As Guid = Guid.NewGuid()
        Execute("INSERT INTO RDAT0CNT (ID, ContractNo, Type, IsClosed, RCON0AGN_ID, RCON0BLD_ID, FromDate, ToDate, TheValue, Period, OwnershipType, Delegation) VALUES (?, ?, ?, 0, ?, ?, ?, ?, ?, 'p', 1, 'Delegate D')", lID, pNo, pType, pAgent, pFlat, #1/1/2026#, #3/31/2026#, pPayments * 1000)
        For lPayNo As Integer = 1 To pPayments
            Execute("INSERT INTO RDAT0PAY (ID, RDAT0CNT_ID, PayNo, PayDate, PayValue, FromDate, ToDate) VALUES (?, ?, ?, ?, 1000, ?, ?)", Guid.NewGuid(), lID, lPayNo, New Date(2026, lPayNo, 1), New Date(2026, lPayNo, 1), New Date(2026, lPayNo, 1).AddMonths(1).AddDays(-1))
        Next
        Return lID
    End Function

    Private Shared Sub SetValue(ByVal pForm As Control, ByVal pControl As String, ByVal pValue As Object)
        ' Sets the value through IEControl.Value without moving focus, so nothing that runs on
        ' leaving the control fires; Enter is the helper that leaves it.
        CType(FindControl(Of Control)(pForm, pControl), SharedLibrary.IEControl).Value = pValue
    End Sub

    ''' <summary>
    ''' Clicks a button after the dialog answerer has returned, so the message boxes it raises are
    ''' answered too.
    ''' </summary>
    Private Shared Sub ClickLater(ByVal pForm As Form, ByVal pButton As String)
        ' BeginInvoke queues the click on the form's message loop. It runs once the answerer has
        ' returned, after the dialog's own loop is up.
        pForm.BeginInvoke(New MethodInvoker(Sub() FindControl(Of Button)(pForm, pButton).PerformClick()))
    End Sub

    ''' <summary>
    ''' Types a value into a box and leaves it, so that its AfterUpdate and the binder's write run.
    ''' </summary>
    Private Shared Sub Enter(ByVal pForm As Control, ByVal pControl As String, ByVal pValue As Object)
        ' Focus goes in, the value is set, then focus moves to txtRemarks. Any form passed here
        ' must therefore have a txtRemarks control.
        FindControl(Of Control)(pForm, pControl).Focus()
        SetValue(pForm, pControl, pValue)
        FindControl(Of Control)(pForm, "txtRemarks").Focus()
    End Sub

    Private Shared Sub FillContract(ByVal pForm As Form, ByVal pFlat As Guid, ByVal pValue As String, ByVal pToDate As String)
        ' Value and dates go through Enter so dependent fields such as txtPeriod are recomputed.
        ' The flat is set through the realty browser and the agent is always Agent1.
        Enter(pForm, "txtTheValue", pValue)
        CType(FindControl(Of Control)(pForm, "rbMain"), RealtyBrowser).BuildingID = pFlat
        SetValue(pForm, "cboRCON0AGN_ID", Agent1)
        Enter(pForm, "txtFromDate", "1/1/2026")
        Enter(pForm, "txtToDate", pToDate)
    End Sub

    Private Function CopyTemplate(ByVal pShipped As String, ByVal pName As String) As String
        ' The build ships the template beside EvvaDor.exe, where MRConstants copies it from.
        Dim lFileName As String = Path.Combine(gFolder, pName)
        ' The template is copied from the folder of the assembly holding frmContracts, so the test
        ' works on its own copy.
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(frmContracts).Assembly.Location), pShipped), lFileName)
        Return lFileName
    End Function

    <Fact>
    Public Sub NewLease_IsSavedDistributedReceiptedWrittenToItsFileAndClosed()
        ' Contract files are written straight into the database folder.
        MRConstants.ContractFilesPath = gFolder
        MRConstants.ContractTemplateFileName = CopyTemplate("Contract Template", "ContractTemplate.rtf")
        Dim lForm As New frmContracts(frmContracts.OpenModesEnum.AddNewContract, mdlShared.ContractTypesEnum.Rent)
        ' FormAnswer returns True for a form it has handled and False to leave the form alone.
        ' Messages collects the text of every message shown.
        Using lDriver As New DialogDriver
            lDriver.FormAnswer = Function(pForm)
                                     ' The distribution is accepted with its default settings.
                                     If TypeOf pForm Is frmPaymentsDistribution Then ClickLater(pForm, "btnOK") : Return True
                                     If TypeOf pForm Is frmGenerateReceiptsForPayments Then
                                         ' Cash is chosen, which the receipts query below checks
                                         ' as PaymentType = 1.
                                         CType(FindControl(Of Control)(pForm, "rdoCash"), RadioButton).Checked = True
                                         ClickLater(pForm, "btnOK")
                                         Return True
                                     End If
                                     If TypeOf pForm Is frmReceiveSpend Then
                                         ' Paid is clicked and left, as a user does: the binder takes a value when its control is left.
                                         FindControl(Of Control)(pForm, "rdbPaid").Focus()
                                         CType(FindControl(Of Control)(pForm, "rdbPaid"), RadioButton).PerformClick()
                                         FindControl(Of Control)(pForm, "btnOK").Focus()
                                         ClickLater(pForm, "btnOK")
                                         Return True
                                     End If
                                     Return False
                                 End Function
            lForm.Show()
            ' The first contract in an empty table is numbered 1.
            Assert.Equal("1", FindControl(Of Control)(lForm, "txtContractNo").Text)
            ' Read day first under en-GB, 31/12/2025 falls before the 1/1/2026 start, so the
            ' commit is refused.
            FillContract(lForm, Flat1, "3000", "31/12/2025")
            FindControl(Of Button)(lForm, "btnCommit").PerformClick()
            Assert.Contains("End date must bigger than start date", lDriver.Messages)
            ' 1/1/2026 to 31/3/2026 makes the period text "Three months", computed when the box is
            ' left.
            Enter(lForm, "txtToDate", "31/3/2026")
            Assert.Equal("Three months", FindControl(Of Control)(lForm, "txtPeriod").Text)

            FindControl(Of Button)(lForm, "btnCommit").PerformClick()
            ' Saved as a rent contract (Type 0) worth 3000, open, and the flat's BState moves from
            ' 1 to 2.
            Assert.Equal({"1|0|3000|0"}, Column("SELECT ContractNo || '|' || Type || '|' || TheValue || '|' || IsClosed FROM RDAT0CNT"))
            Assert.Equal({"2"}, Column("SELECT BState FROM RCON0BLD WHERE NameA = 'Flat 1'"))

            ' Payments: one a month, due at the start of each month, then a cash receipt for each.
            Dim lTabs As TabControl = FindControl(Of TabControl)(lForm, "tcContracts")
            ' Index 1 is the payments page. DoEvents lets it load before its buttons are pressed.
            lTabs.SelectedIndex = 1
            Application.DoEvents()
            FindControl(Of Button)(lForm, "btnPaymentsDistribution").PerformClick()
            FindControl(Of Button)(lForm, "btnCommit2").PerformClick()
            ' 3000 over three monthly payments gives 1000 each, due on the 1st. substr keeps only
            ' the date part of the stored text.
            Assert.Equal({"1|2026-01-01|1000", "2|2026-02-01|1000", "3|2026-03-01|1000"}, Column("SELECT PayNo || '|' || substr(PayDate, 1, 10) || '|' || PayValue FROM RDAT0PAY ORDER BY PayNo"))
            FindControl(Of Button)(lForm, "btnGenerateReceipts").PerformClick()
            ' One unpaid cash receipt per payment, each linked to its payment; IsRCV <> 0 marks
            ' receipts as opposed to spends.
            Assert.Equal(3, Column("SELECT ID FROM RDAT0RCV WHERE IsRCV <> 0 AND IsPaid = 0 AND PaymentType = 1 AND TheValue = 1000 AND RDAT0PAY_ID IS NOT NULL").Length)
            Dim lPayments As SharedLibrary.eDataGrid = FindControl(Of SharedLibrary.eDataGrid)(lForm, "dgPayments")
            Assert.True(lPayments.VisibleRowCount >= 3)

            ' The first payment's receipt, marked paid; the grid follows it.
            lPayments.CurrentRowIndex = 0
            FindControl(Of Button)(lForm, "btnOpenReceive").PerformClick()
            Assert.Equal({"True"}, Column("SELECT R.IsPaid FROM RDAT0RCV R INNER JOIN RDAT0PAY Y ON Y.ID = R.RDAT0PAY_ID WHERE Y.PayNo = 1"))
            ' The grid's own row shows IsPaid without a reload.
            Assert.True(CBool(lPayments.GridBinder.DataView(0)("IsPaid")))
            ' The viewers already open are noted, so Except finds only the one the print opens.
            Dim lViewers As List(Of frmReportViewer) = Application.OpenForms.OfType(Of frmReportViewer).ToList()
            FindControl(Of Button)(lForm, "btnPrintReceipt").PerformClick()
            ' The payments receipt shows in the report viewer.
            Dim lReportViewer As Form = Application.OpenForms.OfType(Of frmReportViewer).Except(lViewers).Single()
            Assert.Equal("Receipt", lReportViewer.Text)
            lReportViewer.Close()


            ' The contract file from the rent template, its parameters replaced (the grid's receipt
            ' update left the card to be saved first).
            FindControl(Of SharedLibrary.DataBinder)(lForm, "dbContracts").CommitChanges()
            lTabs.SelectedIndex = 0
            Application.DoEvents()
            ' Back on the first page, the file is built from the rent template.
            FindControl(Of Button)(lForm, "btnBuildContractFile").PerformClick()
            Dim lFileName As String = Column("SELECT ContractFilePath FROM RDAT0CNT")(0)
            ' The file name is agent_flat - floor - building_contract number.rtf.
            Assert.Equal(Path.Combine(gFolder, "Agent Alpha_Flat 1 - First - Tower A_1.rtf"), lFileName)
            Dim lText As String = File.ReadAllText(lFileName)
            Assert.Contains("No.: 1", lText)
            ' The ID number comes from the agent's ID_No column.
            Assert.Contains("Tenant: Agent Alpha, ___________________, ID ID-111", lText)
            Assert.Contains("Landlord: Owner One", lText)
            ' The building's own number, not the flat's.
            Assert.Contains("Building: Tower A (10)", lText)
            Assert.Contains("Value: 3000", lText)
            ' No '<' left in the text means no template parameter was left unreplaced.
            Assert.DoesNotContain("<", lText)

            lForm.Close()

            ' Closing the open lease with unpaid payments deletes them with their receipts; the paid
            ' one stays, and the flat is free again. Reopening clears the flag.
            lForm = New frmContracts(frmContracts.OpenModesEnum.OnlyOpenedContracts, mdlShared.ContractTypesEnum.Rent)
            lForm.Show()
            Application.DoEvents()
            ' Its payments, loaded on the hidden payments page, all show when the page is opened.
            FindControl(Of TabControl)(lForm, "tcContracts").SelectedIndex = 1
            Application.DoEvents()
            Assert.True(FindControl(Of SharedLibrary.eDataGrid)(lForm, "dgPayments").VisibleRowCount >= 3)
            FindControl(Of TabControl)(lForm, "tcContracts").SelectedIndex = 0
            Application.DoEvents()
            ' The delete question is answered so that payments 2 and 3 and their receipts go.
            FindControl(Of Button)(lForm, "btnCloseContract").PerformClick()
            Assert.Contains("Do you want to delete unpaide payments with its receipts?", lDriver.Messages)
            Assert.Equal({"True"}, Column("SELECT IsClosed FROM RDAT0CNT"))
            Assert.Equal({"1"}, Column("SELECT PayNo FROM RDAT0PAY"))
            ' Only the receipt of paid payment 1 remains.
            Assert.Equal(1, Column("SELECT ID FROM RDAT0RCV").Length)
            Assert.Equal({"1"}, Column("SELECT BState FROM RCON0BLD WHERE NameA = 'Flat 1'"))
            ' A second click reopens the contract. The commit is what writes the cleared flag to
            ' the database.
            FindControl(Of Button)(lForm, "btnCloseContract").PerformClick()
            FindControl(Of SharedLibrary.DataBinder)(lForm, "dbContracts").CommitChanges()
            Assert.Equal({"False"}, Column("SELECT IsClosed FROM RDAT0CNT"))
            lForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub GenerateReceive_GivesDuePaymentsWithoutAReceiptTheirReceiptsOnce()
        ' A rent contract with 3 payments and a sale contract (Type 1) with 2 payments.
        Dim lRent As Guid = AddContract("1", 0, Agent1, Flat1, 3)
        AddContract("2", 1, Agent2, Flat3, 2)
        ' The first payment has a paid receipt (No. 1), the second an unpaid one (No. 2).
        For lPayNo As Integer = 1 To 2
            ' lPayNo = 1 is a Boolean, so payment 1's receipt is paid and payment 2's is not.
            ' BillNo equals PayNo, giving bills 1 and 2.
            Execute("INSERT INTO RDAT0RCV (ID, IsRCV, BillNo, RDAT0PAY_ID, RCON0AGN_ID, TheValue, IsPaid) SELECT ?, -1, PayNo, ID, ?, 1000, ? FROM RDAT0PAY WHERE RDAT0CNT_ID = ? AND PayNo = ?", Guid.NewGuid(), Agent1, lPayNo = 1, lRent, lPayNo)
        Next
        Using lDriver As New DialogDriver
            ' The form runs once for rent and once for sale, against the same database.
            For Each lType As mdlShared.ContractTypesEnum In {mdlShared.ContractTypesEnum.Rent, mdlShared.ContractTypesEnum.Sell}
                Dim lForm As New frmGenerateReceive(lType)
                lForm.Show()
                FindControl(Of Button)(lForm, "btnShow").PerformClick()
                Dim lRows As DataView = FindControl(Of SharedLibrary.eDataGrid)(lForm, "dgResults").GridBinder.DataView
                ' "1/3" is contract 1, payment 3. Rent payments 1 and 2 already have receipts, so
                ' only 3 is listed; both sale payments are listed.
                Assert.Equal(If(lType = mdlShared.ContractTypesEnum.Rent, {"1/3"}, {"2/1", "2/2"}), lRows.Cast(Of DataRowView).Select(Function(r) r("ContractNo").ToString() & "/" & r("PayNo").ToString()).ToArray())
                FindControl(Of Button)(lForm, "btnGenerate").PerformClick()
                ' A second run finds nothing left to do.
                FindControl(Of Button)(lForm, "btnGenerate").PerformClick()
                lForm.Close()
            Next
            ' Skip(1) leaves out the first rent run's message. What follows is the second rent
            ' run, the sale run's count of 2, and the second sale run.
            Assert.Equal({"All payments have receipts", "2  Successffly generated ", "All payments have "}, lDriver.Messages.Skip(1).ToArray())
        End Using
        ' BillNo > 2 picks only the receipts just generated.
        Dim lNew() As String = Column("SELECT Y.PayNo || '|' || C.ContractNo || '|' || R.TheValue || '|' || R.IsPaid || '|' || R.Description || '|' || R.TheValueText FROM RDAT0RCV R INNER JOIN RDAT0PAY Y ON Y.ID = R.RDAT0PAY_ID INNER JOIN RDAT0CNT C ON C.ID = Y.RDAT0CNT_ID WHERE R.BillNo > 2 ORDER BY R.BillNo")
        ' Bills 3, 4 and 5 in order: rent payment 3, then sale payments 1 and 2, all unpaid. Only
        ' the rent description names a month and a receipt date.
        Assert.Equal({"3|1|1000|0|Renting Flat 1 - First - Tower A for month 3 - 2026, receipt date: 01/03/2026|Only one thousand دينار no more",
                      "1|2|1000|0|Selling Flat 3 - First - Tower A|Only one thousand دينار no more",
                      "2|2|1000|0|Selling Flat 3 - First - Tower A|Only one thousand دينار no more"}, lNew)
        ' Receipt numbers stay unique.
        Assert.Equal(5, Column("SELECT DISTINCT BillNo FROM RDAT0RCV").Length)
    End Sub

    <Fact>
    Public Sub NewRentReceipt_TakesAnUnpaidPaymentAndIsFoundPreviewedAndSetUp()
        Dim lContract As Guid = AddContract("1", 0, Agent1, Flat1, 2)
        ' Payment 1 already has unpaid receipt number 1, so only payment 2 is offered below.
        Execute("INSERT INTO RDAT0RCV (ID, IsRCV, BillNo, RDAT0PAY_ID, RCON0AGN_ID, TheValue, IsPaid) SELECT ?, -1, 1, ID, ?, 1000, 0 FROM RDAT0PAY WHERE PayNo = 1", Guid.NewGuid(), Agent1)
        Dim lChoices As New List(Of String)
        ' A new rent receipt.
        Dim lForm As New frmReceiveSpend(frmReceiveSpend.OpenModeEnum.NewReceive, frmReceiveSpend.ReceiptType.Rent)
        Using lDriver As New DialogDriver
            lDriver.FormAnswer = Function(pForm)
                                     If TypeOf pForm Is SharedLibrary.frmValueList Then
                                         ' The unpaid payments of the agent with no receipt yet, after a blank row.
                                         Dim lGrid As DataGridView = FindControl(Of DataGridView)(pForm, "dgvValues")
                                         ' Each list row is reduced to its third and fourth cells
                                         ' joined by '|'. The FromDate header text is added to
                                         ' check the column caption.
                                         lChoices.AddRange(lGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Skip(2).Take(2).Select(Function(c) c.FormattedValue.ToString()))))
                                         lChoices.Add(lGrid.Columns("FromDate").HeaderText)
                                         ' Row 0 is the blank row, so row 1, payment 2, is picked.
                                         lGrid.CurrentCell = lGrid.Rows(1).Cells(2)
                                         ' Setting DialogResult closes the modal list with OK.
                                         pForm.DialogResult = DialogResult.OK
                                         Return True
                                     End If
                                     If TypeOf pForm Is frmLookupReceive_Spend Then
                                         ' This lookup opens from the search button below. It
                                         ' searches from number 2, selects the first result and
                                         ' accepts it.
                                         SetValue(pForm, "txtFromNo", "2")
                                         pForm.BeginInvoke(New MethodInvoker(Sub()
                                                                                 FindControl(Of Button)(pForm, "btnShow").PerformClick()
                                                                                 FindControl(Of SharedLibrary.eDataGrid)(pForm, "dgResults").Select(0)
                                                                                 FindControl(Of Button)(pForm, "btnOK").PerformClick()
                                                                             End Sub))
                                         Return True
                                     End If
                                     Return False
                                 End Function
            lForm.Show()
            ' Receipt number 1 is taken, so the new one is numbered 2.
            Assert.Equal("2", FindControl(Of Control)(lForm, "txtBillNo").Text)
            SetValue(lForm, "cboAgent", Agent1)
            SetValue(lForm, "txtFromAgentName", "Agent Alpha")
            FindControl(Of Button)(lForm, "btnPayments").PerformClick()
            ' A blank row, then payment 2 at 1000; payment 1 is left out because it has a receipt.
            Assert.Equal({"|", "2|1000", "From Date"}, lChoices.ToArray())
            ' The value 1000 of the chosen payment is written out in words.
            Assert.Equal("Only one thousand دينار no more", FindControl(Of Control)(lForm, "txtTheValueText").Text)
            Assert.Equal("Renting Flat 1 - First - Tower A for month 2 - 2026, receipt date: 01/02/2026", FindControl(Of Control)(lForm, "txtDescription").Text)
            ' A cheque needs its number.
            FindControl(Of Control)(lForm, "rdbCheck").Focus()
            CType(FindControl(Of Control)(lForm, "rdbCheck"), RadioButton).PerformClick()
            FindControl(Of Control)(lForm, "btnOK").Focus()
            FindControl(Of Button)(lForm, "btnOK").PerformClick()
            ' A cheque, saved as PaymentType 2, is refused without its number.
            Assert.Equal("You should enter check No.", lDriver.Messages.Last())
            SetValue(lForm, "txtCheckNo", "777")
            SetValue(lForm, "txtCheckDate", "5/2/2026")
            SetValue(lForm, "txtBankName", "Bank B")
            FindControl(Of Button)(lForm, "btnOK").PerformClick()
            ' Saved unpaid with the cheque details. 5/2/2026 is read day first as 5 February.
            Assert.Equal({"2|1000|-1|0|2|777|2026-02-05 00:00:00|Bank B|Agent Alpha|2"}, Column("SELECT R.BillNo || '|' || R.TheValue || '|' || R.IsRCV || '|' || R.IsPaid || '|' || R.PaymentType || '|' || R.CheckNo || '|' || R.CheckDate || '|' || R.BankName || '|' || R.FromAgentName || '|' || Y.PayNo FROM RDAT0RCV R INNER JOIN RDAT0PAY Y ON Y.ID = R.RDAT0PAY_ID WHERE R.BillNo = 2"))

            ' All rent receipts: the search goes to receipt No. 2; its preview is the receipt card
            ' report, or with a receipt template the print preview, which needs a printer.
            lForm = New frmReceiveSpend(frmReceiveSpend.OpenModeEnum.NormalReceive, frmReceiveSpend.ReceiptType.Rent)
            lForm.Show()
            Dim lBinder As SharedLibrary.DataBinder = FindControl(Of SharedLibrary.DataBinder)(lForm, "dbMain")
            Assert.Equal(2, lBinder.DataView.Count)
            FindControl(Of Button)(lBinder, "btnSearch").PerformClick()
            Assert.Equal(1, lBinder.DataView.Count)
            Assert.Equal("2", FindControl(Of Control)(lForm, "txtBillNo").Text)
            Dim lViewers As List(Of frmReportViewer) = Application.OpenForms.OfType(Of frmReportViewer).ToList()
            FindControl(Of Button)(lForm, "btnPreview").PerformClick()
            Dim lViewer As frmReportViewer = Application.OpenForms.OfType(Of frmReportViewer).Except(lViewers).Single()
            lViewer.Close()
            MRConstants.RentReceiptTemplateFileName = Path.Combine(gFolder, "RentReceipt.rtf")
            ' A minimal RTF receipt template with #n# markers. With a template set, preview takes
            ' the print path.
            File.WriteAllText(MRConstants.RentReceiptTemplateFileName, "{\rtf1\ansi Receipt #2# of #1#: #5# (#17#)\par}")
            FindControl(Of Button)(lForm, "btnPreview").PerformClick()
            ' The expected text assumes no printer is installed where the tests run.
            Assert.Equal("No printer is installed on this computer", lDriver.Messages.Last())
            FindControl(Of Button)(lForm, "btnPageSetup").PerformClick()
            Assert.Equal("No printers are installed.", lDriver.Messages.Last())
            lForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PaymentsDistribution_SpreadsTheValueOverThePeriodsAndDueDates()
        ' Another lease before it, whose flat has a rent.
        AddContract("1", 0, Agent2, Flat3, 3)
        ' Flat 3's rent of 2500 is what a new lease must not pick up below.
        Execute("UPDATE RCON0BLD SET BValue = 2500 WHERE NameA = 'Flat 3'")
        ' The contract under test has no payments. The update sets TheValue to 1000 for both
        ' contracts.
        Dim lContract As Guid = AddContract("2", 0, Agent1, Flat1, 0)
        Execute("UPDATE RDAT0CNT SET TheValue = 1000")
        ' The answerer captures these variables, so changing them changes what the dialog gets the
        ' next time it opens.
        Dim lInterval As String = "1", lTiming As String = "rdoAfterEndOfPeriod"
        Dim lForm As New frmContracts(frmContracts.OpenModesEnum.AllContracts, mdlShared.ContractTypesEnum.Rent)
        Using lDriver As New DialogDriver
            lDriver.FormAnswer = Function(pForm)
                                     If Not TypeOf pForm Is frmPaymentsDistribution Then Return False
                                     FindControl(Of TextBox)(pForm, "txtPaymentsInterval").Text = lInterval
                                     CType(FindControl(Of Control)(pForm, lTiming), RadioButton).Checked = True
                                     FindControl(Of TextBox)(pForm, "txtPeriodDaysOffset").Text = "5"
                                     ClickLater(pForm, "btnOK")
                                     Return True
                                 End Function
            lForm.Show()
            ' The list's own buttons (the binder's); it opens on the last lease.
            Dim lBinder As SharedLibrary.DataBinder = FindControl(Of SharedLibrary.DataBinder)(lForm, "dbContracts")
            ' The binder's own commit button, not the form's btnCommit.
            Dim lSave As Button = FindControl(Of Button)(lBinder, "btnCommit")
            FindControl(Of TabControl)(lForm, "tcContracts").SelectedIndex = 1
            Application.DoEvents()
            Dim lGrid As SharedLibrary.eDataGrid = FindControl(Of SharedLibrary.eDataGrid)(lForm, "dgPayments")
            ' ToString("B") gives the braced form, matching how ids are stored (compare the braced
            ' literal in the free receipt test).
            Dim lPayments As String = "SELECT PayNo || '|' || substr(PayDate, 1, 10) || '|' || substr(FromDate, 1, 10) || '|' || substr(ToDate, 1, 10) || '|' || PayValue FROM RDAT0PAY WHERE RDAT0CNT_ID = '" & lContract.ToString("B") & "' ORDER BY PayNo"
            ' Monthly, due 5 days after each period ends but not after the contract; the fractions
            ' go to the last payment.
            FindControl(Of Button)(lForm, "btnPaymentsDistribution").PerformClick()
            lSave.PerformClick()
            ' 1000 / 3 gives 333, 333 and 334, the remainder going last. Due dates are end + 5: 31
            ' Jan → 5 Feb and 28 Feb → 5 Mar, while 31 Mar + 5 would pass the contract end and is
            ' held at 31 Mar.
            Assert.Equal({"1|2026-02-05|2026-01-01|2026-01-31|333", "2|2026-03-05|2026-02-01|2026-02-28|333", "3|2026-03-31|2026-03-01|2026-03-31|334"}, Column(lPayments))
            FindControl(Of Button)(lForm, "btnPaymentsDistribution").PerformClick()
            Assert.Equal("There are already some payments, you must delete them first", lDriver.Messages.Last())
            ' The third payment's number typed over with 2 in the grid, the row left: refused.
            Dim lPayNo As DataGridTextBoxColumn = CType(lGrid.TableStyle.GridColumnStyles("PayNo"), DataGridTextBoxColumn)
            lGrid.Focus()
            lGrid.CurrentCell = New DataGridCell(2, lGrid.TableStyle.GridColumnStyles.IndexOf(lPayNo))
            lPayNo.TextBox.Text = "2"
            lGrid.CurrentCell = New DataGridCell(0, lGrid.CurrentCell.ColumnNumber)
            lSave.PerformClick()
            Assert.Equal("You musn't duplicate payment No.", lDriver.Messages.Last())
            ' Payment 3 keeps its number after the refusal.
            Assert.Equal({"3"}, Column("SELECT PayNo FROM RDAT0PAY WHERE PayValue = 334"))

            ' Deleted (none has a receipt), then every two months, due 5 days before each starts.
            For lRow As Integer = 0 To 2
                lGrid.Select(lRow)
            Next
            FindControl(Of Button)(lForm, "btnDeletePayments").PerformClick()
            lSave.PerformClick()
            lInterval = "2" : lTiming = "rdoBeforeBeginOfPeriod"
            FindControl(Of Button)(lForm, "btnPaymentsDistribution").PerformClick()
            lSave.PerformClick()
            ' Two-month periods: 1 Jan–28 Feb, then 1 Mar–31 Mar, cut at the contract end, each
            ' 1000 / 2 = 500. Due 5 days before each start: 27 Dec 2025 and 24 Feb 2026.
            Assert.Equal({"1|2025-12-27|2026-01-01|2026-02-28|500", "2|2026-02-24|2026-03-01|2026-03-31|500"}, Column(lPayments))

            ' A new lease from the list starts with no flat and no value, not the rent of the first
            ' lease's flat just shown; the form is closed without saving it.
            FindControl(Of Button)(lBinder, "btnNavFirst").PerformClick()
            FindControl(Of Button)(lBinder, "btnNew").PerformClick()
            Assert.Equal("", FindControl(Of Control)(lForm, "txtTheValue").Text)
            ' From here every message box is answered No.
            lDriver.MessageAnswer = Function(pText) DialogResult.No
            lForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DeletePayments_KeepsOnlyTheOneWithAReceiptAndCountsTheRest()
        Dim lContract As Guid = AddContract("1", 0, Agent1, Flat1, 3)
        ' Only payment 3 has a receipt.
        Execute("INSERT INTO RDAT0RCV (ID, IsRCV, BillNo, RDAT0PAY_ID) SELECT ?, -1, 1, ID FROM RDAT0PAY WHERE PayNo = 3", Guid.NewGuid())
        Dim lForm As New frmContracts(frmContracts.OpenModesEnum.AllContracts, mdlShared.ContractTypesEnum.Rent)
        Using lDriver As New DialogDriver
            lForm.Show()
            FindControl(Of TabControl)(lForm, "tcContracts").SelectedIndex = 1
            Application.DoEvents()
            Dim lGrid As SharedLibrary.eDataGrid = FindControl(Of SharedLibrary.eDataGrid)(lForm, "dgPayments")
            Dim lCounts As New List(Of Integer)
            ' The handlers record the count before deletion (3 selected) and after it (2 deleted).
            AddHandler lGrid.BeforeDeleteRows, Sub(pSender As Object, pCount As Integer, ByRef pCancel As Boolean) lCounts.Add(pCount)
            AddHandler lGrid.AfterDeleteRows, Sub(pSender, pCount) lCounts.Add(pCount)
            For lRow As Integer = 0 To 2
                lGrid.Select(lRow)
            Next
            FindControl(Of Button)(lForm, "btnDeletePayments").PerformClick()
            FindControl(Of Button)(FindControl(Of SharedLibrary.DataBinder)(lForm, "dbContracts"), "btnCommit").PerformClick()
            ' The message text has two spaces before "(3)".
            Assert.Contains("Payment number:  (3) has a receipt, delete it first", lDriver.Messages)
            Assert.Equal({"3"}, Column("SELECT PayNo FROM RDAT0PAY WHERE RDAT0CNT_ID = '" & lContract.ToString("B") & "'"))
            Assert.Equal({3, 2}, lCounts.ToArray())
            lForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DemoLimit_RefusesASixthContract()
        ' Five contracts, alternating type 1 and 0, fill the demo allowance.
        For lNo As Integer = 1 To 5
            AddContract(CStr(lNo), lNo Mod 2, Agent1, Flat1, 0)
        Next
        Dim lForm As New frmContracts(frmContracts.OpenModesEnum.AddNewContract, mdlShared.ContractTypesEnum.Sell)
        Using lDriver As New DialogDriver
            lForm.Show()
            ' The demo message appears as soon as the form opens.
            Assert.Contains("No more than 5 contracts can be added in demo mode" & vbNewLine & "Please call the distributor for a full version", lDriver.Messages)
            FillContract(lForm, Flat3, "50000", "31/3/2026")
            FindControl(Of Button)(lForm, "btnCommit").PerformClick()
            lForm.Close()
        End Using
        ' The commit adds no sixth row.
        Assert.Equal(5, Column("SELECT ID FROM RDAT0CNT").Length)
    End Sub

    <Fact>
    Public Sub NewSale_RefusesAnEndDateThatIsNoDateThoughItNeedsNone()
        Dim lForm As New frmContracts(frmContracts.OpenModesEnum.AddNewContract, mdlShared.ContractTypesEnum.Sell)
        Using lDriver As New DialogDriver
            lForm.Show()
            ' The end date is left empty, then "abc" is typed into it.
            FillContract(lForm, Flat3, "50000", "")
            FindControl(Of Control)(lForm, "txtToDate").Focus()
            FindControl(Of Control)(lForm, "txtToDate").Text = "abc"
            FindControl(Of Button)(lForm, "btnCommit").PerformClick()
            Assert.Equal("Invalid date", lDriver.Messages.Last())
            lForm.Close()
        End Using
        Assert.Empty(Column("SELECT ID FROM RDAT0CNT"))
    End Sub

    <Fact>
    Public Sub SellContractFile_ComesFromTheSellTemplateOnceTheFolderExists()
        AddContract("7", 1, Agent2, Flat3, 0)
        Execute("UPDATE RDAT0CNT SET TheValue = 3000")
        MRConstants.ContractTemplateFileName = CopyTemplate("Contract Template", "ContractTemplate.rtf")
        MRConstants.SellContractTemplateFileName = CopyTemplate("Sell Contract Template", "SellContractTemplate.rtf")
        ' This subfolder does not exist yet, so the first build is refused.
        MRConstants.ContractFilesPath = Path.Combine(gFolder, "Contracts")
        Dim lForm As New frmContracts(frmContracts.OpenModesEnum.AllContracts, mdlShared.ContractTypesEnum.Sell)
        Using lDriver As New DialogDriver
            lForm.Show()
            FindControl(Of Button)(lForm, "btnBuildContractFile").PerformClick()
            Assert.Equal("You should specify the contract files path", lDriver.Messages.Last())
            Directory.CreateDirectory(MRConstants.ContractFilesPath)
            FindControl(Of Button)(lForm, "btnBuildContractFile").PerformClick()
            lForm.Close()
        End Using
        ' The same name pattern as the rent file: agent_flat - floor - building_contract
        ' number.rtf.
        Dim lText As String = File.ReadAllText(Path.Combine(MRConstants.ContractFilesPath, "Agent Beta_Flat 3 - First - Tower A_7.rtf"))
        Assert.Contains("Buyer: Agent Beta", lText)
        ' "Delegate D" comes from the Delegation column that AddContract writes.
        Assert.Contains("Ownership: Delegation Delegate D", lText)
        ' The price is followed by the contract's start date.
        Assert.Contains("Price: 3000, 1/1/2026", lText)
        Assert.DoesNotContain("<", lText)
    End Sub

    <Fact>
    Public Sub GenerateReceiptsForPayments_ReplacesOnlyUnpaidReceiptsAndNumbersTheCheques()
        Dim lContract As Guid = AddContract("1", 0, Agent1, Flat1, 3)
        For lPayNo As Integer = 1 To 2
            ' Payment 1's receipt is paid and payment 2's is not; they are bills 1 and 2.
            Execute("INSERT INTO RDAT0RCV (ID, IsRCV, BillNo, RDAT0PAY_ID, RCON0AGN_ID, TheValue, IsPaid) SELECT ?, -1, PayNo, ID, ?, 1000, ? FROM RDAT0PAY WHERE PayNo = ?", Guid.NewGuid(), Agent1, lPayNo = 1, lPayNo)
        Next
        Dim lForm As New frmGenerateReceiptsForPayments(lContract)
        Using lDriver As New DialogDriver
            lDriver.FormAnswer = Function(pForm)
                                     If Not TypeOf pForm Is frmGenerateReceiptsForPayments Then Return False
                                     ' The dialog is asked to cover all payments, with cheques
                                     ' starting at number 100.
                                     CType(FindControl(Of Control)(pForm, "rdoGenerateForAllPayments"), RadioButton).Checked = True
                                     FindControl(Of TextBox)(pForm, "txtFirstCheckNo").Text = "100"
                                     ' The first OK has no bank name and is refused; the bank name
                                     ' is typed in and OK is pressed again. Both run after
                                     ' ShowDialog's loop starts.
                                     pForm.BeginInvoke(New MethodInvoker(Sub()
                                                                             FindControl(Of Button)(pForm, "btnOK").PerformClick()
                                                                             FindControl(Of TextBox)(pForm, "txtBankName").Text = "Bank X"
                                                                             FindControl(Of Button)(pForm, "btnOK").PerformClick()
                                                                         End Sub))
                                     Return True
                                 End Function
            Assert.Equal(DialogResult.OK, lForm.ShowDialog())
            Assert.Equal({"Please enter bank name", "Successfully generated 2 receipts"}, lDriver.Messages.ToArray())
        End Using
        ' The paid receipt stays; the unpaid one is replaced; cheques 100 and 101 of Bank X.
        Assert.Equal({"1|1|True|||", "2|3|False|2|100|Bank X", "3|4|False|2|101|Bank X"}, Column("SELECT Y.PayNo || '|' || R.BillNo || '|' || CASE R.IsPaid WHEN 0 THEN 'False' ELSE 'True' END || '|' || ifnull(R.PaymentType, '') || '|' || ifnull(R.CheckNo, '') || '|' || ifnull(R.BankName, '') FROM RDAT0RCV R INNER JOIN RDAT0PAY Y ON Y.ID = R.RDAT0PAY_ID ORDER BY Y.PayNo"))
    End Sub

    <Fact>
    Public Sub FreeReceipt_WithATakenNumberStaysOpenUntilRenumbered()
        ' Agent2 already holds receipt number 1.
        Execute("INSERT INTO RDAT0RCV (ID, IsRCV, BillNo, RCON0AGN_ID, TheValue, IsPaid) VALUES (?, -1, 1, ?, 10, -1)", Guid.NewGuid(), Agent2)
        Dim lForm As New frmReceiveSpend(frmReceiveSpend.OpenModeEnum.NewFreeReceive, frmReceiveSpend.ReceiptType.Free)
        Using lDriver As New DialogDriver
            lForm.Show()
            ' A free receipt has no payments to choose from.
            Assert.False(FindControl(Of Control)(lForm, "btnPayments").Visible)
            SetValue(lForm, "cboAgent", Agent1)
            SetValue(lForm, "txtFromAgentName", "Agent Alpha")
            SetValue(lForm, "txtTheValue", "250.5")
            ' 250.5 is read as 250 دينار and 500 فلس, the fraction counted in thousandths.
            Assert.Equal("Only two hundred fifty دينار and five hundred فلس no more", FindControl(Of Control)(lForm, "txtTheValueText").Text)
            SetValue(lForm, "txtBillNo", "1")
            FindControl(Of Button)(lForm, "btnOK").PerformClick()
            ' Number 1 belongs to Agent2's receipt, yet Agent Alpha is refused too, so the number
            ' check spans agents.
            Assert.Equal("There is already a receipt or voucher with number: 1 for agent: Agent Alpha, please use another number", lDriver.Messages.Last())
            ' The refusal leaves the form open for a new number.
            Assert.False(lForm.IsDisposed)
            SetValue(lForm, "txtBillNo", "2")
            FindControl(Of Button)(lForm, "btnOK").PerformClick()
            ' A valid number saves the receipt and closes the form.
            Assert.True(lForm.IsDisposed)
        End Using
        Assert.Equal({"2|250.5|True|"}, Column("SELECT BillNo || '|' || TheValue || '|' || CASE IsPaid WHEN 0 THEN 'False' ELSE 'True' END || '|' || ifnull(RDAT0PAY_ID, '') FROM RDAT0RCV WHERE RCON0AGN_ID = '{00000000-0000-0000-0000-0000000000a1}'"))
    End Sub

    <Fact>
    Public Sub SpendLookup_TakesABuildingsUnitsOnRequestWithinTheOtherCriteria()
        ' The tower's id is looked up by name, since the constructor gave it a random one.
        Dim lTower As New Guid(DLookUp("SELECT ID FROM RCON0BLD WHERE NameA = 'Tower A'").ToString())
        ' Three spends (IsRCV 0): bill 1 on the tower, 2 on Flat 1, 3 on Flat 3.
        For Each lSpend As Object() In {New Object() {1, lTower}, New Object() {2, Flat1}, New Object() {3, Flat3}}
            Execute("INSERT INTO RDAT0RCV (ID, IsRCV, BillNo, RCON0BLD_ID, TheValue) VALUES (?, 0, ?, ?, 100)", Guid.NewGuid(), lSpend(0), lSpend(1))
        Next
        Using New DialogDriver
            Dim lLookup As New frmLookupReceive_Spend(frmLookupReceive_Spend.OpenModesEnum.Spend)
            lLookup.Show()
            FindControl(Of RealtyBrowser)(lLookup, "rbMain").BuildingID = lTower
            Dim lUnits As CheckBox = FindControl(Of CheckBox)(lLookup, "chkIncludeChildBuildings")
            ' The checkbox is enabled once a building is chosen.
            Assert.True(lUnits.Enabled)
            lUnits.Checked = True
            SetValue(lLookup, "txtToNo", "2")
            FindControl(Of Button)(lLookup, "btnShow").PerformClick()
            ' With units included and numbers up to 2, the results are bills 1 (the tower) and 2
            ' (Flat 1). Bill 3 is a unit of the tower but falls outside the number range. Sorted
            ' as text.
            Assert.Equal({"1", "2"}, FindControl(Of SharedLibrary.eDataGrid)(lLookup, "dgResults").GridBinder.DataTable.Rows.Cast(Of DataRow).Select(Function(r) r("BillNo").ToString()).OrderBy(Function(n) n).ToArray())
            lLookup.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ReceiptsLookup_TellsOfAWrongDate()
        ' The text box's own message (it took the two-language title, which MsgBox refused).
        Using lDriver As New DialogDriver
            Dim lLookup As New frmLookupReceive_Spend(frmLookupReceive_Spend.OpenModesEnum.Receive)
            lLookup.Show()
            Dim lDate As Control = FindControl(Of Control)(lLookup, "txtFromDate")
            lDate.Focus()
            ' Neither day nor month 45 exists. Moving focus away is what raises the message.
            lDate.Text = "45/45/2026"
            FindControl(Of Control)(lLookup, "txtFromNo").Focus()
            Assert.Equal({"Value is not a valid date"}, lDriver.Messages.ToArray())
            ' The box is cleared before the form closes.
            lDate.Text = ""
            lLookup.Close()
        End Using
    End Sub

End Class
