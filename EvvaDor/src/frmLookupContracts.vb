' Provides a contract lookup that combines conditions from the query control, the constructor's
' fixed filters and the realty browser into one WHERE criteria, appends it to the grid's base
' select statement and reloads the grid. Load must run before any search, because it captures the
' unfiltered base statement that every search builds on. In ByForm mode a caller opens the form
' through the ShowDialog overload and gets back the criteria, the row count and the selected
' contract ID. In StandAlone mode the button panel is hidden. Preview opens a report on the
' statement the grid last loaded.
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData

Public Class frmLookupContracts
    Inherits SharedLibrary.eForm

#Region "Public Structures and Enums"
    ''' <summary>
    ''' Returned by the ShowDialog overload. When no row is selected, ContractID stays Guid.Empty.
    ''' On cancel, only DialogResult is set.
    ''' </summary>
    Public Structure LookupContractReturnStructure
        Public Criteria As String
        Public ContractID As Guid
        Public RowsCount As Integer
        Public DialogResult As DialogResult
    End Structure

    Public Enum OpenModesEnum
        ByForm = 1
        StandAlone = 2
    End Enum

#End Region

#Region "Private Variables"

    Private gPreviousRowIndex As Integer
    ''' <summary>
    ''' The filtered statement, rebuilt from gBaseSelectStatment on every search or preview.
    ''' </summary>
    Private gSelectStatment As String

    Private gOpenMode As OpenModesEnum = OpenModesEnum.StandAlone
    Private gContractsView As New DataView
    ''' <summary>
    ''' Grid's original select text, captured once at Load so that repeated searches never stack
    ''' conditions on top of earlier ones.
    ''' </summary>
    Private gBaseSelectStatment As String

    ''' <summary>
    ''' None here and UseDefault in gIsClosed mean no fixed filter. GetCriteria applies these
    ''' filters only in ByForm mode.
    ''' </summary>
    Private gContractType As ContractTypesEnum = ContractTypesEnum.None
    Private gIsClosed As TriState = TriState.UseDefault

#End Region
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        OpenReport()
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Execute()
        btnPreview.Enabled = True
    End Sub

    Private Sub frmLookupContracts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must be read before InitializeData overwrites DBRSelectStatment.
        gBaseSelectStatment = dgResults.DBRSelectStatment
        dgResults.GridBinder.InitializeControl()
        ' The lookup grid only displays rows, so adding rows through it is blocked.
        dgResults.GridBinder.DataView.AllowNew = False
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

#Region "Constructors Methods"
    Public Sub New(ByVal pOpenMode As OpenModesEnum)
        ' No contract type and UseDefault leave both fixed filters off.
        Me.New(pOpenMode, ContractTypesEnum.None, TriState.UseDefault)
    End Sub

    Public Sub New(ByVal pOpenMode As OpenModesEnum, ByVal pContractType As ContractTypesEnum, ByVal pIsClosed As TriState)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Set before InitializeOnNew, because ChangeFormLayout reads gOpenMode.
        gIsClosed = pIsClosed
        gOpenMode = pOpenMode
        gContractType = pContractType
        'Add any initialization after the InitializeComponent() call.
        InitializeOnNew()
    End Sub

    Private Sub InitializeOnNew()
        ChangeFormLayout()
    End Sub
#End Region

    ''' <summary>
    ''' ByForm hides the contract type panel, since the type comes from the constructor. It also
    ''' shows the buttons and makes the grid 30 pixels shorter (282 instead of 312) to leave room
    ''' for them.
    ''' </summary>
    Private Sub ChangeFormLayout()
        Select Case gOpenMode
            Case OpenModesEnum.ByForm
                pnlContractType.Hide()
                pnlButtons.Visible = True
                dgResults.Height = 282
            Case OpenModesEnum.StandAlone
                pnlButtons.Visible = False
                dgResults.Height = 312
        End Select
    End Sub

    Private Sub InitializeData()
        Try
            dgResults.DBRSelectStatment = gSelectStatment
            ' Clearing first makes the new results replace the old ones instead of adding to them.
            dgResults.GridBinder.DataTable.Clear()
            dgResults.GridBinder.LoadData()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub InitializeDataGrid()
        Try
            With dgResults
                .SetColumnCaption("ContractNo", "رقم العقد", "Contract No.")
                .SetColumnCaption("FromDate", "من تاريخ", "From Date")
                .SetColumnCaption("ToDate", "إلى تاريخ", "To Date")
                .SetColumnCaption("TheValue", "القيمة", "Value")
                .SetColumnCaption("AgentName", "اسم العميل", "Agent Name")
                .SetColumnCaption("IsClosed", "مغلق", "Closed")
                .SetColumnCaption("BuildingName", "اسم البناء", "Building Name")
                .SetColumnCaption("UnitName", "اسم العقار", "Realty Name")
                .SetColumnCaption("Usage", "الاستخدام", "Usage")
                .SetColumnCaption("Level", "الدور", "Level")
                .SetColumnCaption("WaterGaugeNo", "رقم عداد الماء", "Water Gauge No")
                .SetColumnCaption("ElectricityGaugeNo", "رقم عداد الكهرباء", "Electricity Gauge No")
                .SetColumnCaption("PhoneExchangeNo", "رقم مقسم الهاتف", "Phone Change No")
                .SetColumnCaption("RegCode", "رقم التسجيل", "Reg. Code")
                .SetColumnCaption("EmployeeName", "اسم الموظف", "Employee Name")

                .SetColumnsHidden("ContractFilePath", _
                                   "BuildingCode", _
                                   "UnitCode", _
                                   "State", _
                                   "ContractType")

                .SetColumnFormat("FromDate", StandardDateFormat)
                .SetColumnFormat("ToDate", StandardDateFormat)

                ' Hidden whenever a closed filter was passed to the constructor.
                If gIsClosed <> TriState.UseDefault Then
                    .SetColumnsHidden("IsClosed")
                End If

            End With

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Public Function ShowDialog() As LookupContractReturnStructure
        Try
            ' The base call blocks until the form closes. The outcome is then read from
            ' Me.DialogResult.
            Dim lDummy As DialogResult = MyBase.ShowDialog()

            Dim lReturnData As LookupContractReturnStructure

            If Me.DialogResult = Windows.Forms.DialogResult.OK Then
                lReturnData.DialogResult = DialogResult.OK

                ' Counts the rows in the current view, which holds the results of the last search.
                lReturnData.RowsCount = dgResults.GridBinder.DataView.Count

                ' Set before GetCriteria so the criteria is built for the DataView target.
                qymContracts.CriteriaTarget = ConditionTargetEnum.ctDataView
                lReturnData.Criteria = GetCriteria()

                ' GetSelectedRow returns -1 when nothing is selected, and then ContractID keeps
                ' its default.
                Dim lRow As Integer = dgResults.GetSelectedRow(0)
                If lRow > -1 Then
                    lReturnData.ContractID = CType(dgResults.GridBinder.DataView( _
                                       lRow).Item("RDAT0CNT_ID"), Guid)
                End If

            Else
                lReturnData.DialogResult = Windows.Forms.DialogResult.Cancel
            End If

            ' If an exception occurs, the error is reported and the default structure is returned
            ' instead.
            ShowDialog = lReturnData

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function GetCriteria() As String
        Try
            GetCriteria = qymContracts.GetCriteria(CriteriaTypeEnum.ctWhere)

            ' The TriState value is concatenated as its number. For example, True gives "IsClosed
            ' = -1" and False gives "IsClosed = 0". A contract type of 2 gives "ContractType = 2".
            If gOpenMode = OpenModesEnum.ByForm Then
                If gContractType <> ContractTypesEnum.None Then GatherConditions(GetCriteria, "ContractType = " & gContractType, LogicalOperators.opAND)

                If gIsClosed <> TriState.UseDefault Then GatherConditions(GetCriteria, "IsClosed = " & gIsClosed, LogicalOperators.opAND)
            End If

            ' Adding Realty browser conditions
            If Not IsVoid(rbMain.BuildingID) Then
                ' The existing criteria is wrapped in parentheses so its ORs stay grouped. For
                ' example, "A OR B" becomes "(A OR B) AND (Unit_RCON0BLD_ID = x OR
                ' Building_RCON0BLD_ID = x)".
                If GetCriteria <> "" Then
                    GetCriteria = "(" & GetCriteria & ") AND "
                End If

                ' Matches a contract on either its unit's building or its own building.
                GetCriteria &= "(Unit_RCON0BLD_ID = " & _
                                PrepareValue(rbMain.BuildingID) & _
                                " OR Building_RCON0BLD_ID = " & _
                                PrepareValue(rbMain.BuildingID) & _
                                ")"
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function ValidateFromToDate() As Boolean
        Try
            ' Defaults to True. The check fails only when both fields parse as dates and From is
            ' later than To, so blank or unparsable entries pass.
            ValidateFromToDate = True

            If IsDate(txtFromDate.Text) AndAlso _
                        IsDate(txtToDate.Text) Then


                Dim lFromDate As DateTime = CType(txtFromDate.Text, Date)
                Dim lToDate As DateTime = CType(txtToDate.Text, Date)

                If lFromDate > lToDate Then
                    MsgBoxEx("تاريخ البداية يجب أن يكون أصغر أو يساوي تاريخ النهاية", _
                    "Start date must smaller than end date or equal", _
                    MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                    ' Focus returns to the start date so the user can correct it.
                    txtFromDate.Focus()

                    ValidateFromToDate = False
                End If

            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function Execute() As Boolean
        Try
            ' If validation fails, the grid keeps its previous results.
            If ValidateFromToDate() Then
                gSelectStatment = SharedLibrary.SharedLibraryData.AddCondition( _
                    gBaseSelectStatment, _
                    GetCriteria())

                Me.Cursor = Cursors.WaitCursor

                InitializeData()
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)

        Finally
            ' Runs in Finally so the cursor is restored after failed validation and after errors
            ' too.
            Me.Cursor = Cursors.Default

        End Try
    End Function

    Private Sub OpenReport()
        Try

            gSelectStatment = AddCondition( _
                        gBaseSelectStatment, _
                        GetCriteria)

            Dim lReportViewer As frmReportViewer

            lReportViewer = New frmReportViewer
            ' Opened as a non-modal child of the main window.
            lReportViewer.MdiParent = MainForm

            ' The viewer receives the statement the grid last loaded through Execute. This is why
            ' btnShow enables Preview only after a search.
            lReportViewer.Show( _
                frmReportViewer.ReportTypeEnum.Contracts, _
                dgResults.DBRSelectStatment, _
                Nothing)

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub dgResults_BeforeSetTableStyle(ByVal sender As Object, ByVal TableStyle As System.Windows.Forms.DataGridTableStyle) Handles dgResults.BeforeSetTableStyle
        ' Reapplies captions, hidden columns and date formats each time the grid is about to apply
        ' a table style.
        InitializeDataGrid()
    End Sub
End Class
