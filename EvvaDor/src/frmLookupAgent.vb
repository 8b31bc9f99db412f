' Implements a lookup dialog that searches agents, owners or spend destinations and returns the
' chosen record's ID with the criteria used. The constructor stores the lookup kind and card mode,
' then sets the base query, adjusts the layout and binds the grid. Each search or report preview
' rebuilds gSelectStatment from the query criteria before use, and InitializeData fills the extra
' Degree_Text column after each load. The Shadows ShowDialog wraps the modal result in
' LookupAgentReturnStructure, so callers must use this overload to get the selected ID.
Imports SharedLibrary.SharedLibraryShared

Partial Public Class frmLookupAgent
    Inherits SharedLibrary.eForm

    ''' <summary>
    ''' Result of the lookup; on a cancelled dialog only IsEmpty is set, leaving Criteria Nothing
    ''' and AgentID as Guid.Empty.
    ''' </summary>
    Public Structure LookupAgentReturnStructure
        Public Criteria As String
        Public AgentID As Guid
        Public IsEmpty As Boolean
    End Structure
    Public Enum OpenTypeEnum
        Agent
        Owner
        SpendDestination
    End Enum
    ''' <summary>
    ''' Fixed by the constructor and read by every method to pick the query, layout, captions and
    ''' report type.
    ''' </summary>
    Private gOpenType As OpenTypeEnum
    ''' <summary>
    ''' gBaseSelectStatment holds the unfiltered query for the lookup kind; gSelectStatment is
    ''' rebuilt from it and the current criteria before each load or report.
    ''' </summary>
    Private gSelectStatment, gBaseSelectStatment As String
    ''' <summary>
    ''' When False, the button panel is hidden and the grid grows into its space.
    ''' </summary>
    Private gCardMode As Boolean

    Private Sub btnShow_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click

        Execute()

    End Sub

    Public Sub New( _
        ByVal pOpenType As OpenTypeEnum, _
        ByVal pCardMode As Boolean _
        )

        InitializeComponent()
        ' Both fields must be set before Initializer runs, because it branches on gOpenType and
        ' calls ChangeLayout, which reads gCardMode.
        gOpenType = pOpenType
        gCardMode = pCardMode
        Initializer()

    End Sub

    Private Sub Initializer()

        Try
            Select Case gOpenType
            Case OpenTypeEnum.Agent
                ' Agents reuse the command text of a shared report data adapter instead of an
                ' inline query.
                gBaseSelectStatment = mdlShared.EvvaDorResourcesManager.ReportDataSets.daAgents.SelectCommand.CommandText
                txtNameA.CriteriaColumnName = "NameA"
            Case OpenTypeEnum.Owner
                gBaseSelectStatment = "SELECT ID, Code, NameA, Phone1, Phone2, Fax, Mobile, Address, ID_No, ID_Date, ID_Source FROM RCON0AGN"
            Case OpenTypeEnum.SpendDestination
                gBaseSelectStatment = "SELECT ID, Code, NameA, Phone1, Phone2, Fax, Mobile, Address FROM RCON0AGN"
            End Select

            ' Layout runs before the grid is bound, so height changes apply to the grid before it
            ' is loaded.
            ChangeLayout()

            dgResults.DBRSelectStatment = gBaseSelectStatment
            ' The select text is assigned before InitializeControl, so the binder's table is built
            ' from this lookup kind's columns.
            dgResults.GridBinder.InitializeControl()
            ' Degree_Text has no source column in the query; InitializeData fills it row by row
            ' after each load.
            dgResults.GridBinder.DataTable.Columns.Add("Degree_Text", GetType(String))

        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try

    End Sub

    Private Sub dgResults_BeforeSetTableStyle( _
        ByVal sender As Object, _
        ByVal TableStyle As System.Windows.Forms.DataGridTableStyle _
        ) Handles dgResults.BeforeSetTableStyle

        InitializeDataGrid()

    End Sub

    Private Sub PrepareQueryStatment()

        Dim lAgentsCriteria, lCriteria As String

        ' Where-type criteria from the query control; an empty string means the user set no
        ' filter.
        lAgentsCriteria = qmMain.GetCriteria(SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere)

        If gOpenType = OpenTypeEnum.Agent Then

            ' For agents only the user's criteria are joined to the base query, with no role
            ' filter and no ORDER BY.
            gSelectStatment = SharedLibrary.SharedLibraryData.AddCondition(gBaseSelectStatment, lAgentsCriteria)

        Else

            ' Owners are rows flagged IsOwner that are not spend destinations; spend destinations
            ' need only their flag, so a record flagged as both appears only under spend
            ' destinations.
            If gOpenType = OpenTypeEnum.Owner Then
                lCriteria = "IsOwner <> 0 AND IsSpendDestination = 0"
            ElseIf gOpenType = OpenTypeEnum.SpendDestination Then
                lCriteria = "IsSpendDestination <> 0 "
            End If

            gSelectStatment = SharedLibrary.SharedLibraryData.AddCondition(gBaseSelectStatment, lCriteria)
            ' AND is added only when there are user criteria, so with an empty filter the text
            ' becomes the role-filtered query followed directly by " ORDER BY NameA".
            If lAgentsCriteria <> "" Then gSelectStatment += " AND "
            gSelectStatment += lAgentsCriteria + " ORDER BY NameA"
        End If


    End Sub

    Private Sub InitializeData()

        Dim lDRow As DataRow
        Dim lDegreeText As String

        Try
            dgResults.DBRSelectStatment = gSelectStatment
            ' The table is cleared first so the new results replace the previous ones instead of
            ' adding to them.
            dgResults.GridBinder.DataTable.Clear()
            dgResults.GridBinder.LoadData()

            For Each lDRow In dgResults.GridBinder.DataTable.Rows
                ' Reset on each row so a row with no or unknown degree does not keep the previous
                ' row's text.
                lDegreeText = Nothing

                ' The Degree check lets lookup kinds whose query has no Degree column pass
                ' through, leaving Degree_Text Nothing.
                If lDRow.Table.Columns.Contains("Degree") AndAlso _
                    Not SharedLibrary.SharedLibraryData.IsNull(lDRow("Degree")) Then

                    ' Degree 1, 2 and 3 map to Good, Acceptable and Not acceptable text; any other
                    ' value leaves lDegreeText Nothing, so the cell stays empty.
                    Select Case CInt(lDRow("Degree"))
                    Case 1
                        lDegreeText = SwitchStrings("جيد", "Good")
                    Case 2
                        lDegreeText = SwitchStrings("مقبول", "Acceptable")
                    Case 3
                        lDegreeText = SwitchStrings("غير مقبول", "Not acceptable")
                    End Select

                End If

                lDRow("Degree_Text") = lDegreeText

            Next


        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try

    End Sub

    Private Function Execute() As Boolean

        Try


            ' The statement is built before the wait cursor is shown; the Finally block restores
            ' the default cursor whether loading succeeds or fails.
            PrepareQueryStatment()

            Cursor = Cursors.WaitCursor

            InitializeData()

        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        Finally
            Cursor = Cursors.Default

        End Try

    End Function

    Private Sub ChangeLayout()

        Try

            Select Case gOpenType
            Case OpenTypeEnum.SpendDestination
                ' Spend destinations need no agent panel, so the grid moves up to the panel's top
                ' and takes its height.
                pnlAgent.Hide()
                dgResults.Top = pnlAgent.Top
                dgResults.Height += pnlAgent.Height

                lblID_No.Hide()
                txtID_No.Hide()

                ' The name and code fields shift 150 pixels right to fill the gap left by the
                ' hidden ID number field.
                txtNameA.Left += 150
                lblNameA.Left += 150
                txtCode.Left += 150
                lblCode.Left += 150

                ' The preview button moves onto the show button's row, 4 pixels to its right.
                btnPreview.Top = btnShow.Top
                btnPreview.Left = btnShow.Left + btnShow.Width + 4

            Case OpenTypeEnum.Owner
                ' Owners have no sponsor, so the sponsor name field and its label are hidden.
                txtSPN_Name.Hide()
                lblSponser.Hide()
            End Select

            Select Case gOpenType
            Case OpenTypeEnum.Owner
                ' SwitchStrings chooses between the Arabic and English title for each lookup kind.
                Text = SwitchStrings("البحث عن مالك", "Landlord")
            Case OpenTypeEnum.SpendDestination
                Text = SwitchStrings("البحث عن جهة صرف", "Pay Account")
            Case OpenTypeEnum.Agent
                Text = SwitchStrings("البحث عن عميل", "Agent")
            End Select

            ' Card mode
            If Not gCardMode Then
                ' Outside card mode, the button panel is hidden and the grid takes its height.
                pnlButtons.Hide()
                dgResults.Height += pnlButtons.Height
            End If

        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Called from the grid's BeforeSetTableStyle event, so captions are applied as the table style
    ''' is built.
    ''' </summary>
    Private Sub InitializeDataGrid()

        Try
            With dgResults
                Select Case gOpenType
                Case OpenTypeEnum.Agent
                    With dgResults
                        .SetColumnCaption("Code", "الرقم", "Code")
                        .SetColumnCaption("NameA", "الاسم", "Name")
                        .SetColumnCaption("NationalIDNo", "رقم البطاقة", "ID No")
                        .SetColumnCaption("PassportNo", "جواز السفر", "Passport")
                        .SetColumnCaption("ResidencyNo", "رقم الإقامة", "Residency No")
                        .SetColumnCaption("AdditionalIDNo", "بطاقة إضافية", "Additional ID No")
                        .SetColumnCaption("AdditionalIDName", "نوع البطاقة الإضافية", "Additional ID Type")
                        .SetColumnCaption("Phone1", "هاتف المنزل", "Home Phone")
                        .SetColumnCaption("Phone2", "هاتف العمل", "Work Phone")
                        .SetColumnCaption("Mobile", "الخليوي", "Mobile")
                        .SetColumnCaption("SPN_Name", "اسم الكفيل", "Sponsor Name")
                        .SetColumnCaption("Nationality", "الجنسية", "Nationality")
                        .SetColumnCaption("Degree_Text", "الدرجة", "Rating")
                        .SetColumnCaption("Profession", "المهنة", "Profession")
                        ' Degree and ID_No are hidden for agents; Degree_Text shows the rating as
                        ' text in place of the raw Degree value.
                        .SetColumnsHidden(New String() {"Degree", "ID_No"})
                    End With

                Case OpenTypeEnum.Owner
                    With dgResults
                        .SetColumnCaption("Code", "الرمز", "Code")
                        .SetColumnCaption("NameA", "الاسم", "Name")
                        .SetColumnCaption("ID_No", "رقم البطاقة", "ID No.")
                        .SetColumnCaption("ID_Date", "تاريخ البطاقة", "ID Date")
                        .SetColumnCaption("ID_Source", "مصدر البطاقة", "ID Source")
                        .SetColumnCaption("Address", "العنوان", "Address")
                        .SetColumnCaption("Phone1", "هاتف المنزل", "Home Phone")
                        .SetColumnCaption("Phone2", "هاتف العمل", "Work Phone")
                        .SetColumnCaption("Mobile", "الخليوي", "Mobile")
                        .SetColumnCaption("Fax", "الفاكس", "Fax")
                    End With
                Case OpenTypeEnum.SpendDestination
                    With dgResults
                        .SetColumnCaption("Code", "الرمز", "Code")
                        .SetColumnCaption("NameA", "الاسم", "Name")
                        .SetColumnCaption("Address", "العنوان", "Address")
                        .SetColumnCaption("Phone1", "هاتف 1", "Phone 1")
                        .SetColumnCaption("Phone2", "هاتف 2", "Phone 2")
                        .SetColumnCaption("Mobile", "الخليوي", "Mobile")
                        .SetColumnCaption("Fax", "الفاكس", "Fax")
                    End With
                End Select
            End With

        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try

    End Sub

    Private Function GetCriteria() As String

        ' Criteria come straight from the query control, so ShowDialog reports the filter as it
        ' stands when the dialog closes, not the filter used for the last load.
        Return qmMain.GetCriteria(SharedLibrary.SharedLibraryData.CriteriaTypeEnum.ctWhere)

    End Function

    Public Shadows Function ShowDialog() As LookupAgentReturnStructure

        Dim lLookupRerutnStructure As LookupAgentReturnStructure
        Dim lSelectedRow As Integer

        Try

            ' The structure is filled only when the dialog closes with OK; any other result marks
            ' it empty.
            If MyBase.ShowDialog() = DialogResult.OK Then
                With lLookupRerutnStructure
                    .Criteria = GetCriteria()

                    lSelectedRow = dgResults.GetSelectedRow(0)
                    ' A selected row index of -1 leaves AgentID at Guid.Empty.
                    If lSelectedRow > -1 Then
                        ' The index is read against the binder's DataView, so it refers to the
                        ' view's row order, not the underlying table's.
                        .AgentID = dgResults.GridBinder.DataView(lSelectedRow).Item("ID")
                    End If

                    ' IsEmpty reflects whether the grid has any rows, whether or not a row was
                    ' selected.
                    .IsEmpty = dgResults.GridBinder.DataView.Count = 0
                End With
            Else
                lLookupRerutnStructure.IsEmpty = True
            End If

            Return lLookupRerutnStructure

        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try

    End Function

    Private Sub btnPreview_Click( _
        ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click

        OpenReport()

    End Sub

    Private Sub OpenReport()

        Dim mReportViewer As frmReportViewer
        Dim lRTypeEnum As frmReportViewer.ReportTypeEnum

        Try
            mReportViewer = New frmReportViewer
            ' The viewer opens as a modeless MDI child of MainForm, not as a child of this dialog.
            mReportViewer.MdiParent = MainForm

            Select Case gOpenType
            Case OpenTypeEnum.Agent
                lRTypeEnum = frmReportViewer.ReportTypeEnum.Agents
            Case OpenTypeEnum.Owner
                lRTypeEnum = frmReportViewer.ReportTypeEnum.Owners
            Case OpenTypeEnum.SpendDestination
                lRTypeEnum = frmReportViewer.ReportTypeEnum.SpendDestination
            End Select

            ' The statement is rebuilt here, so the report uses the current criteria even if Show
            ' was never clicked.
            PrepareQueryStatment()

            mReportViewer.Show(lRTypeEnum, gSelectStatment, Nothing)

        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try

    End Sub

End Class
