' Lets the user filter payment records from QR_Payments, list them in a grid, total the paid and
' unpaid amounts, and pass the same results to a report viewer. The Show button calls Execute,
' which builds gSelectStatment from the base query plus the criteria control's WHERE text and
' reloads the grid through InitializeData; CalcTotals then reads the grid's table. The Preview
' button runs the same steps and hands the label texts and gSelectStatment to frmReportViewer.
' gSelectStatment is the state the query, totals and report share, so Execute must run before
' CalcTotals or the report.
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared

Public Class frmLookupPayments
    Inherits SharedLibrary.eForm

#Region " Constructor "

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region " Member Variables "

#Region " Enums "
    Enum OpenModesEnum
        PaidPayments = 1
        MeritingPayments = 2
    End Enum
#End Region

#Region " General "

    Private gOpenMode As OpenModesEnum
    Private gSelectStatment As String
    Private gResultsView As DataView
    ''' <summary>
    ''' Never modified; each search rebuilds gSelectStatment from this text, so earlier criteria do
    ''' not pile up.
    ''' </summary>
    Private gBaseSelectStatment As String = "SELECT * FROM QR_Payments"

#End Region

#End Region


    ''' <summary>
    ''' Preview repeats the whole search itself, so it does not depend on Show having been pressed
    ''' first.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        OpenReport()
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        ' Totals are read from the grid's table, so they must come after the reload.
        Execute()
        ' Calculate the totals.
        CalcTotals()
    End Sub

    Private Sub CalcTotals()
        Dim lvData As DataTable
        Dim lvUnPaidVal, lvPaidVal As Single
        ' *****************************************************************
        With dgResults.GridBinder

            lvData = .DataTable
            ' With no table or no rows, the labels show zero totals.
            lblUnPaid.Text = FormatCurrency(0)
            lblPaid.Text = FormatCurrency(0)
            lblTotal.Text = FormatCurrency(0)
            ' The labels are reset before the early exits so totals from an earlier search never
            ' remain beside an empty result.
            If lvData Is Nothing Then
                Exit Sub
            ElseIf lvData.Rows.Count = 0 Then
                Exit Sub
            End If

            ' Unpaid total.
            lvUnPaidVal = CType(nz(lvData.Compute("SUM(PayValue)", "IsPaid = 0")), Single)
            ' Paid total.
            lvPaidVal = CType(nz(lvData.Compute("SUM(PayValue)", "IsPaid <> 0")), Single)

            ' Assign the computed totals.
            lblUnPaid.Text = FormatCurrency(lvUnPaidVal)
            lblPaid.Text = FormatCurrency(lvPaidVal)
            lblTotal.Text = FormatCurrency(lvUnPaidVal + lvPaidVal)

        End With

    End Sub

    Private Sub PrepareQueryStatment()
        ' With an empty criteria string the base query is used as it stands; if criteria building
        ' fails, GetCriteria returns Nothing after showing the error.
        gSelectStatment = AddCondition(gBaseSelectStatment, GetCriteria)
    End Sub

    Private Sub frmLookupPayments_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgResults.GridBinder.InitializeControl()
        gResultsView = dgResults.GridBinder.DataView
        ' The cached view refuses new rows, so the grid shows only what the query returned.
        gResultsView.AllowNew = False
    End Sub

    Private Sub dgResults_BeforeSetTableStyle(ByVal sender As Object, ByVal TableStyle As System.Windows.Forms.DataGridTableStyle) Handles dgResults.BeforeSetTableStyle
        InitializeDataGrid(TableStyle)
    End Sub

#Region " Data Initialization "

    ' *****************************************************************
    Private Sub InitializeData()
        Try

            ' Execute the select statment.
            dgResults.DBRSelectStatment = gSelectStatment
            ' The current table is emptied before the new query's rows are loaded into it.
            dgResults.GridBinder.DataTable.Clear()
            dgResults.GridBinder.LoadData()

            ' Add PaymentType_Value column.
            AddValueColumnToDataTable(dgResults.GridBinder.DataTable, "PaymentType", "PaymentType_Value", _
                        New RealAndVisibleValues() {New RealAndVisibleValues(CType(1, Byte), "نقداً", "Cash"),
                                                    New RealAndVisibleValues(CType(2, Byte), "شيك", "Check")})
            ' The column style is added only on the first search; later searches reuse it instead
            ' of adding a duplicate column.
            If dgResults.TableStyle.GridColumnStyles.Contains("PaymentType_Value") Then
                Exit Sub
            End If
            Dim lvColumn As New DataGridTextBoxColumn
            lvColumn.MappingName = "PaymentType_Value"
            lvColumn.HeaderText = SwitchStrings("طريقة الدفع", "Payment Type")
            lvColumn.NullText = ""
            dgResults.TableStyle.GridColumnStyles.Add(lvColumn)

        Catch objException As Exception
            ErrorMessage(objException, True)
        End Try

    End Sub

#End Region

#Region " DataGrid Initialization "

    ' *****************************************************************
    Private Sub InitializeDataGrid(ByVal pTableStyle As DataGridTableStyle)
        Try

            With dgResults

                ' Accommodate column captions.
                .SetColumnCaption("ContractNo", "رقم العقد", "Contract No.")
                .SetColumnCaption("PayValue", "قيمة الدفعة", "Payment Value")
                .SetColumnCaption("PayNo", "رقم الدفعة", "Payment No.")
                .SetColumnCaption("PayDate", "تاريخ الاستحقاق", "Payment Due Date")
                .SetColumnCaption("FromDate", "من تاريخ", "From Date")
                .SetColumnCaption("ToDate", "إلى تاريخ", "To Date")
                .SetColumnCaption("AgentName", "العميل", "Agent Name")
                .SetColumnCaption("UnitCode", "رقم العقار", "Realty Code")
                .SetColumnCaption("BuildingName", "اسم العقار", "Realty Name")
                .SetColumnCaption("IsPaid", "مدفوعة", "Paid")
                .SetColumnCaption("ParentBuildingName", "اسم البناء", "Building Name")
                .SetColumnCaption("Floor", "الدور", "Floor")
                .SetColumnCaption("CheckNo", "رقم الشيك", "Check No")
                .SetColumnCaption("CheckDate", "تاريخ الشيك", "Check Date")
                .SetColumnCaption("BillNo", "رقم الوصل", "Receipt No")
                .SetColumnCaption("BillDate", "تاريخ الوصل", "Receipt Date")
                .SetColumnCaption("BankName", "اسم البنك", "Bank Name")

                ' Accomodate column formats.
                .SetColumnFormat("PayDate", StandardDateFormat)
                .SetColumnFormat("FromDate", StandardDateFormat)
                .SetColumnFormat("ToDate", StandardDateFormat)
                .SetColumnFormat("BillDate", StandardDateFormat)
                .SetColumnFormat("CheckDate", StandardDateFormat)

                ' Hide some columns.
                .SetColumnsHidden("PaymentType")

                ' Add and accomodate bool column.
                .TableStyle.GridColumnStyles.Remove(.TableStyle.GridColumnStyles("IsPaid"))
                Dim lvBoolColumn As New DataGridBoolColumn
                lvBoolColumn.MappingName = "IsPaid"
                lvBoolColumn.HeaderText = SwitchStrings("مسددة", "Paid")
                lvBoolColumn.NullValue = 0
                lvBoolColumn.TrueValue = -1
                lvBoolColumn.FalseValue = 0
                SharedLibrary.eDataGrid.ClearEditingRow(lvBoolColumn)
                .TableStyle.GridColumnStyles.Add(lvBoolColumn)


            End With

        Catch objException As Exception
            ErrorMessage(objException, True)
        End Try

    End Sub

#End Region

#Region " Data Processing "

    ' *****************************************************************
    Private Function GetCriteria() As String
        Try

            ' Asks the criteria control for WHERE-clause text; on an exception the error is shown
            ' and the function returns Nothing.
            GetCriteria = qymMeritingPayments.GetCriteria(CriteriaTypeEnum.ctWhere)

        Catch objException As Exception
            ErrorMessage(objException, True)
        End Try

    End Function

    ' *****************************************************************
    Private Function Execute() As Boolean
        Try

            PrepareQueryStatment()
            ' The wait cursor is set only after the statement is built, and Finally restores the
            ' default cursor even when loading fails.
            Cursor = Cursors.WaitCursor
            InitializeData()

        Catch objException As Exception
            ErrorMessage(objException, True)
        Finally
            Cursor = Cursors.Default
        End Try

    End Function

    ' *****************************************************************
    Private Sub OpenReport()
        Try

            ' The report is fed from a fresh search, so totals and statement match the current
            ' criteria rather than whatever the grid last showed.
            Execute()
            CalcTotals()
            Dim lvfrmReportViewer As New frmReportViewer
            lvfrmReportViewer.MdiParent = MainForm
            Dim lvPayments As New frmReportViewer.PaymentReportInfo

            ' The totals travel as already formatted currency text, copied from the labels
            ' CalcTotals just filled.
            lvPayments.PaidTotal = lblPaid.Text
            lvPayments.UnPaidTotal = lblUnPaid.Text
            lvPayments.Total = lblTotal.Text

            ' The report receives the same SELECT statement the grid used, so both show the same
            ' rows.
            lvfrmReportViewer.Show(frmReportViewer.ReportTypeEnum.MeritingPayments, gSelectStatment, lvPayments)
            lvfrmReportViewer = Nothing

        Catch objException As Exception
            ErrorMessage(objException, True)
        End Try

    End Sub


#End Region


    Private Sub cboBuildingName_CriteriaRequested(ByVal sender As Object, ByRef Criteria As String) Handles cboBuildingName.CriteriaRequested
        ' A non-empty building criterion is widened with OR to also match Unit_RCON0BLD_ID against
        ' the selected value, and the pair is parenthesised so it stays one term when joined with
        ' other conditions. An empty criterion is left unchanged, adding no filter.
        If Criteria <> "" Then
            Criteria = "(" + Criteria + " OR Unit_RCON0BLD_ID = " + PrepareValue(cboBuildingName.Value, ConditionTargetEnum.ctMDB) + ")"
        End If
    End Sub
End Class
