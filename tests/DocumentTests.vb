Imports System.Windows.Forms
Imports EvvaDor
Imports SharedLibrary

''' <summary>
''' Statements, spendings, warnings, alienations and documents through the program's own forms and
''' binders, on a fresh database in demo mode, with the program's dialogs answered.
''' </summary>
Public Class DocumentTests

    ''' <summary>
    ''' Connects to a fresh database as the program does and logs the administrator in. The culture
    ''' is the one EntryPoint.Main takes under Mono without a locale.
    ''' </summary>
    Private Shared Function Connect() As String
        ' Starts from a new database file each time, so rows added by earlier tests never reach
        ' these asserts.
        StartAfresh()
        Dim lDatabase As String = NewDatabaseFile()
        ' Asserting Success stops the test here rather than letting later steps fail on a missing
        ' connection.
        Assert.Equal(SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum.Success, mdlShared.EstablishMainConnection(lDatabase, SharedLibraryData.OleConnectionOpenModesEnum.ReadWrite))
        MRConstants.UserName = "Admin" : MRConstants.IsAdmin = True
        ' English text is chosen, which every message assert in these tests depends on.
        SLConstants.IsArabic = False
        ' No main window: previews open on their own, as the forms do when MainForm is Nothing.
        EntryPoint.MainForm = Nothing
        ' en-GB writes numbers with a decimal point, so totals read as "425.5", and dates day
        ' first.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        ' The database path lets tests put their own folders and files beside the database.
        Return lDatabase
    End Function

    ''' <summary>
    ''' An agent renting flat "Flat 1" (floor-less, landlord Olga) of building "Tower" under contract C-7; returns
    ''' the contract. With pReceipts, the contract's payments 1..3 have receipts 1..3 of 100, 200
    ''' and 300 dated the 2nd of January..March 2026, the first one paid.
    ''' </summary>
    Private Shared Function AddRentedFlat(ByVal pReceipts As Boolean) As Guid
        Dim lAgent As Guid = Guid.NewGuid, lOwner As Guid = Guid.NewGuid, lBuilding As Guid = Guid.NewGuid, lFlat As Guid = Guid.NewGuid, lContract As Guid = Guid.NewGuid
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, ID_No) VALUES (?, 1, 'Sami', '12345')", lAgent)
        Execute("INSERT INTO RCON0BLD (ID, Code, NameA, BType, BState, Address) VALUES (?, '1', 'Tower', 1, 1, 'Main St 5')", lBuilding)
        ' The landlord shares the agents table, marked by IsOwner -1, the stored form of True also
        ' used for IsPaid below; he has the same code 1 as the tenant.
        Execute("INSERT INTO RCON0AGN (ID, Code, NameA, IsOwner) VALUES (?, 1, 'Olga', -1)", lOwner)
        ' The flat points at the building through RCON0BLD_ID and at the landlord through
        ' RCON0OWN_ID, which is how the forms below reach "Flat 1".
        Execute("INSERT INTO RCON0BLD (ID, Code, NameA, BType, BState, RCON0BLD_ID, RCON0OWN_ID) VALUES (?, '1', 'Flat 1', 2, 2, ?, ?)", lFlat, lBuilding, lOwner)
        ' The contract's number C-7 and value 1200 reappear in the built document's text.
        Execute("INSERT INTO RDAT0CNT (ID, ContractNo, Type, RCON0AGN_ID, RCON0BLD_ID, FromDate, ToDate, TheValue) VALUES (?, 'C-7', 0, ?, ?, ?, ?, 1200)", lContract, lAgent, lFlat, New Date(2026, 1, 1), New Date(2026, 12, 31))
        ' With pReceipts False the range is 1 To 0, so no payments or receipts are added.
        For lIndex As Integer = 1 To If(pReceipts, 3, 0)
            Dim lPayment As Guid = Guid.NewGuid
            ' Payment n falls due on the 1st of month n for 100*n, so the three receipts total 100
            ' + 200 + 300 = 600, the debit the statements show.
            Execute("INSERT INTO RDAT0PAY (ID, RDAT0CNT_ID, PayNo, PayDate, PayValue) VALUES (?, ?, ?, ?, ?)", lPayment, lContract, lIndex, New Date(2026, lIndex, 1), 100 * lIndex)
            ' Only receipt 1 is written paid (-1); receipts 2 and 3 get 0.
            Execute("INSERT INTO RDAT0RCV (ID, IsRCV, BillNo, BillDate, RCON0AGN_ID, RDAT0PAY_ID, TheValue, FromAgentName, PaymentType, IsPaid) VALUES (?, -1, ?, ?, ?, ?, ?, 'Sami', 1, ?)", Guid.NewGuid, lIndex, New Date(2026, lIndex, 2), lAgent, lPayment, 100 * lIndex, If(lIndex = 1, -1, 0))
        Next
        Return lContract
    End Function

    Private Shared Sub Click(ByVal pParent As Control, ByVal pButtonName As String)
        FindControl(Of Button)(pParent, pButtonName).PerformClick()
        ' Lets the messages the click posted run, so the form is settled before the next step or
        ' assert.
        Application.DoEvents()
    End Sub

    Private Shared Function Rows(ByVal pSql As String) As String()
        ' Each row becomes one pipe-joined string in the invariant culture: bill 1 paid reads
        ' "1|True", 275.5 stays "275.5" whatever the thread culture, and a DBNull becomes an empty
        ' field, as in "D-2||...".
        Return SharedLibraryData.DlookupTable(pSql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)).ToArray())).ToArray()
    End Function

    ''' <summary>
    ''' How many report viewers pAction opens.
    ''' </summary>
    Private Shared Function ViewersOpenedBy(ByVal pAction As Action) As Integer
        ' Viewers are counted, not closed: ones already open are subtracted, and a viewer opened
        ' and closed inside pAction is not seen.
        Dim lBefore As Integer = Application.OpenForms.OfType(Of frmReportViewer).Count()
        pAction()
        Return Application.OpenForms.OfType(Of frmReportViewer).Count() - lBefore
    End Function

    <Fact>
    Public Sub ReceiptStatement_ShowsTotalsMarksPaidDeletesAndPreviews()
        Connect()
        AddRentedFlat(True)
        Using lDriver As New DialogDriver
            Dim lForm As New frmAllReceive_Spend(frmAllReceive_Spend.OpenModesEnum.Receive, ContractTypesEnum.Rent)
            lForm.Show() : Application.DoEvents()
            Click(lForm, "btnShow")
            Dim lGrid As eDataGrid = FindControl(Of eDataGrid)(lForm, "dgResults")
            ' The three receipts of AddRentedFlat, totalling 600.
            Assert.Equal(3, lGrid.VisibleRowCount)
            Assert.Equal("600", FindControl(Of Control)(lForm, "lblTotalDebit").Text)

            ' All three rows highlighted and marked paid, the current one included, then saved.
            lGrid.Select(0) : lGrid.Select(1) : lGrid.Select(2)
            ' All three rows are highlighted, so all become paid, the current row as well.
            Click(lForm, "btnSetBillPaid")
            Click(lForm, "btnSaveChanges")
            ' The paid flags must reach the database on save, not only the grid.
            Assert.Equal(New String() {"1|True", "2|True", "3|True"}, Rows("SELECT BillNo, IsPaid FROM RDAT0RCV ORDER BY BillNo"))

            ' The newest receipt comes first; it is deleted, and the statement shows the rest.
            lGrid.UnSelect(1) : lGrid.UnSelect(2)
            ' Only row 0, the newest receipt (bill 3), is still highlighted, so only it is
            ' deleted.
            Click(lForm, "btnDelete")
            Click(lForm, "btnSaveChanges")
            Assert.Equal(New String() {"1", "2"}, Rows("SELECT BillNo FROM RDAT0RCV ORDER BY BillNo"))
            Click(lForm, "btnShow")
            ' Shown again, the total is 100 + 200 = 300.
            Assert.Equal("300", FindControl(Of Control)(lForm, "lblTotalDebit").Text)

            ' Preview needs ticked rows; with them the statement and the cards reach the viewer.
            Click(lForm, "btnPreview")
            ' No row was ticked in the Selection column, so preview is refused with this message.
            Assert.Contains("Please specify records you want to print", lDriver.Messages)
            ' Ticking is done in the binder's table, the data behind the Selection column.
            For Each lRow As DataRow In lGrid.GridBinder.DataTable.Rows
                lRow("Selection") = True
            Next
            ' One viewer for the statement and one for the cards make two.
            Assert.Equal(2, ViewersOpenedBy(Sub()
                                                Click(lForm, "btnPreview")
                                                FindControl(Of CheckBox)(lForm, "chkPrintAsCards").Checked = True
                                                Click(lForm, "btnPreviewCards")
                                            End Sub))
            lForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Spendings_DestinationsVouchersAndTheirStatements()
        Connect()
        AddRentedFlat(True)
        Using lDriver As New DialogDriver
            Dim lDestinations As New frmSpendDestinations(False)
            lDestinations.Show() : Application.DoEvents()
            Dim lBinder As DataBinder = FindControl(Of DataBinder)(lDestinations, "dbSpendDestination")
            ' The blank name is refused, and the second "Water Co" is refused for its code 1, not
            ' its name; "Power Co" is given no code and is saved with 2.
            For Each lName As String In New String() {"Water Co", "Power Co", "", "Water Co"}
                Click(lBinder, "btnNew")
                FindControl(Of eTextBox)(lDestinations, "txtNameA").Value = lName
                If lName = "Water Co" Then FindControl(Of eTextBox)(lDestinations, "txtCode").Value = "1"
                Click(lBinder, "btnCommit")
            Next
            ' Other messages the program shows are filtered out; only the two refusals, in order,
            ' are compared.
            Assert.Equal(New String() {"Please enter name", "There is already a spend destination with this number"}, lDriver.Messages.Where(Function(m) m.StartsWith("Please enter") OrElse m.StartsWith("There is")).ToArray())
            Assert.Equal(New String() {"1|Water Co", "2|Power Co"}, Rows("SELECT Code, NameA FROM RCON0AGN WHERE IsSpendDestination <> 0 ORDER BY Code"))
            ' The refused record is still being edited; undoing it leaves nothing pending when the
            ' form closes.
            lBinder.UndoChanges()
            lDestinations.Close()

            ' The destination's ID is what the voucher's agent box takes as its value.
            Dim lWater As Object = SharedLibraryData.DLookUp("SELECT ID FROM RCON0AGN WHERE NameA = 'Water Co'")
            Dim lOpen As New List(Of Boolean)
            ' 150 and 275.5 are saved; 99 and 10 are refused for the reasons given below.
            For Each lValue As String In New String() {"150", "275.5", "99", "10"}
                Dim lVoucher As New frmSpend(True)
                lVoucher.Show() : Application.DoEvents()
                FindControl(Of eComboBox)(lVoucher, "cboAgent").Value = lWater
                FindControl(Of eTextBox)(lVoucher, "txtTheValue").Value = lValue
                ' The third voucher lacks its invoice number and stays open.
                If lValue <> "99" Then FindControl(Of eTextBox)(lVoucher, "txtVoucherNo").Value = "INV-" & lValue
                ' The fourth is given the taken number 1 and stays open too.
                If lValue = "10" Then FindControl(Of eTextBox)(lVoucher, "txtBillNo").Value = "1"
                Click(lVoucher, "btnOK")
                ' Visibility after OK tells a saved voucher, which closed, from a refused one left
                ' open.
                lOpen.Add(lVoucher.Visible)
                If lVoucher.Visible Then Click(lVoucher, "btnCancel")
            Next
            Assert.Equal(New Boolean() {False, False, True, True}, lOpen.ToArray())
            Assert.Contains("You should enter invoice No.", lDriver.Messages)
            ' Bill number 1 was already given to the 150 voucher for the same agent.
            Assert.Contains("There is a pay voucher or a receipt with number: 1 for the agent Water Co, Please enter another number", lDriver.Messages)
            ' Saved vouchers are numbered 1 and 2 in order, and the agent's name is copied onto
            ' each.
            Assert.Equal(New String() {"1|150|Water Co|INV-150", "2|275.5|Water Co|INV-275.5"}, Rows("SELECT BillNo, TheValue, FromAgentName, VoucherNo FROM RDAT0RCV WHERE IsRCV = 0 ORDER BY BillNo"))
            ' The value is also stored in words.
            Assert.Equal("One hundred fifty", SharedLibraryData.DLookUp("SELECT TheValueText FROM RDAT0RCV WHERE IsRCV = 0 AND BillNo = 1"))

            Dim lAll As New frmSpend(False)
            lAll.Show() : Application.DoEvents()
            ' The voucher list previews as one report.
            Assert.Equal(1, ViewersOpenedBy(Sub() Click(lAll, "btnPreview")))
            lAll.Close()

            ' Spend statement: credit only; general statement: receipts as debit, vouchers as credit.
            Dim lSpend As New frmAllReceive_Spend(frmAllReceive_Spend.OpenModesEnum.Spend)
            lSpend.Show() : Application.DoEvents()
            Click(lSpend, "btnShow")
            ' 150 + 275.5 = 425.5, with the receipts left out.
            Assert.Equal("425.5", FindControl(Of Control)(lSpend, "lblTotalCredit").Text)
            Dim lBalance As New frmAllReceive_Spend(frmAllReceive_Spend.OpenModesEnum.Balance)
            lBalance.Show() : Application.DoEvents()
            Click(lBalance, "btnShow")
            ' Three receipts and two vouchers make five rows.
            Assert.Equal(5, FindControl(Of eDataGrid)(lBalance, "dgResults").GridBinder.DataTable.Rows.Count)
            ' The balance is 600 - 425.5 = 174.5; debit is the larger side, so it is described as
            ' Debit.
            Assert.Equal(New String() {"600", "425.5", "174.5", "Debit"}, New String() {"lblTotalDebit", "lblTotalCredit", "lblTotalBalance", "lblTotalBalanceDescription"}.Select(Function(n) FindControl(Of Control)(lBalance, n).Text).ToArray())
            lSpend.Close() : lBalance.Close()

            ' The card the program shows modally for a new destination stays open on a missing name
            ' and on a taken number, and closes with OK once saved.
            lOpen.Clear()
            ' "Water Co" is accepted again once it has the free code 3, so a destination's name
            ' need not be unique, only its code.
            Assert.Equal(DialogResult.OK, ShowCardInTurn(New frmSpendDestinations(True), "Water Co", "1", "3", lOpen))
            Assert.Equal(New Boolean() {True, True, True}, lOpen.ToArray())
            ' The two refusals are the last two messages shown.
            Assert.Equal(New String() {"Please enter name", "There is already a spend destination with this number"}, lDriver.Messages.Skip(lDriver.Messages.Count - 2).ToArray())
            Assert.Equal(New String() {"1|Water Co", "2|Power Co", "3|Water Co"}, Rows("SELECT Code, NameA FROM RCON0AGN WHERE IsSpendDestination <> 0 ORDER BY Code"))
        End Using
    End Sub

    <Fact>
    Public Sub Warnings_SubjectComesFromTheTypeWithTheContractsValues()
        Connect()
        Dim lContract As Guid = AddRentedFlat(False)
        Using lDriver As New DialogDriver
            Dim lTypes As New frmWarningTypes
            lTypes.Show() : Application.DoEvents()
            Dim lBinder As DataBinder = FindControl(Of DataBinder)(lTypes, "dbWarningTypes")
            Dim lSubject As eRichTextBox = FindControl(Of eRichTextBox)(lTypes, "rtbSubject")
            Dim lParameters As ComboBox = FindControl(Of ComboBox)(lTypes, "cboParameters")
            ' Six parameters are offered; entries 0 and 2 are used below.
            Assert.Equal(6, lParameters.Items.Count)
            For Each lName As String In New String() {"Late rent", "Noise", "Late rent"}
                Click(lBinder, "btnNew")
                FindControl(Of eTextBox)(lTypes, "txtNameA").Value = lName
                ' The caret goes to the end so the parameter is inserted after "Dear ".
                lSubject.Text = "Dear " : lSubject.SelectionStart = lSubject.TextLength
                lParameters.SelectedIndex = 0
                Click(lTypes, "btnInsertParameter")
                ' The caret is put at the end again before ", flat " is typed, so the text follows
                ' the inserted parameter.
                lSubject.SelectionStart = lSubject.TextLength : lSubject.SelectedText = ", flat "
                lParameters.SelectedIndex = 2
                Click(lTypes, "btnInsertParameter")
                ' The box shows each parameter as a readable name between dashes.
                Assert.Equal("Dear -Agent name-, flat -Realty name-", lSubject.Text)
                Click(lBinder, "btnCommit")
            Next
            ' The second "Late rent" is refused by its name.
            Assert.Contains("There is already a warning type with this name, use another name", lDriver.Messages)
            ' Stored subjects carry @...@ tokens in place of the displayed names; only the two
            ' accepted types are saved.
            Assert.Equal(New String() {"Late rent|Dear @AgentName@, flat @BuildingName@", "Noise|Dear @AgentName@, flat @BuildingName@"}, Rows("SELECT NameA, Subject FROM RCON0WRN ORDER BY NameA"))
            lBinder.UndoChanges()
            lTypes.Close()

            Dim lType As Object = SharedLibraryData.DLookUp("SELECT ID FROM RCON0WRN WHERE NameA = 'Noise'")
            For Each lWithContract As Boolean In New Boolean() {False, True}
                Dim lForm As New frmWarnings(True)
                lForm.Show() : Application.DoEvents()
                ' The first pass leaves out the contract, so OK is refused with the agent message
                ' and the form is cancelled.
                If lWithContract Then FindControl(Of eGUIDBox)(lForm, "gidRDAT0CNT_ID").Value = lContract
                Dim lTypeBox As eComboBox = FindControl(Of eComboBox)(lForm, "cboRCON0WRN_ID")
                lTypeBox.Value = lType
                ' Setting Value from code does not raise SelectionChangeCommitted, which Windows
                ' Forms raises only for a user's choice, so the handler that fills the subject
                ' from the type is invoked directly.
                lForm.GetType().GetMethod("cboRCON0WRN_ID_SelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lForm, New Object() {lTypeBox, EventArgs.Empty})
                Click(lForm, "btnOK")
                If lForm.Visible Then Click(lForm, "btnCancel")
            Next
            Assert.Contains("You should select the agent whom delivered the warning", lDriver.Messages)
            ' Only the pass with the contract saved a warning; its tokens are filled from the
            ' contract, agent Sami and realty Flat 1.
            Assert.Equal(New String() {lContract.ToString() & "|Dear Sami, flat Flat 1"}, Rows("SELECT W.RDAT0CNT_ID, W.Subject FROM RDAT0WRN AS W INNER JOIN RCON0WRN AS T ON T.ID = W.RCON0WRN_ID WHERE T.NameA = 'Noise'"))

            ' A contract without a warning type leaves the grey placeholder, which is no subject.
            Dim lNoType As New frmWarnings(True)
            lNoType.Show() : Application.DoEvents()
            FindControl(Of eGUIDBox)(lNoType, "gidRDAT0CNT_ID").Value = lContract
            Click(lNoType, "btnOK")
            ' Still visible, so the warning was refused.
            Assert.True(lNoType.Visible)
            Click(lNoType, "btnCancel")
            Assert.Contains("You should select warning subject", lDriver.Messages)
            ' No warning was saved with an empty subject.
            Assert.Empty(Rows("SELECT ID FROM RDAT0WRN WHERE Subject IS NULL"))

            Dim lAll As New frmWarnings(False)
            lAll.Show() : Application.DoEvents()
            ' The list opens on the one saved warning, whose agent is Sami.
            Assert.Equal("Sami", FindControl(Of Control)(lAll, "lblAgentName").Text)
            Assert.Equal(1, ViewersOpenedBy(Sub() Click(lAll, "btnPreviewWarningReport")))
            lAll.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Alienations_FileIsBuiltFromTheShippedTemplate()
        ' The files folder is made beside the new database.
        Dim lFolder As String = Path.Combine(Path.GetDirectoryName(Connect()), "Alienations")
        AddRentedFlat(False)
        Directory.CreateDirectory(lFolder)
        MRConstants.AlienationFilesPath = lFolder
        ' The template the build puts beside EvvaDor.exe, which MRConstants copies on first start.
        MRConstants.AlienationTemplateFileName = Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "Alienation Template")
        Dim lFlat As Guid = CType(SharedLibraryData.DLookUp("SELECT ID FROM RCON0BLD WHERE NameA = 'Flat 1'"), Guid)
        Using lDriver As New DialogDriver
            For Each lAgent As String In New String() {"Sami", "Rana", ""}
                Dim lForm As New frmAlienations(frmAlienations.OpenModeEnum.NewCard)
                lForm.Show() : Application.DoEvents()
                FindControl(Of eTextBox)(lForm, "txtAgent_Name").Value = lAgent
                ' "P-" joined with the name's length, so Sami and Rana both get "P-4" and the
                ' empty name "P-0".
                FindControl(Of eTextBox)(lForm, "txtAgent_ID_No").Value = "P-" & lAgent.Length
                ' Sami's identity type is left as a new card shows it (ID); the others are passports.
                Dim lIdentity As eComboBox = FindControl(Of eComboBox)(lForm, "cboIdendityType")
                ' Each new card starts on identity type 0.
                Assert.Equal(0, lIdentity.SelectedIndex)
                If lAgent <> "Sami" Then
                    lIdentity.SelectedIndex = 1
                    ' As with the warning type, setting the index from code raises no
                    ' SelectionChangeCommitted, so its handler is invoked directly.
                    lForm.GetType().GetMethod("cboID_No_Type_SelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lForm, New Object() {lIdentity, EventArgs.Empty})
                End If
                FindControl(Of RealtyBrowser)(lForm, "rbMain").BuildingID = lFlat
                Click(lForm, "btnOK")
                ' Only the form for the empty name stays open, and it is cancelled.
                If lForm.Visible Then Click(lForm, "btnCancel")
            Next
            Assert.Contains("Please enter agent name", lDriver.Messages)
            ' Identity type 0 is stored as IsCivilian_ID_No True and type 1 as False; codes 1 and
            ' 2 are given in order.
            Assert.Equal(New String() {"1|Sami|P-4|True", "2|Rana|P-4|False"}, Rows("SELECT Code, Agent_Name, Agent_ID_No, IsCivilian_ID_No FROM RDAT0ALN ORDER BY Code"))

            ' The list opens on the last alienation; its file is built from the template.
            Dim lAll As New frmAlienations(frmAlienations.OpenModeEnum.Normal)
            lAll.Show() : Application.DoEvents()
            ' It opens on Rana's alienation, whose identity type 1 was saved.
            Assert.Equal(1, FindControl(Of eComboBox)(lAll, "cboIdendityType").SelectedIndex)
            Click(lAll, "btnBuildAlienationFile")
            Dim lFile As String = CStr(SharedLibraryData.DLookUp("SELECT AlienationFileName FROM RDAT0ALN WHERE Code = 2"))
            ' The file name joins agent name, realty name and code with underscores, inside the
            ' files folder.
            Assert.Equal(Path.Combine(lFolder, "Rana_" & FindControl(Of RealtyBrowser)(lAll, "rbMain").BuildingName & "_2"), lFile)
            Dim lText As String = File.ReadAllText(lFile)
            ' The output is RTF, like the template.
            Assert.StartsWith("{\rtf1", lText)
            ' Every parameter is replaced, each time it occurs; Arabic stays Unicode.
            Assert.DoesNotContain("<", lText)
            ' Split gives one more piece than there are matches, so "Rana" occurs exactly twice;
            ' for example "aRanabRanac" splits into three pieces.
            Assert.Equal(2, lText.Split(New String() {"Rana"}, StringSplitOptions.None).Length - 1)
            Assert.Contains("\u1578?\u1606?\u1575?\u1586?\u1604?", lText)
            lAll.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Documents_TypesAndADocumentBuiltFromTheTypesTemplate()
        Dim lFolder As String = Path.GetDirectoryName(Connect())
        Dim lContract As Guid = AddRentedFlat(False)
        Dim lTemplate As String = Path.Combine(lFolder, "Note.rtf")
        ' Placeholders sit in angle brackets; AgentName occurs twice, so both occurrences must be
        ' replaced.
        File.WriteAllText(lTemplate, "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0 Note <DocumentNo> to <AgentName> on <RealtyName>, contract <ContractNo> of <ContractValue>\par Room <CustomField1>, keys <CustomField2>, again <AgentName>\par}")
        Using lDriver As New DialogDriver
            Dim lTypes As New frmDocumentTypes
            lTypes.Show() : Application.DoEvents()
            Dim lBinder As DataBinder = FindControl(Of DataBinder)(lTypes, "dbMain")
            For Each lName As String In New String() {"Note", "Handover", ""}
                Click(lBinder, "btnNew")
                FindControl(Of eTextBox)(lTypes, "txtName").Value = lName
                ' Every type shares this template and writes its files to the database's folder.
                FindControl(Of eTextBox)(lTypes, "txtTemplateFileName").Value = lTemplate
                FindControl(Of eTextBox)(lTypes, "txtPath").Value = lFolder
                ' Captions typed in boxes 2 and 5 are kept as the first two.
                FindControl(Of eTextBox)(lTypes, "txtFieldCaption2").Value = "Room"
                FindControl(Of eTextBox)(lTypes, "txtFieldCaption5").Value = "Keys"
                Click(lBinder, "btnCommit")
            Next
            Assert.Contains("Please enter name", lDriver.Messages)
            ' Boxes 2 and 5 land in FieldCaption1 and FieldCaption2 while FieldCaption3 stays
            ' empty; only the two named types are saved, listed by name.
            Assert.Equal(New String() {"Handover|Room|Keys|", "Note|Room|Keys|"}, Rows("SELECT NameA, FieldCaption1, FieldCaption2, FieldCaption3 FROM RCON0DTP ORDER BY NameA"))
            lBinder.UndoChanges()
            lTypes.Close()

            ' The form the Documents menu opens for the type "Note": a document on the contract.
            Dim lDocuments As New frmDocuments(CType(SharedLibraryData.DLookUp("SELECT ID FROM RCON0DTP WHERE NameA = 'Note'"), Guid))
            lDocuments.Show() : Application.DoEvents()
            FindControl(Of eTextBox)(lDocuments, "txtCode").Value = "D-1"
            FindControl(Of RadioButton)(lDocuments, "rdoSpecifyContract").Checked = True
            FindControl(Of RealtyBrowser)(lDocuments, "rbContract").ContractID = lContract
            Dim lValues As DataView = CType(FindControl(Of DataGrid)(lDocuments, "dgAdditionalFieldValues").DataSource, DataView)
            ' The two value rows follow the captions: Blue for Room and 3 for Keys.
            lValues(0)("FieldValue") = "Blue" : lValues(1)("FieldValue") = "3"
            ' Saved before building, so the document row holds its values.
            Click(FindControl(Of DataBinder)(lDocuments, "dbMain"), "btnCommit")
            Click(lDocuments, "btnBuildContractFile")
            lDocuments.Close()
        End Using
        ' The file is named from the type name and the agent name, in the type's folder.
        Dim lFile As String = Path.Combine(lFolder, "Note_Sami.rtf")
        ' FieldValue1 and FieldValue2 hold the values, and FileName holds the built file.
        Assert.Equal(New String() {"D-1|Blue|3|" & lFile}, Rows("SELECT Code, FieldValue1, FieldValue2, FileName FROM RDAT0DCT"))
        Dim lText As String = File.ReadAllText(lFile)
        ' The tokens are filled from the document, agent, flat and contract.
        Assert.Contains("Note D-1 to Sami on Flat 1, contract C-7 of 1200", lText)
        ' The custom fields are filled in order, and AgentName is replaced at its second place
        ' too.
        Assert.Contains("Room Blue, keys 3, again Sami", lText)

        ' A document saved on the agent and the flat, then switched to the contract, keeps only the
        ' contract; the documents, the last one too, can be deleted, and so can a type whose
        ' template file is gone.
        Using lDriver As New DialogDriver
            Dim lDocuments As New frmDocuments(CType(SharedLibraryData.DLookUp("SELECT ID FROM RCON0DTP WHERE NameA = 'Note'"), Guid))
            lDocuments.Show() : Application.DoEvents()
            Dim lBinder As DataBinder = FindControl(Of DataBinder)(lDocuments, "dbMain")
            Click(lBinder, "btnNew")
            FindControl(Of eTextBox)(lDocuments, "txtCode").Value = "D-2"
            FindControl(Of RadioButton)(lDocuments, "rdoSpecifyAgent").Checked = True
            FindControl(Of RealtyBrowser)(lDocuments, "rbBuilding").BuildingID = SharedLibraryData.DLookUp("SELECT ID FROM RCON0BLD WHERE NameA = 'Flat 1'")
            FindControl(Of eComboBox)(lDocuments, "cboAgent").Value = SharedLibraryData.DLookUp("SELECT ID FROM RCON0AGN WHERE NameA = 'Sami'")
            ' First saved on the agent and the flat.
            Click(lBinder, "btnCommit")
            FindControl(Of RadioButton)(lDocuments, "rdoSpecifyContract").Checked = True
            FindControl(Of RealtyBrowser)(lDocuments, "rbContract").ContractID = lContract
            ' Saved again, now on the contract.
            Click(lBinder, "btnCommit")
            ' The empty RCON0BLD_ID shows the flat was cleared once the contract was chosen.
            Assert.Equal(New String() {"D-2||" & lContract.ToString()}, Rows("SELECT Code, RCON0BLD_ID, RDAT0CNT_ID FROM RDAT0DCT WHERE Code = 'D-2'"))
            Click(lBinder, "btnDelete")
            ' Two deletes remove D-2 and D-1; the second removes the last document left.
            Click(lBinder, "btnDelete")
            Assert.Empty(Rows("SELECT ID FROM RDAT0DCT"))
            lDocuments.Close()

            ' The type's template file is removed before a type is deleted.
            File.Delete(lTemplate)
            Dim lTypes As New frmDocumentTypes
            lTypes.Show() : Application.DoEvents()
            Click(FindControl(Of DataBinder)(lTypes, "dbMain"), "btnDelete")
            ' One of the two types is gone, so the delete went on without the template.
            Assert.Single(Rows("SELECT ID FROM RCON0DTP"))
            lTypes.Close()
        End Using
    End Sub

End Class
