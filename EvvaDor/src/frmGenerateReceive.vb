' Lists due contract payments that still have no receipt and inserts one receipt row into RDAT0RCV
' for each of them. Execute has PrepareQueryStatment build gSelectStatment from the query
' criteria, the contract type and the chosen building, and then InitializeData loads the grid with
' that statement. btnGenerate_Click reloads the list and calls GenerateAllReceive, which numbers
' the receipts one after another and passes each row to the shared GenerateReceive.
' GenerateReceive fills a Parameters structure, substitutes its values into cInsertStatment and
' runs the resulting SQL. gContractType is fixed in the constructor and drives the title, layout,
' filtering and receipt description.
Imports EvvaDor.mdlBuildings
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData

Partial Public Class frmGenerateReceive
    Inherits eForm

    ' Due payments with no receipt yet, so generating twice gives no payment a second receipt.
    Private gBaseSelectStatment As String = "SELECT * FROM Q_Receipts WHERE RDAT0RCV_ID IS NULL"
    ''' <summary>
    ''' Built by PrepareQueryStatment and read by InitializeData, so it holds the filter of the last
    ''' Execute call.
    ''' </summary>
    Private gSelectStatment As String

    Private Const cInsertStatment As String = _
        "INSERT INTO RDAT0RCV (ID, RCON0AGN_ID, RDAT0PAY_ID, BillNo, BillDate, TheValue, TheValueText, " & _
        "FromAgentName, Description, PaymentType, IsPaid, IsRCV, CheckNo, BankName, CheckDate) VALUES " & _
        "(@ID@, @RCON0AGN_ID@, @RDAT0PAY_ID@, @BillNo@, @BillDate@, @TheValue@, @TheValueText@, " & _
        "@FromAgentName@, @Description@, @PaymentType@, @IsPaid@, @IsRCV@, @CheckNo@, @BankName@, @CheckDate@)"

    ''' <summary>
    ''' Set once in the constructor. It selects the title, the layout, the ContractType filter and
    ''' the keyword used in messages.
    ''' </summary>
    Private gContractType As ContractTypesEnum

    ''' <summary>
    ''' Hold the grid colours from before any green marking, so btnShow_Click can restore them.
    ''' </summary>
    Private gOriginalBackColor As Color
    Private gOriginalAlternatingBackColor As Color

    ''' <summary>
    ''' The contract type must be stored before Initializer runs, because Initializer branches on
    ''' it.
    ''' </summary>
    Public Sub New(ByVal pContractType As ContractTypesEnum)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        gContractType = pContractType

        Initializer()


    End Sub

    ''' <summary>
    ''' Returns -1 when the grid has no bound table. A row that fails uses up no number, so with a
    ''' start of 50 and rows ok, failed, ok, the bills are 50 and 51.
    ''' </summary>
    Private Function GenerateAllReceive() As Integer
        Try
            Dim lTable As DataTable = dgResults.GridBinder.DataTable
            If IsNothing(lTable) Then Return -1
            Dim lRows As DataRowCollection = lTable.Rows
            Dim lCount As Integer = lRows.Count - 1

            ' Numbering works off this value. The first receipt gets lStartBillNo, and later
            ' receipts follow from there.
            Dim lStartBillNo As Integer = GetMaxPlusOne("RDAT0RCV", "BillNo", Nothing, False)
            Dim lBillNo As Integer = lStartBillNo
            Dim i As Integer
            For i = 0 To lCount
                ' Receipts created here carry no check number or bank name, so each one is
                ' recorded as a cash payment with a NULL CheckDate.
                If GenerateReceive(lRows(i), lBillNo, gContractType, False, DBNull.Value, DBNull.Value) Then
                    ' The number is written into the bound table so the grid shows each new
                    ' receipt number beside its payment.
                    lRows(i).Item("BillNo") = lBillNo
                    lBillNo += 1
                End If
            Next

            ' Counts the successes. For example, with start 50, three good inserts take lBillNo
            ' from 50 to 53, so the result is 53 - 50 = 3.
            Return lBillNo - lStartBillNo
        Catch lex As Exception
            ErrorMessage(lex, True)
        End Try
    End Function
    ''' <summary>
    ''' Shared, so a single receipt can be created from one Q_Receipts row without an instance of
    ''' this form. Returns True only when exactly one row was inserted. On an exception it shows the
    ''' error and returns False, the default Boolean result.
    ''' </summary>
    Public Shared Function GenerateReceive(ByVal pQ_ReceiptsRow As DataRow, _
                                            ByVal pBillNo As Integer, _
                                             ByVal pContractType As ContractTypesEnum, _
                                            ByVal pIsPaid As Boolean, _
                                             ByVal pCheckNo As Object, _
                                            ByVal pBankName As Object) As Boolean
        Try
            Dim lStatment As String
            Dim lRowAffected As Integer
            ' The amount in words comes from PayValue, with 0 given as the fallback when the
            ' column holds no value.
            Dim lTheValueText As String = NumberToText(nz(pQ_ReceiptsRow.Item("PayValue"), 0), True)
            Dim lDescription As String = frmReceiveSpend.GetDescription(pQ_ReceiptsRow, pContractType)
            Dim lPaymentType As Integer
            ' A supplied check number marks the receipt as a check payment, and Parameters then
            ' also fills CheckDate. Otherwise the receipt is cash.
            If Not IsNull(pCheckNo) Then
                lPaymentType = frmReceiveSpend.PaymentTypesEnum.Check
            Else
                lPaymentType = frmReceiveSpend.PaymentTypesEnum.Cash
            End If
            ' Each call creates a new Guid for the receipt ID. The payment's PayDate becomes the
            ' receipt's BillDate, and AgentName becomes FromAgentName.
            With New Parameters(System.Guid.NewGuid, _
                      nz(pQ_ReceiptsRow.Item("RCON0AGN_ID")), _
                      nz(pQ_ReceiptsRow.Item("RDAT0PAY_ID")), _
                      pBillNo, _
                      nz(pQ_ReceiptsRow.Item("PayDate")), _
                      nvDouble(pQ_ReceiptsRow.Item("PayValue")), _
                      lTheValueText, _
                      nvString(pQ_ReceiptsRow.Item("AgentName")), _
                      lDescription, _
                      lPaymentType, _
                      False, _
                      True, _
                      pCheckNo, _
                      pBankName)
                lStatment = .PassParameters(cInsertStatment)
                lRowAffected = RunSql(lStatment)
                Return lRowAffected = 1
            End With
        Catch lex As Exception
            ErrorMessage(lex, True)
        End Try
    End Function

#Region " Parameters "

    ''' <summary>
    ''' Every field holds text already formatted as a SQL literal, so PassParameters only needs to
    ''' splice strings into the statement.
    ''' </summary>
    Private Structure Parameters

        'Columns
        Public ID, RCON0AGN_ID, RDAT0PAY_ID As String
        Public BillNo, BillDate As String
        Public TheValue, TheValueText As String
        Public FromAgentName As String
        Public Description, PaymentType As String
        Public IsPaid, IsRCV As String
        Public CheckNo, BankName, CheckDate As String

        'Parameters
        Private Const cID As String = "@ID@"
        Private Const cRCON0AGN_ID As String = "@RCON0AGN_ID@"
        Private Const cRDAT0PAY_ID As String = "@RDAT0PAY_ID@"
        Private Const cBillNo As String = "@BillNo@"
        Private Const cBillDate As String = "@BillDate@"
        Private Const cTheValue As String = "@TheValue@"
        Private Const cTheValueText As String = "@TheValueText@"
        Private Const cFromAgentName As String = "@FromAgentName@"
        Private Const cDescription As String = "@Description@"
        Private Const cPaymentType As String = "@PaymentType@"
        Private Const cIsPaid As String = "@IsPaid@"
        Private Const cIsRCV As String = "@IsRCV@"
        Private Const cCheckNo As String = "@CheckNo@"
        Private Const cBankName As String = "@BankName@"
        Private Const cCheckDate As String = "@CheckDate@"

        Public Sub New(ByVal pID As Guid, _
                            ByVal pRCON0AGN_ID As Guid, _
                            ByVal pRDAT0PAY_ID As Guid, _
                            ByVal pBillNo As Integer, _
                            ByVal pBillDate As Date, _
                            ByVal pTheValue As Double, _
                            ByVal pTheValueText As String, _
                            ByVal pFromAgentName As String, _
                            ByVal pDescription As String, _
                            ByVal pPaymentType As Integer, _
                            ByVal pIsPaid As Boolean, _
                            ByVal pIsRCV As Boolean, _
                            ByVal pCheckNo As Object, _
                            ByVal pBankName As Object)
            Me.ID = PrepareValue(pID, DataTypeEnum.dtGUID)
            Me.RCON0AGN_ID = PrepareValue(pRCON0AGN_ID, DataTypeEnum.dtGUID)
            Me.RDAT0PAY_ID = PrepareValue(pRDAT0PAY_ID, DataTypeEnum.dtGUID)
            ' The Integer is converted to its digits on assignment to the String field. For
            ' example, 57 becomes "57". TheValue and PaymentType are converted the same way.
            Me.BillNo = pBillNo
            Me.BillDate = PrepareValue(pBillDate, DataTypeEnum.dtDate)
            Me.TheValue = pTheValue
            Me.TheValueText = PrepareValue(pTheValueText, DataTypeEnum.dtString)
            Me.FromAgentName = PrepareValue(pFromAgentName, DataTypeEnum.dtString)
            Me.Description = PrepareValue(pDescription, DataTypeEnum.dtString)
            Me.PaymentType = pPaymentType
            ' CInt(True) is -1 and CInt(False) is 0 in Visual Basic, so IsRCV goes into the SQL as
            ' -1 and IsPaid as 0.
            Me.IsPaid = CInt(pIsPaid)
            Me.IsRCV = CInt(pIsRCV)
            Me.CheckNo = PrepareValue(pCheckNo)
            Me.BankName = PrepareValue(pBankName)
            ' A check receipt uses the bill date as its check date. Otherwise the bare keyword
            ' NULL is inserted, so the column gets SQL NULL rather than a string.
            If Not IsNull(pCheckNo) Then
                Me.CheckDate = PrepareValue(pBillDate)
            Else
                Me.CheckDate = "NULL"
            End If
        End Sub

        Public Function PassParameters(ByVal pStatment As String) As String
            Dim lStatment As String = pStatment
            lStatment = lStatment.Replace(cID, ID)
            lStatment = lStatment.Replace(cRCON0AGN_ID, RCON0AGN_ID)
            lStatment = lStatment.Replace(cRDAT0PAY_ID, RDAT0PAY_ID)
            lStatment = lStatment.Replace(cBillNo, BillNo)
            lStatment = lStatment.Replace(cBillDate, BillDate)
            lStatment = lStatment.Replace(cTheValue, TheValue)
            lStatment = lStatment.Replace(cTheValueText, TheValueText)
            lStatment = lStatment.Replace(cFromAgentName, FromAgentName)
            lStatment = lStatment.Replace(cDescription, Description)
            lStatment = lStatment.Replace(cPaymentType, PaymentType)
            lStatment = lStatment.Replace(cIsPaid, IsPaid)
            lStatment = lStatment.Replace(cIsRCV, IsRCV)
            lStatment = lStatment.Replace(cCheckNo, CheckNo)
            lStatment = lStatment.Replace(cBankName, BankName)
            lStatment = lStatment.Replace(cCheckDate, CheckDate)
            Return lStatment
        End Function

    End Structure

#End Region

#Region "Initializing Form"

    ''' <summary>
    ''' Combines the user's query criteria with the contract-type condition and, when a building is
    ''' chosen, a building condition. The result is added to gBaseSelectStatment, so the
    ''' NULL-receipt filter always stays in place.
    ''' </summary>
    Private Sub PrepareQueryStatment()
        Try
            Dim lTempCriteria As String = qmMain.GetCriteria()
            Dim lBuildingID As String = PrepareValue( _
                gidRCON0BLD_ID.Value, _
                DataTypeEnum.dtGUID)
            Dim lCriteriaString As String = "ContractType = " & gContractType
            GatherConditions(lTempCriteria, lCriteriaString)

            Dim lBuildingCriteria As String = ""
            ' With no building chosen, the function exits early and the select uses only the query
            ' and contract-type criteria.
            Select Case rbMain.BuildingType
                Case BuildingTypeEnum.None
                    gSelectStatment = AddCondition(gBaseSelectStatment, lTempCriteria)
                    Exit Sub
                Case Else
                    ' Only rent contracts honour the checkbox. They then match rows where either
                    ' RCON0BLD_ID or BuildingID equals the chosen building.
                    If gContractType = ContractTypesEnum.Rent Then
                        If chkIncludeChildBuildings.Checked Then
                            lBuildingCriteria &= _
                            "(RCON0BLD_ID = " & lBuildingID & " OR BuildingID = " _
                            & lBuildingID & ")"
                        End If
                    End If
                    ' Sell contracts, and rent contracts with the checkbox cleared, fall back to
                    ' an exact match on RCON0BLD_ID.
                    If lBuildingCriteria = "" Then
                        lBuildingCriteria = "RCON0BLD_ID = " & lBuildingID
                    End If
            End Select
            GatherConditions(lTempCriteria, lBuildingCriteria)
            gSelectStatment = AddCondition(gBaseSelectStatment, lTempCriteria)
        Catch lex As Exception
            ErrorMessage(lex)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the grid first, then adapts the title and layout to the contract type. The first
    ''' contract state is selected so the query starts with a defined value.
    ''' </summary>
    Private Sub Initializer()
        dgResults.GridBinder.InitializeControl()
        Select Case gContractType
            Case ContractTypesEnum.Sell
                Text = "توليد وصولات بيع"
                chkIncludeChildBuildings.Visible = False
                Dim chkHeight As Integer = chkIncludeChildBuildings.Height

                ' The hidden checkbox would leave a gap, so the controls below it move up by its
                ' height.
                btnShow.Top -= chkHeight
                txtFromDate.Top -= chkHeight
                txtToDate.Top -= chkHeight
                lblFromDate.Top -= chkHeight
                lblToDate.Top -= chkHeight
                dgResults.Top -= chkHeight
                ' The grid grows by the same amount it moved up, so its bottom edge stays where it
                ' was.
                dgResults.Height += chkHeight
            Case ContractTypesEnum.Rent
                Text = "توليد وصولات إيجار"
        End Select
        cboContractState.SelectedIndex = 0

    End Sub

    Private Sub InitializeData()
        Try
            dgResults.DBRSelectStatment = gSelectStatment
            ' Clearing before LoadData makes the grid show only the rows of the current query, not
            ' rows left from an earlier one.
            dgResults.GridBinder.DataTable.Clear()
            dgResults.GridBinder.LoadData()
        Catch lex As Exception
            ErrorMessage(lex, True)
        End Try
    End Sub

    ''' <summary>
    ''' PrepareQueryStatment must run first, so InitializeData loads with the current filter and not
    ''' a stale gSelectStatment.
    ''' </summary>
    Private Sub Execute()
        PrepareQueryStatment()
        Me.Cursor = Cursors.WaitCursor
        InitializeData()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub InitializeDataGrid()
        With dgResults
            .SetColumnCaption("ContractNo", "رقم العقد", "Contract No.")
            .SetColumnCaption("UnitName", "اسم العقار", "Realty Name")
            .SetColumnCaption("BuildingName", "اسم البناء", "Building Name")
            .SetColumnCaption("PayNo", "رقم الدفعة", "Payment No.")
            .SetColumnCaption("PayDate", "تاريخ الاستحقاق", "Payment Due Date")
            .SetColumnCaption("PayValue", "قيمة الدفعة", "Payment Value")
            .SetColumnCaption("AgentName", "اسم العميل", "Agent Name")
            .SetColumnCaption("BillNo", "رقم الوصل", "Receipt No.")
            .SetColumnFormat("PayDate", StandardDateFormat)
        End With
        ' Captured here, before any generation has tinted the grid, so these are the colours
        ' btnShow_Click restores.
        gOriginalBackColor = dgResults.BackColor
        gOriginalAlternatingBackColor = dgResults.AlternatingBackColor
    End Sub

    ''' <summary>
    ''' For rent, the English text becomes "receipts". For sell, the English text is empty, so the
    ''' English messages read without a noun.
    ''' </summary>
    Private ReadOnly Property Keyword() As String
        Get
            Select Case gContractType
                Case ContractTypesEnum.Rent
                    Return SwitchStrings("إيجار", "receipts")
                Case ContractTypesEnum.Sell
                    Return SwitchStrings("بيع", "")
            End Select
        End Get
    End Property

#End Region


#Region "Event Handlers"

    Private Sub btnGenerate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        ' Generation always reloads the list first, so it acts on the current pending payments and
        ' not on rows that might already have received receipts.
        If Not ValidateEntries() Then Exit Sub
        ' Executing query submitted by user and repairing query and results
        Execute()

        ' An empty result means every payment that matches the filter already has a receipt, so
        ' nothing is generated.
        If IsNothing(dgResults.GridBinder.DataTable) _
            OrElse dgResults.GridBinder.DataTable.Rows.Count = 0 Then
            MsgBoxEx(SwitchStrings( _
            "كل الدفعات لها وصولات " & Keyword, _
            "All payments have " & Keyword), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        Dim lCounter As Integer = GenerateAllReceive()
        Cursor = Cursors.Default

        If lCounter = 0 Then
            MsgBoxEx(SwitchStrings( _
            "لم يتم توليد أي وصل " & Keyword, _
            "No " & Keyword & " generated"), MsgBoxStyle.Exclamation)
        Else
            ' The green tint marks that the rows shown now carry generated receipt numbers. It
            ' stays until btnShow_Click restores the original colours.
            With dgResults.TableStyle
                .BackColor = Color.DarkSeaGreen
                .AlternatingBackColor = Color.DarkSeaGreen
            End With
            MsgBoxEx(SwitchStrings( _
            "تم توليد " & lCounter & " وصل " & Keyword & " بنجاح", _
            lCounter & " " & Keyword & " Successffly generated "), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub dgResults_BeforeSetTableStyle(ByVal sender As Object, ByVal TableStyle As System.Windows.Forms.DataGridTableStyle) Handles dgResults.BeforeSetTableStyle
        InitializeDataGrid()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShow.Click
        ' Restores the colours before reloading, so a fresh list no longer looks like generated
        ' results.
        dgResults.TableStyle.BackColor = gOriginalBackColor
        dgResults.TableStyle.AlternatingBackColor = gOriginalAlternatingBackColor

        Execute()
    End Sub

#End Region

#Region " Validating Data "

    Private Function ValidateEntries() As Boolean

        Return True

    End Function

    Private Sub rbMain_BuildingChanged(ByVal sender As Object) Handles rbMain.BuildingChanged
        ' PrepareQueryStatment reads the building from this control, so a building change takes
        ' effect on the next Execute.
        gidRCON0BLD_ID.Value = rbMain.BuildingID
    End Sub
#End Region
End Class
