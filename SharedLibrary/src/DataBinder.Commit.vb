' Saves, filters and inserts rows for a user control that binds a DataTable (gDataTable, viewed
' through gDataView) to related input controls and DataGridBinder children. A commit runs the
' BeforeCommit event, ends the current edit, and saves through an OleDbDataAdapter. For inserts
' and updates, the parent rows are saved before each related grid; for deletes, the grids go
' first. GenerateOleDataAdapter builds that adapter with a command builder and then rewrites its
' UPDATE and DELETE commands to match only on the primary key. Row filtering saves the position
' and add/delete permissions in gBeforeFilterState and restores them when the filter is cleared,
' while gLastDataOperation records the operation most recently approved by an event.
Imports System.ComponentModel
Imports OleDb
Imports System.Data.SqlClient

Partial Public Class DataBinder
    Inherits UserControl

#Region " Commit Changes "


    ''' <summary>
    ''' Saves one row only. It returns False if the row can't be updated, if a BeforeCommit handler
    ''' cancels (Exit Try leaves the default False), if a related grid fails, or if any exception
    ''' occurs. The Finally block resets the cursor even after the early Returns inside the loops.
    ''' </summary>
    Private Function CommitRow( _
    ByVal pDataRow As DataRow, _
    ByVal pDataOperation As DataOperationsEnum) As Boolean

        If Not CanUpdateCurrentRow() Then
            Return False
        End If

        Try

            If Not BeforeCommitEventRaiser() Then
                Exit Try
            End If

            Me.ParentForm.Cursor = Cursors.WaitCursor


            ' Parent first on insert or update, children first on delete, so related rows are
            ' written after the parent row is saved and removed before it is.
            If pDataOperation <> DataOperationsEnum.Delete Then

                EndEdit()

                gOleDataAdapter.Update(New DataRow() {pDataRow})

                For Each lDataGridBinder As DataGridBinder In gRelatedDataGridBinders
                    Dim lException As Exception = lDataGridBinder.CommitChanges()
                    If Not IsNothing(lException) Then
                        DataExceptionOccuredEventRaiser(lException)
                        Return False
                    End If
                Next

            Else
                For Each lDataGridBinder As DataGridBinder In gRelatedDataGridBinders
                    Dim lException As Exception = lDataGridBinder.CommitChanges()
                    If Not IsNothing(lException) Then
                        DataExceptionOccuredEventRaiser(lException)
                        Return False
                    End If
                Next
                gOleDataAdapter.Update(New DataRow() {pDataRow})
            End If

            AfterCommitEventRaiser()

            Return True
        Catch leException As Exception
            ErrorMessage(leException, True)
            DataExceptionOccuredEventRaiser(leException)
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try



    End Function

    ''' <summary>
    ''' A handler's exception is reported here and not rethrown, so the commit that raised the event
    ''' still returns True.
    ''' </summary>
    Private Sub AfterCommitEventRaiser()

        Try
            RaiseEvent AfterCommit(Me)
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the whole table through the adapter, unlike CommitRow, and also clears the dirty flag
    ''' on success.
    ''' </summary>
    Public Function CommitChanges() As Boolean

        If Not CanUpdateCurrentRow() Then
            Return False
        End If

        Try

            ' Read before BeforeUpdateRowEventRaiser runs, because that call overwrites
            ' gLastDataOperation with Update. The branch below therefore uses the operation
            ' recorded on entry.
            Dim lDataOperation As DataOperationsEnum = gLastDataOperation

            ' Each event can cancel the commit, and Exit Try then falls through to the default
            ' return value of False.
            If Not BeforeUpdateRowEventRaiser() Then
                Exit Try
            End If

            If Not BeforeCommitEventRaiser() Then
                Exit Try
            End If

            Me.ParentForm.Cursor = Cursors.WaitCursor

            If lDataOperation <> DataOperationsEnum.Delete Then

                EndEdit()

                With gOleDataAdapter

                    .Update(gDataTable)

                    For Each lDataGridBinder As DataGridBinder In gRelatedDataGridBinders
                        Dim lException As Exception = lDataGridBinder.CommitChanges()
                        If Not IsNothing(lException) Then
                            DataExceptionOccuredEventRaiser(lException)
                            Return False
                        End If
                    Next

                End With

            Else

                For Each lDataGridBinder As DataGridBinder In gRelatedDataGridBinders
                    Dim lException As Exception = lDataGridBinder.CommitChanges()
                    If Not IsNothing(lException) Then
                        DataExceptionOccuredEventRaiser(lException)
                        Return False
                    End If
                Next

                gOleDataAdapter.Update(gDataTable)

            End If

            ' Reached only when the table and every related grid saved without error.
            SetDirty(False)

            AfterCommitEventRaiser()

            Return True
        Catch leException As Exception
            ErrorMessage(leException, True)
            DataExceptionOccuredEventRaiser(leException)
        Finally
            Me.ParentForm.Cursor = Cursors.Default
        End Try


    End Function

    ''' <summary>
    ''' Pushes the pending edit of the current row view into the table so the adapter's Update sees
    ''' it. A failure is reported but does not stop the commit.
    ''' </summary>
    Private Sub EndEdit()

        Try
            CurrentRowView.EndEdit()
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    ''' <summary>
    ''' Only OleDb and SQL Server exceptions reach subscribers, tagged with gLastDataOperation. Any
    ''' other exception type passed in raises no event.
    ''' </summary>
    Private Sub DataExceptionOccuredEventRaiser(ByVal pException As Exception)

        Dim lHandeled As Boolean

        Try
            If TypeOf pException Is OleDbException Or TypeOf pException Is SqlException Then
                RaiseEvent DataExceptionOccured(pException, gLastDataOperation, lHandeled)
                If lHandeled Then
                    Exit Sub
                End If
            End If
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    Private Sub DisplayDataExceptionMessage(ByVal pDataException As SqlException)
        Dim lSqlError As SqlError
        Try
            For Each lSqlError In pDataException.Errors
            Next

        Catch lException As Exception
            ErrorMessage(lException, True)
        End Try
    End Sub

    Private Sub DisplayDataExceptionMessage(ByVal pDataException As OleDbException)
        Dim lOleDbError As OleDbError
        Try
            For Each lOleDbError In pDataException.Errors
            Next

        Catch lException As Exception
            ErrorMessage(lException, True)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True, and marks the last operation as Update, only when no handler set the cancel
    ''' flag. A cancel or a handler exception leaves the default False.
    ''' </summary>
    Private Function BeforeUpdateRowEventRaiser() As Boolean

        Dim lCancel As Boolean

        Try
            RaiseEvent BeforeUpdateRow(CurrentRowView, lCancel)
            If Not lCancel Then
                gLastDataOperation = DataOperationsEnum.Update
                Return True
            End If
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try


    End Function

    ''' <summary>
    ''' Returns the negation of the handlers' cancel flag. If a handler throws, the default False
    ''' makes the caller abandon the commit.
    ''' </summary>
    Private Function BeforeCommitEventRaiser() As Boolean

        Dim lCancel As Boolean

        Try
            RaiseEvent BeforeCommit(lCancel)
            Return Not lCancel
        Catch leException As Exception
            ErrorMessage(leException, True)

        End Try

    End Function

    Private Sub AfterUpdateRowEventRaiser()

        Try
            RaiseEvent AfterUpdateRow(CurrentRowView)
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    ''' <summary>
    ''' Has an effect only in the designer, where it pops up a message for a column missing from the
    ''' table.
    ''' </summary>
    Private Function ValidateColumnNameInDataTable(ByVal pColumnName As String, ByVal pDataTable As DataTable) As Boolean

        If DesignMode Then
            If Not pDataTable.Columns.Contains(pColumnName) Then
                MsgBox("Column : /" & pColumnName & "/ does not belong to table /" & pDataTable.ToString & "/", MsgBoxStyle.Exclamation, "Column not found")
            End If
        End If

    End Function

    ''' <summary>
    ''' Runs checks only at design time and reports problems as message boxes, without changing any
    ''' setting.
    ''' </summary>
    Private Sub sValidateProperties()

        If DesignMode Then
            Try

                If IsNothing(gContainerForm) Then
                    MsgBox("You HAVE to provide the container form (just double click the property in the Property Page", MsgBoxStyle.Exclamation, Name)
                End If

                ValidateSelectStatments()

                If gAutoFill = AutoFillEnum.Instant AndAlso _
                IsNothing(IndexColumnName) Then
                    MsgBox("You have set the AutoFill property to be instant, remember to specify the IndexColumn property or use the PrFetch event to provide an indexing value!", MsgBoxStyle.Exclamation, Name)
                End If

                ' Both operands of And are evaluated, but neither side touches gDataTable's
                ' members, so a missing table just skips the check.
                If Not IsNothing(gDataTable) And gIndexColumnName <> "" Then
                    ValidateColumnNameInDataTable(gIndexColumnName, gDataTable)
                End If

                If Not IsNothing(gDataTable) And gKeyColumnName <> "" Then
                    ValidateColumnNameInDataTable(gKeyColumnName, gDataTable)
                End If

            Catch leException As Exception
                MsgBox("Error ocucured in the validation method (sValidateProperties)!!!!, you are not responsible of this the error message is : ", MsgBoxStyle.Exclamation, Name)
                ErrorMessage(leException, True)
            End Try
        End If

    End Sub

    Private Sub ValidateSelectStatments()

        Try
            If DesignMode Then
                ValidateSelectStatment(SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection, gSelectStatment, Name & " - MasterSelecteStatment")
            End If
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try


    End Sub

    ''' <summary>
    ''' Creates a fresh table named after the select statement and points gDataView at its
    ''' DefaultView. Filters set on gDataView therefore apply to that table's default view. This
    ''' must run before GenerateOleDataAdapter, which reads gDataTable.PrimaryKey.
    ''' </summary>
    Public Sub ManageGeneratingDataTables()

        Try
            Dim lTableName As String
            lTableName = GetTableName(gSelectStatment)

            gDataTable = New DataTable(lTableName)
            gDataView = gDataTable.DefaultView

            PrepareGeneratedDataTable(gDataTable, gSelectStatment)

            ClearTableConstraints(gDataTable)

        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    <DefaultValue(CStr(Nothing))> _
    Public Property BasicSelectStatment() As String
        Get
            Return gBasicSelectStatment
        End Get
        Set(ByVal Value As String)
            gBasicSelectStatment = Value
        End Set
    End Property

    ''' <summary>
    ''' Because VB string comparison treats Nothing as "", an unset or empty basic statement falls
    ''' back to the main select statement.
    ''' </summary>
    Private Function GetBasicSelectStatment() As String
        If gBasicSelectStatment = "" Then
            Return gSelectStatment
        End If

        Return gBasicSelectStatment


    End Function


    Private Sub PrepareGeneratedDataTable(ByVal pDataTable As DataTable, ByVal pSelectStatment As String)

        Try
            DlookupSchema(gOleConnection, pDataTable, pSelectStatment)
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    Public Sub ManageGeneratingDataAdapters()

        Try
            GenerateOleDataAdapter()
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    ''' <summary>
    ''' The adapter starts with the basic statement so the command builder derives its INSERT,
    ''' UPDATE and DELETE commands from it. The select text is switched to gSelectStatment only
    ''' afterwards, so fills use the main statement while saves keep the derived commands.
    ''' </summary>
    Public Sub GenerateOleDataAdapter()

        Try

            gOleDataAdapter = New OleDbDataAdapter(GetBasicSelectStatment, gOleConnection)

            Dim loCommandBuilder As OleDbCommandBuilder
            Dim loInsertCom As OleDbCommand
            Dim loDeleteCom As OleDbCommand
            Dim loUpdateCom As OleDbCommand
            Dim lPrimaryKeyColumnName As String


            loCommandBuilder = New OleDbCommandBuilder(gOleDataAdapter)
            loInsertCom = New OleDbCommand()
            loUpdateCom = New OleDbCommand()
            loDeleteCom = New OleDbCommand()

            lPrimaryKeyColumnName = GetPrimaryKeyColumnName()

            ' The builder's commands are copied into separately created command objects before the
            ' builder is disposed. The adapter therefore holds commands that are not the builder's
            ' own instances.
            AssignOleDataCommand(loInsertCom, loCommandBuilder.GetInsertCommand)
            AssignOleDataCommand(loUpdateCom, loCommandBuilder.GetUpdateCommand)
            AssignOleDataCommand(loDeleteCom, loCommandBuilder.GetDeleteCommand)

            ' Reduces the generated WHERE clauses to a match on the single key column found by
            ' GetPrimaryKeyColumnName.
            RepairOleUpdateCommand(loUpdateCom, lPrimaryKeyColumnName)
            RepairOleDeleteCommand(loDeleteCom, lPrimaryKeyColumnName)

            With gOleDataAdapter
                .InsertCommand = loInsertCom
                .UpdateCommand = loUpdateCom
                .DeleteCommand = loDeleteCom
                .SelectCommand.CommandText = gSelectStatment
            End With

            loCommandBuilder.Dispose()
            loCommandBuilder = Nothing

        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try


    End Sub

    ''' <summary>
    ''' Copies connection, text and every parameter attribute into new OleDbParameter objects.
    ''' Clearing first means a reused destination never keeps parameters from an earlier copy.
    ''' </summary>
    Private Sub AssignOleDataCommand(ByVal pDestOleCommand As OleDbCommand, ByVal pSourceOleCommand As OleDbCommand)

        Dim i As Integer
        Dim lParameterCount As Integer
        Dim lSourceParameter As OleDbParameter
        Dim lDestParameter As OleDbParameter

        ' Holds the last index, not the count, so the For loop runs from 0 to Count-1 and does
        ' nothing when there are no parameters.
        lParameterCount = pSourceOleCommand.Parameters.Count - 1

        With pDestOleCommand
            .Connection = pSourceOleCommand.Connection
            .CommandText = pSourceOleCommand.CommandText
            .Parameters.Clear()

            For i = 0 To lParameterCount
                lSourceParameter = pSourceOleCommand.Parameters(i)
                lDestParameter = New OleDbParameter(lSourceParameter.ParameterName, lSourceParameter.OleDbType, lSourceParameter.Size, lSourceParameter.Direction, lSourceParameter.IsNullable, lSourceParameter.Precision, lSourceParameter.Scale, lSourceParameter.SourceColumn, lSourceParameter.SourceVersion, lSourceParameter.Value)
                .Parameters.Add(lDestParameter)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Only the first column of a composite key is used, and "ID" is returned when the table
    ''' defines no primary key.
    ''' </summary>
    Private Function GetPrimaryKeyColumnName() As String

        Dim lColumn As DataColumn

        If gDataTable.PrimaryKey.Length > 0 Then
            lColumn = gDataTable.PrimaryKey(0)
        End If
        If Not lColumn Is Nothing Then
            Return lColumn.ColumnName
        End If

        Return "ID"

    End Function

    Public Sub RepairOleUpdateCommand(ByVal pOleUpdateCommand As OleDbCommand, ByVal pPrimaryKeyColumn As String)

        Try


            Dim lUpdateSQL As String
            Dim i As Integer
            Dim lParameterCount As Integer
            Dim lOleParam As OleDbParameter
            Dim lInStrPos As Integer

            lUpdateSQL = pOleUpdateCommand.CommandText
            lParameterCount = pOleUpdateCommand.Parameters.Count


            ' Removes the key column's own SET assignment, whether it sits after a comma or before
            ' one, so the key value is never rewritten. vbTextCompare makes the match ignore case.
            lUpdateSQL = Replace(lUpdateSQL, ", " & pPrimaryKeyColumn & " = ?", "", , , vbTextCompare)
            lUpdateSQL = Replace(lUpdateSQL, " " & pPrimaryKeyColumn & " = ? ,", "", , , vbTextCompare)

            lInStrPos = InStr(lUpdateSQL, "WHERE ", vbTextCompare)
            ' Everything from the first "WHERE " onward is dropped and replaced with a single key
            ' parameter, e.g. "UPDATE T SET ID = ? , Name = ? WHERE (...)" with key ID becomes
            ' "UPDATE T SET Name = ? WHERE (ID = ?)".
            lUpdateSQL = Mid(lUpdateSQL, 1, lInStrPos - 1) & " WHERE (" & pPrimaryKeyColumn & " = ?)"


            pOleUpdateCommand.CommandText = lUpdateSQL

            ' The index advances only when nothing is removed, because a removal shifts the next
            ' parameter into position i. Example: [ID current, Name current, ID original, Name
            ' original] loses ID current and Name original, leaving [Name current, ID original] to
            ' match the two "?" marks in order.
            While i < lParameterCount
                lOleParam = pOleUpdateCommand.Parameters(i)
                ' AndAlso binds tighter than OrElse, so this reads as (key column with current
                ' value) or (other column with original value).
                If lOleParam.SourceColumn = pPrimaryKeyColumn AndAlso lOleParam.SourceVersion = DataRowVersion.Current OrElse _
                lOleParam.SourceColumn <> pPrimaryKeyColumn AndAlso lOleParam.SourceVersion = DataRowVersion.Original Then
                    pOleUpdateCommand.Parameters.Remove(lOleParam)
                    lParameterCount = lParameterCount - 1
                Else
                    i = i + 1
                End If
            End While

        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same pattern as the update repair. The WHERE clause becomes one key comparison,
    ''' and only parameters bound to the key column are kept.
    ''' </summary>
    Public Sub RepairOleDeleteCommand(ByVal pOleDeleteCommand As OleDbCommand, ByVal pPrimaryKeyColumn As String)

        Dim lDeleteSQL As String
        Dim i As Integer
        Dim lParameterCount As Integer
        Dim lInStrPos As Integer

        Try

            lDeleteSQL = pOleDeleteCommand.CommandText
            lParameterCount = pOleDeleteCommand.Parameters.Count

            lInStrPos = InStr(lDeleteSQL, "WHERE ", vbTextCompare)
            lDeleteSQL = Mid(lDeleteSQL, 1, lInStrPos - 1) & " WHERE (" & pPrimaryKeyColumn & " = ?)"
            pOleDeleteCommand.CommandText = lDeleteSQL

            ' As in the update repair, i advances only past kept parameters, since RemoveAt shifts
            ' later ones down.
            While i < lParameterCount
                If pOleDeleteCommand.Parameters(i).SourceColumn <> pPrimaryKeyColumn Then
                    pOleDeleteCommand.Parameters.RemoveAt(i)
                    lParameterCount = lParameterCount - 1
                Else
                    i = i + 1
                End If
            End While


        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try
    End Sub


#End Region

#Region " Filtering "


    ''' <summary>
    ''' Does nothing when no WHERE clause is set. Otherwise it merges the clause into the adapter's
    ''' select command, or into gSelectStatment when no adapter exists yet.
    ''' </summary>
    Private Sub SetWhereCluase()

        Try

            If gWhereClause <> "" Then
                If Not IsNothing(gOleDataAdapter) Then
                    gOleDataAdapter.SelectCommand.CommandText = UpdateSqlClause(gOleDataAdapter.SelectCommand.CommandText, gWhereClause, SqlClauseEnum.scWhere)
                ElseIf gSelectStatment <> "" Then
                    gSelectStatment = UpdateSqlClause(gSelectStatment, gWhereClause, SqlClauseEnum.scWhere)
                End If
            End If

        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False for an empty filter or for one that matches no rows. In the no-match case, the
    ''' previous state has already been saved and the filter stays applied on gDataView.
    ''' </summary>
    Private Function SetRowFilter(ByVal pRowFilter As String) As Boolean

        Try

            If pRowFilter = "" Then
                Return False
            End If

            SaveBeforeFilterState()

            ' Lets a SQL-style clause serve as a DataView expression, e.g. " WHERE Name = 'A'"
            ' becomes "Name = 'A'", since RowFilter takes no keyword.
            pRowFilter = Replace(pRowFilter, " WHERE ", "", , , vbTextCompare)

            gDataView.RowFilter = pRowFilter

            If gDataView.Count = 0 Then
                Return False
            End If

            SetFilterRequirements(True)
            Return True

        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Function


    ''' <summary>
    ''' Searches by the first primary key column and moves to the first record when the key is not
    ''' found. It returns True in both cases, and the default False only for a Nothing key or an
    ''' exception.
    ''' </summary>
    Public Function SearchForRow(ByVal pKeyValue As Object) As Boolean

        Try
            Dim lRow As Integer
            If IsNothing(pKeyValue) Then
                Return False
            End If

            lRow = SearchDataView(gDataView, gDataTable.PrimaryKey(0).ColumnName, pKeyValue)
            If lRow > -1 Then
                MoveTo(MoveToEnum.MT_RECORD, False, lRow)
            Else
                MoveTo(MoveToEnum.MT_FIRST, False, 0)
            End If


            Return True

        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try


    End Function

    ''' <summary>
    ''' The filter is removed before RestoreBeforeFilterState so the saved position, taken in the
    ''' unfiltered view, again points at the same record.
    ''' </summary>
    Private Sub ClearRowFilter()

        Try
            gDataView.RowFilter = ""
            RestoreBeforeFilterState()
            SetFilterRequirements(False)
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub


    ''' <summary>
    ''' Must run before the filter is applied, because SetFilterRequirements then turns the
    ''' add/delete flags off and the originals would be lost.
    ''' </summary>
    Private Sub SaveBeforeFilterState()

        gBeforeFilterState.Position = GetCurrentPos()
        gBeforeFilterState.AdditionAllowed = gIsAdditionAllowed
        gBeforeFilterState.DeletionAllowed = gIsDeletionAllowed

    End Sub

    Private Sub RestoreBeforeFilterState()

        gIsAdditionAllowed = gBeforeFilterState.AdditionAllowed
        gIsDeletionAllowed = gBeforeFilterState.DeletionAllowed

        MoveTo(MoveToEnum.MT_RECORD, False, gBeforeFilterState.Position)

    End Sub

    Private Sub SetSearchButtonImage(ByVal pFiltered As Boolean)

        If pFiltered Then
            btnSearch.ImageIndex = 12
        Else
            btnSearch.ImageIndex = 11
        End If

    End Sub

    ''' <summary>
    ''' CInt(True) is -1 and CInt(False) is 0, matching TriState.True and TriState.False, so each
    ''' permission flag maps directly onto the button state. Passing False leaves the flags
    ''' untouched, so the restored permissions are used.
    ''' </summary>
    Private Sub SetFilterRequirements(ByVal pFilter As Boolean)

        Try
            If pFilter Then
                gIsAdditionAllowed = False
                gIsDeletionAllowed = False
            End If

            EnableButtons(TriState.UseDefault, CType(CInt(gIsDeletionAllowed), TriState), CType(CInt(gIsAdditionAllowed), TriState), TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

            ' The position box becomes read-only while a filter is active and editable again when
            ' it is cleared.
            txtPos.ReadOnly = pFilter
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub


#End Region

#Region " Inserting Rows "

    Private Sub AfterInsertEventRaiser()

        Try
            RaiseEvent AfterInsertRow()
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    ''' <summary>
    ''' gLastDataOperation becomes Insert only when no handler cancels. A cancel or a handler
    ''' exception returns the default False.
    ''' </summary>
    Public Function BeforeInsertEventRaiser( _
    ByRef pDataRowView As DataRowView _
    ) As Boolean
        Dim lCancel As Boolean

        Try
            RaiseEvent BeforeInsertRow(pDataRowView, lCancel)
            If Not lCancel Then
                gLastDataOperation = DataOperationsEnum.Insert
                Return True
            End If
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Function


#End Region

#Region " Related Controls "

    ''' <summary>
    ''' Returns True once handlers are attached to both related controls and grids. Calling it again
    ''' attaches every handler a second time.
    ''' </summary>
    Public Function RecognizeRelatedControls() As Boolean

        Try
            AddEventHandlersOnRelatedControls()
            AddEventHandlersOnRelatedGrids()
            Return True

        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try


    End Function

    Private Sub AddEventHandlersOnRelatedControls()

        Try
            ' Each related control is also cast to Control, which the loop needs in order to reach
            ' the Windows Forms Validated and Validating events. Setting RaiseChangedEvent lets
            ' the Changed handler receive notifications.
            For Each lIEControl As IEControl In gRelatedControls
                AddHandler CType(lIEControl, Control).Validated, AddressOf OnRelatedControlValidated
                AddHandler CType(lIEControl, Control).Validating, AddressOf OnRelatedControlValidating

                AddHandler lIEControl.Changed, AddressOf OnRelatedControlChanged
                AddHandler lIEControl.ValueChanged, AddressOf OnRelatedControlValueCahnged

                lIEControl.RaiseChangedEvent = True

            Next

        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing when no control focus has been recorded.
    ''' </summary>
    Private Sub ReturnFocus()

        If Not IsNothing(gLastFocusedControl) Then
            gLastFocusedControl.Focus()
        End If

    End Sub

    Public Function IsRelatedControlsValid() As Boolean

    End Function

    ''' <summary>
    ''' Shows, beside the control, the error the row holds for the column the control is bound to.
    ''' An empty column error clears the icon.
    ''' </summary>
    Private Sub SetControlError( _
    ByVal pRow As DataRow, _
    ByVal pIEControl As IEControl)

        Try
            epMain.SetError(pIEControl, pRow.GetColumnError(pIEControl.BoundColumnName))
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    Private Sub SetControlError( _
    ByVal pControl As Control, _
    ByVal pErrorMessage As String)

        Try
            epMain.SetError(pControl, pErrorMessage)
        Catch leException As Exception
            ErrorMessage(leException, True)
        End Try

    End Sub

    ''' <summary>
    ''' Passing Nothing to the ErrorProvider removes any error icon shown for the control.
    ''' </summary>
    Private Sub ClearControlError( _
    ByVal pIEControl As IEControl)

        epMain.SetError(pIEControl, Nothing)
    End Sub
#End Region


End Class
