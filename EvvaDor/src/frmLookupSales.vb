' Looks up sales contracts by the criteria control plus an optional building, lists them in a
' grid, and opens a sales report for the same filter. On load the grid's own select statement is
' kept as a base, and each Show or Preview builds a fresh query by adding the current criteria to
' that base. Show fills the grid and then enables Preview. Preview passes the query and the
' from/to date text to a report viewer child window.
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData

Public Class frmLookupSales

    Private gPreviousRowIndex As Integer
    Dim gSelectStatment As String
    Dim gContractsView As New DataView
    ''' <summary>
    ''' Grid select statement captured at load; every query is built from it, so conditions from an
    ''' earlier run are never added twice.
    ''' </summary>
    Dim gBaseSelectStatment As String
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        OpenReport()
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Execute()
        btnPreview.Enabled = True
    End Sub

    Private Sub frmLookupSales_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Has to run before Execute or OpenReport, since both add criteria to this base.
        gBaseSelectStatment = dgResults.DBRSelectStatment

        dgResults.GridBinder.InitializeControl()
        dgResults.GridBinder.DataView.AllowNew = False
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
    Private Sub InitializeData()
        Try
            dgResults.DBRSelectStatment = gSelectStatment
            ' Clearing first makes LoadData replace the previous results instead of adding to
            ' them.
            dgResults.GridBinder.DataTable.Clear()
            dgResults.GridBinder.LoadData()

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub InitializeDataGrid()
        Try
            With Me.dgResults
                .SetColumnCaption("ContractNo", "رقم العقد", "Contract No.")
                .SetColumnCaption("ContractFromDate", "من تاريخ", "From Date")
                .SetColumnCaption("ContractToDate", "إلى تاريخ", "To Date")
                .SetColumnCaption("ContractValue", "قيمة الشراء", "Value")
                .SetColumnCaption("PaidTotal", "المدفوع", "Paid")
                .SetColumnCaption("Remaining", "المتبقي", "Remaining")
                .SetColumnCaption("EmpName", "اسم الموظف", "Employee Name")
                .SetColumnCaption("AgentName", "اسم المشتري", "Agent Name")
                .SetColumnCaption("BuildingName", "اسم العقار", "Realty Name")
                .SetColumnCaption("BuildingAddress", "عنوان العقار", "Realty Address")
                .SetColumnCaption("BuildingArea", "المساحة", "Area")
                .SetColumnCaption("BuildingRegCode", "رقم تسجيل العقار", "Realty reg. code")
                .SetColumnCaption("OwnershipType", "ملكية/وكالة", "Ownership Type")
                .SetColumnFormat("ContractFromDate", StandardDateFormat)
                .SetColumnFormat("ContractToDate", StandardDateFormat)
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Function GetCriteria() As String
        Try
            Dim lCriteria As String = qymContracts.GetCriteria(SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere)
            ' With no building chosen, the criteria from the criteria control are returned
            ' unchanged, possibly empty.
            If Not IsVoid(rbMain.BuildingID) Then
                If lCriteria <> "" Then
                    ' E.g. "A = 1 OR B = 2" with building 5 becomes "(A = 1 OR B = 2) AND
                    ' BuildingID = " plus the prepared 5; the parentheses keep the OR from
                    ' swallowing the building condition.
                    lCriteria = "(" & lCriteria & ") AND "
                End If
                lCriteria = lCriteria & "BuildingID = " & PrepareValue(rbMain.BuildingID)
            End If
            GetCriteria = lCriteria
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function ValidateFromToDate() As Boolean
        Try
            ' Starts as True, so anything not rejected below counts as valid, including when an
            ' exception is caught.
            ValidateFromToDate = True
            ' Only compared when both boxes parse as dates, so blank or unparsable text passes;
            ' from 10/5 with to 10/1 fails.
            If IsDate(txtFromDate.Text) AndAlso IsDate(txtToDate.Text) AndAlso CDate(txtFromDate.Text) > CDate(txtToDate.Text) Then
                MsgBoxEx("تاريخ البداية يجب أن يكون أصغر أو يساوي تاريخ النهاية", "Start date must smaller than end date or equal", MsgBoxStyle.Critical)
                txtFromDate.Focus()
                Return False
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function Execute() As Boolean
        Try
            If ValidateFromToDate() Then
                gSelectStatment = AddCondition(gBaseSelectStatment, GetCriteria)
                ' The wait cursor comes after the query is built; the Finally below restores the
                ' default cursor even when validation fails or loading throws.
                Cursor = Cursors.WaitCursor
                InitializeData()
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    Private Sub OpenReport()
        Try
            ' Rebuilt from the current criteria rather than reusing the last Show query, so the
            ' report follows the filter as it stands now.
            gSelectStatment = AddCondition(gBaseSelectStatment, GetCriteria)
            Dim lfrmReportViewer As New frmReportViewer
            lfrmReportViewer.MdiParent = MainForm
            lfrmReportViewer.Show(frmReportViewer.ReportTypeEnum.Sales, gSelectStatment, New frmReportViewer.FromDateToDate(txtFromDate.Text, txtToDate.Text))
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Captions and date formats are set each time the grid is about to apply its table style.
    ''' </summary>
    Private Sub dgResults_BeforeSetTableStyle(ByVal sender As Object, ByVal TableStyle As System.Windows.Forms.DataGridTableStyle) Handles dgResults.BeforeSetTableStyle
        InitializeDataGrid()
    End Sub
End Class
