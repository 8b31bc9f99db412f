' Lets the user filter either rent receipts or spend vouchers, depending on the mode given to the
' constructor, and loads the matching rows into a bound grid. The constructor picks the base query
' and, in receive mode, hides the building panel and the preview button. Show and Preview both go
' through PrepareQueryStatment, which checks the date range and merges the criteria from
' qymReceive with an IsRCV filter and, in spend mode, a building condition. The result is stored
' in gSelectStatment for Execute or the spend report. ShowDialog hands the criteria, row count and
' selected row ID back to the caller.
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryData.ConditionTargetEnum
Imports SharedLibrary.SharedLibraryData.ComparisonOperatorEnum
Imports SharedLibrary.SharedLibraryData.WildcardsEnum
Imports SharedLibrary.SharedLibraryData.DataTypeConvertionEnum
Imports SharedLibrary.SharedLibraryData.CriteriaTypeEnum
Imports SharedLibrary.SharedLibraryShared

Public Class frmLookupReceive_Spend

    Enum OpenModesEnum
        Receive = 1
        Spend = 2
    End Enum

    Private gPreviousRowIndex As Integer
    Private gOpenMode As OpenModesEnum
    ''' <summary>
    ''' Set once by the constructor. gSelectStatment is rebuilt on each PrepareQueryStatment and
    ''' read by Execute and OpenSpendReport.
    ''' </summary>
    Private gBaseSelectStatment As String
    Private gSelectStatment As String
    ''' <summary>
    ''' Starts as None, so the child-buildings box stays disabled until rbMain reports a building
    ''' whose type is Building.
    ''' </summary>
    Private gBuildingType As BuildingTypeEnum = BuildingTypeEnum.None

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPreview.Click
        ' The query is rebuilt before previewing, so the report follows the current filters even
        ' if Show was not pressed after they changed.
        If PrepareQueryStatment() Then
            If gOpenMode = OpenModesEnum.Receive Then
                OpenReceiveReport()
            Else
                OpenSpendReport()
            End If
        End If
    End Sub


    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Me.Execute()
        ' Preview becomes available only after a search has been run.
        btnPreview.Enabled = True

    End Sub

    Public Sub New(ByVal pOpenMode As OpenModesEnum)
        ' The designer controls must exist before the code below moves, hides or retitles them.
        Me.New()
        gOpenMode = pOpenMode
        If gOpenMode = OpenModesEnum.Receive Then
            gBaseSelectStatment = "SELECT * FROM QR_RDAT0RCV"
            Text = "وصولات الإيجار"
            pnlBuilding.Hide()
            ' In receive mode the agent panel moves into the hidden building panel's place, and
            ' Show takes the hidden Preview button's position.
            pnlAgentName.Top = pnlBuilding.Top
            btnPreview.Visible = False
            btnShow.Left = btnPreview.Left
        Else
            gBaseSelectStatment = "SELECT * FROM Q_Spend"
            Text = "سندات الصرف"
        End If
        ' The binder is set up against the unfiltered base query; later searches swap in
        ' gSelectStatment.
        dgResults.GridBinder.SelectStatment = gBaseSelectStatment
        dgResults.GridBinder.InitializeControl()
    End Sub


    ''' <summary>
    ''' Runs from the grid's BeforeSetTableStyle event, so captions, hidden columns and date formats
    ''' are reapplied each time a table style is set. Each caption is given in Arabic and English.
    ''' </summary>
    Private Sub InitializeDataGrid()
        Try
            ' Keeps the grid from offering a row for adding records.
            dgResults.GridBinder.DataView.AllowNew = False
            With dgResults
                .SetColumnCaption("BillNo", "رقم الوصل", "Receipt No.")
                .SetColumnCaption("BillDate", "تاريخ الوصل", "Receipt Date")
                .SetColumnCaption("TheValue", "القيمة", "Receipt Value")
                .SetColumnCaption("FromAgentName", "العميل", "Agent Name")
                .SetColumnCaption("IsPaid", "مدفوع", "Paid")
                .SetColumnCaption("Description", "البيان", "Description")
                .SetColumnCaption("CheckNo", "رقم الشيك", "Check No.")
                .SetColumnCaption("CheckDate", "تاريخ الشيك", "Check Date")
                .SetColumnCaption("BankName", "البنك", "Bank Name")
                .SetColumnCaption("TheValueText", "القيمة نصاً", "Value As Text")
                .SetColumnCaption("AgentName", "اسم العميل", "Agent Name")
                .SetColumnCaption("PaymentType", "طريقة الدفع", "Payment Type")
                .SetColumnCaption("VoucherNo", "رقم الفاتورة", "Voucher No.")
                .SetColumnCaption("VoucherDate", "تاريخ الفاتورة", "Voucher Date")
                .SetColumnCaption("Note", "ملاحظات", "Remarks")
                .SetColumnsHidden("AgentName", "PaymentType", "TheValueText", "IsRCV")
                If gOpenMode = OpenModesEnum.Receive Then
                    ' The voucher columns and Note are shown only for spend vouchers.
                    .SetColumnsHidden("VoucherNo", "VoucherDate", "Note")
                End If
                .SetColumnFormat("BillDate", StandardDateFormat)
                .SetColumnFormat("CheckDate", StandardDateFormat)
                .SetColumnFormat("VoucherDate", StandardDateFormat)
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    '------------------------------------------------------------

    Public Shadows Function ShowDialog() As LookupReceiveReturnStructure
        Dim ReturnValues As LookupReceiveReturnStructure
        Dim rt As DialogResult = MyBase.ShowDialog()
        If DialogResult = DialogResult.OK Then
            With ReturnValues
                .DialogResult = DialogResult
                .RowsCount = dgResults.GridBinder.DataView.Count
                Dim SelectedRow As Integer = dgResults.GetSelectedRow(0)
                If SelectedRow > -1 Then
                    .ReceiveID = CType(dgResults.GridBinder.DataView.Item(SelectedRow)("ID"), Guid)
                End If
                .Criteria = GetCriteria()
            End With
        End If
        Return ReturnValues
    End Function

    Public Structure LookupReceiveReturnStructure
        Public Criteria As String
        Public RowsCount As Integer
        Public ReceiveID As Guid
        Public DialogResult As DialogResult
    End Structure

    Private Function GetCriteria() As String
        Try
            ' The same WHERE text feeds the query built here and is also returned to the caller of
            ' ShowDialog.
            Return qymReceive.GetCriteria(CriteriaTypeEnum.ctWhere)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function ValidateFromToDate() As Boolean
        Try
            ValidateFromToDate = True
            ' The range is checked only when both boxes parse as dates, so a blank or invalid date
            ' passes. A start date later than the end date fails and puts focus back on the start
            ' date.
            If IsDate(txtFromDate.Text) AndAlso IsDate(txtToDate.Text) _
                AndAlso CType(txtFromDate.Text, Date) > CType(txtToDate.Text, Date) Then
                MsgBoxEx("تاريخ البداية يجب أن يكون أصغر أو يساوي تاريخ النهاية", "Start date must smaller than end date or equal", MsgBoxStyle.Critical)
                txtFromDate.Focus()
                Return False
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function PrepareQueryStatment() As Boolean
        Try
            ' The function returns True unless the date check fails.
            PrepareQueryStatment = True
            If Not ValidateFromToDate() Then
                Return False
            End If

            Dim AndCriteria As String = GetCriteria()
            ' CInt of a Boolean gives -1 for True and 0 for False, so receive mode produces "
            ' IsRCV = -1" and spend mode produces " IsRCV = 0".
            Dim RCVCriteria As String = " IsRCV = " & CInt(gOpenMode = OpenModesEnum.Receive)
            If gOpenMode = OpenModesEnum.Spend Then
                ' The building comes from the hidden GUID box, which rbMain fills.
                Dim BuildingCondition As String = AssembleCondition("RCON0BLD_ID", gidRCON0BLD_ID.Value, ComparisonOperatorEnum.EqualTo, _
                    WildcardsEnum.None, DataTypeConvertionEnum.tcNone, ConditionTargetEnum.ctMDB, DataTypeEnum.dtGUID)
                If gBuildingType = BuildingTypeEnum.Building And chkIncludeChildBuildings.Checked Then
                    ' Adds the rows whose building's parent is the chosen building, joined with OR
                    ' to the building condition in brackets, so the other criteria apply to both.
                    Dim ChildCriteria As String = " RCON0BLD_ID IN (SELECT ID FROM RCON0BLD WHERE (RCON0BLD_ID = " & PrepareValue(gidRCON0BLD_ID.Value, DataTypeEnum.dtGUID) & "))"
                    GatherConditions(BuildingCondition, ChildCriteria, pLogicalOperator:=LogicalOperators.opOR)
                    BuildingCondition = EncloseCondition(BuildingCondition)
                End If
                ' The building condition is merged into AndCriteria with AND, and the IsRCV filter
                ' is then added the same way.
                GatherConditions(AndCriteria, BuildingCondition, pLogicalOperator:=LogicalOperators.opAND)
                If AndCriteria <> "" Then
                    GatherConditions(AndCriteria, RCVCriteria, pLogicalOperator:=LogicalOperators.opAND)
                    gSelectStatment = AddCondition(gBaseSelectStatment, AndCriteria)
                Else
                    ' With no other criteria, the statement filters on IsRCV alone.
                    gSelectStatment = AddCondition(gBaseSelectStatment, RCVCriteria)
                End If
            Else
                ' Receive mode builds the same statement without any building condition.
                If AndCriteria <> "" Then
                    GatherConditions(AndCriteria, RCVCriteria, pLogicalOperator:=LogicalOperators.opAND)
                    gSelectStatment = AddCondition(gBaseSelectStatment, AndCriteria)
                Else
                    gSelectStatment = AddCondition(gBaseSelectStatment, RCVCriteria)
                End If
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Function Execute() As Boolean
        Try
            If PrepareQueryStatment() Then
                Cursor = Cursors.WaitCursor
                dgResults.GridBinder.SelectStatment = gSelectStatment
                ' Clearing the table first means rows from the previous search don't stay
                ' alongside the new results.
                dgResults.GridBinder.DataTable.Clear()
                dgResults.GridBinder.LoadData()
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' In Finally, the wait cursor is reset even when building the query or loading the
            ' data throws.
            Cursor = Cursors.Default
        End Try

    End Function

    Private Sub OpenReceiveReport()
        Try
            Dim F As New frmReportViewer

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub gidRCON0BLD_ID_ValueChanged(ByVal sender As SharedLibrary.IEControl) Handles gidRCON0BLD_ID.ValueChanged
        ' The box is enabled only for buildings of type Building. Unchecking it when disabled
        ' stops PrepareQueryStatment from adding the child-building condition for other types.
        chkIncludeChildBuildings.Enabled = gBuildingType = BuildingTypeEnum.Building
        If chkIncludeChildBuildings.Enabled = False Then chkIncludeChildBuildings.Checked = False
    End Sub

    Private Sub OpenSpendReport()
        Try
            Dim F As New frmReportViewer
            ' Passes the statement built by PrepareQueryStatment to the viewer as a SpendCard
            ' report.
            F.Show(frmReportViewer.ReportTypeEnum.SpendCard, gSelectStatment, Nothing)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub dgResults_BeforeSetTableStyle(ByVal sender As Object, ByVal TableStyle As System.Windows.Forms.DataGridTableStyle) Handles dgResults.BeforeSetTableStyle
        InitializeDataGrid()
    End Sub

    Private Sub rbMain_BuildingChanged(ByVal sender As Object) Handles rbMain.BuildingChanged
        ' Copies the browser's building and its type, then the building into the hidden GUID box,
        ' whose ValueChanged updates the child-buildings check box.
        gBuildingType = rbMain.BuildingType
        ' gBuildingType is assigned first, so the ValueChanged handler this assignment triggers
        ' already sees the new type.
        gidRCON0BLD_ID.Value = rbMain.BuildingID
    End Sub
End Class
