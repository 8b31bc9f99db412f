''' <summary>
''' Asks for an agent and an optional period and opens the agent's account statement (the rows of
''' Q_AccStatment) in the report viewer, with the debit and credit totals and the balance worked
''' out here for the report's footer. An empty date leaves that side of the period open; the end
''' date is taken whole, up to its midnight.
''' </summary>
Public Class frmAccountStatment

    Private Const cSelectStatment As String = "SELECT Credit, Debit, Description, RCON0AGN_ID, TransactionDate FROM Q_AccStatment"

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            If Not ValidateEntries() Then Exit Sub
            Cursor.Current = Cursors.WaitCursor

            ' The condition holds "?" placeholders; lValues holds their values in the same order.
            Dim lCondition As String = "RCON0AGN_ID = ?"
            Dim lValues As New ArrayList
            lValues.Add(cboAgent.Value)
            If Not IsNothing(txtFromDate.Value) Then
                lCondition &= " AND TransactionDate >= ?"
                lValues.Add(CDate(txtFromDate.Value).Date)
            End If
            If Not IsNothing(txtToDate.Value) Then
                lCondition &= " AND TransactionDate < ?"
                lValues.Add(CDate(txtToDate.Value).Date.AddDays(1))
            End If

            Dim lParams As frmReportViewer.AccountStatmentParamsStructure
            lParams.AgentName = cboAgent.Text
            lParams.FromDate = FormatDate(txtFromDate.Value)
            lParams.ToDate = FormatDate(txtToDate.Value)

            Dim lTotals As DataTable = GetTotals(lCondition, lValues)
            Dim lDebitSum As Double = SharedLibrary.SharedLibraryData.nvDouble(lTotals.Rows(0)("DebitSum"), 0)
            Dim lCreditSum As Double = SharedLibrary.SharedLibraryData.nvDouble(lTotals.Rows(0)("CreditSum"), 0)
            lParams.DebitSum = FormatAmount(lDebitSum)
            lParams.CreditSum = FormatAmount(lCreditSum)
            ' The agent owes the difference when the debits are the larger (or equal) total.
            lParams.IsDebitBalanceVisible = (lDebitSum >= lCreditSum)
            lParams.DebitBalance = FormatAmount(lDebitSum - lCreditSum)
            lParams.CreditBalance = FormatAmount(lCreditSum - lDebitSum)

            ' The viewer fills the statement through the report adapter's own command with the
            ' select given to it, so that command gets the condition's values here.
            SetParameters(EvvaDorResourcesManager.ReportDataSets.daAccStatment.SelectCommand, lValues)

            Dim lReportViewer As New frmReportViewer
            lReportViewer.MdiParent = Me.MdiParent
            lReportViewer.Show(cSelectStatment & " WHERE " & lCondition & " ORDER BY TransactionDate", lParams)
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Function ValidateEntries() As Boolean
        If SharedLibrary.SharedLibraryData.IsVoid(cboAgent.Value) Then
            MsgBoxEx("اختر العميل", "Choose the agent", MsgBoxStyle.Exclamation)
            cboAgent.Focus()
            Return False
        End If

        If Not IsNothing(txtFromDate.Value) AndAlso Not IsNothing(txtToDate.Value) AndAlso CDate(txtFromDate.Value) > CDate(txtToDate.Value) Then
            MsgBoxEx("تاريخ البداية يجب أن يكون أصغر أو يساوي تاريخ النهاية", "Start date must smaller than end date or equal", MsgBoxStyle.Exclamation)
            txtFromDate.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' One row: DebitSum and CreditSum over the statement's rows (NULL when there are none).
    ''' </summary>
    Private Function GetTotals(ByVal pCondition As String, ByVal pValues As ArrayList) As DataTable
        Dim lCommand As New OleDb.OleDbCommand("SELECT SUM(Debit) AS DebitSum, SUM(Credit) AS CreditSum FROM Q_AccStatment WHERE " & pCondition, _
                SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection)
        SetParameters(lCommand, pValues)

        Dim lAdapter As New OleDb.OleDbDataAdapter
        lAdapter.SelectCommand = lCommand
        Dim lTotals As New DataTable
        lAdapter.Fill(lTotals)
        Return lTotals
    End Function

    ''' <summary>
    ''' Replaces the command's parameters by one for each value, in order: a Guid goes as a GUID,
    ''' anything else as a date.
    ''' </summary>
    Private Sub SetParameters(ByVal pCommand As OleDb.OleDbCommand, ByVal pValues As ArrayList)
        pCommand.Parameters.Clear()
        For Each lValue As Object In pValues
            Dim lParameter As OleDb.OleDbParameter
            If TypeOf lValue Is Guid Then
                lParameter = New OleDb.OleDbParameter("?", OleDb.OleDbType.Guid, 0, "")
            Else
                lParameter = New OleDb.OleDbParameter("?", OleDb.OleDbType.Date, 0, "")
            End If
            lParameter.Value = lValue
            pCommand.Parameters.Add(lParameter)
        Next
    End Sub

    Private Function FormatDate(ByVal pDate As Object) As String
        If IsNothing(pDate) Then Return ""
        Return Format(CDate(pDate), StandardDateFormat)
    End Function

    Private Function FormatAmount(ByVal pAmount As Double) As String
        Return Format(pAmount, "#,##0.##")
    End Function

End Class
