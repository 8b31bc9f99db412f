Imports OleDb
Imports SharedLibraryData
Imports SharedLibraryShared


Partial Public Class DataBinder
    Inherits System.Windows.Forms.UserControl

#Region "Window Controls"
#End Region

#Region "Events Declared"

#End Region

#Region "Private variables"

#End Region

    ''' <summary>
    ''' Returns True only when no handler sets the cancel flag. It returns False on cancellation
    ''' or on an error.
    ''' </summary>
    Private Function BeforeDeleteRowEventRaiser(ByVal pDataRowView As DataRowView) As Boolean
        Dim lCancel As Boolean
        Try
            RaiseEvent BeforeDeleteRow(pDataRowView, lCancel)
            If Not lCancel Then
                'Set last data operation to deletion, to enable delete-links
                'handling by DataGridBinder
                gLastDataOperation = DataOperationsEnum.Delete
                ' Set only when the deletion is not cancelled.
                BeforeDeleteRowEventRaiser = True
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Function

    'Search through 'gDataView' for next valid position where it is possible 
    'to write a row for INSERT
    Public Function AddNewRow(ByVal pCheckCurrentRow As Boolean) As Boolean
        Dim lNewRowView As DataRowView
        Dim lPreChangePositionAction As PreChangePositionActionEnum

        Try
            lPreChangePositionAction = PreChangePositionActionEnum.Success
            ' With pCheckCurrentRow False the current row is not checked, and the result
            ' counts as Success.
            If pCheckCurrentRow Then _
                lPreChangePositionAction = PreChangePosition(gIsDirty)

            ' ErrorOccured, WriteCanceled and InstantCommitFailed stop the insert, so a row that
            ' could not be saved stays on screen (as MoveTo does); any other result goes ahead.
            If lPreChangePositionAction <> PreChangePositionActionEnum.ErrorOccured And
             lPreChangePositionAction <> PreChangePositionActionEnum.WriteCanceled And
             lPreChangePositionAction <> PreChangePositionActionEnum.InstantCommitFailed Then
                lNewRowView = gDataView.AddNew

                'If no row has been fetched yet, get from db the indexes value
                If gDataView.Count = 1 Then WriteValues(lNewRowView)

                PrepareNewRowView(lNewRowView)

                ' If the insert event rejects the row, the row view is deleted again, so the
                ' view does not keep an empty added row.
                If BeforeInsertEventRaiser(lNewRowView) Then
                    gRowsCount += 1
                    'Calculate new position of current beginning from the number of existing
                    'rows with a state different from 'Detached'
                    gPosition = Me.GetRowsCount(False) - 1

                    EnableButtons(TriState.UseDefault, TriState.UseDefault, TriState.False, TriState.False, TriState.UseDefault, TriState.False, TriState.False)

                    SetBackgroundColorByState(DataOperationsEnum.Insert)

                    AddNewRow = True
                Else
                    lNewRowView.Delete()
                End If

            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Gives the new row its primary key: the NewValue of an eGUIDBox bound to the key column
    ''' if there is one, else a fresh Guid. The key column must therefore accept a Guid.
    ''' </summary>
    Public Sub PrepareNewRowView(ByVal pNewRowView As DataRowView)
        Dim lEControl As IEControl
        Dim lPrimaryKeyColumnName As String

        Try
            lPrimaryKeyColumnName = GetPrimaryKeyColumnName()

            'If a field for the DataView's table primary key is a control
            'then write the new value in it because the related control 'ValueChanged' event
            'won't be raised by the 'BindingManagerBase' (The DataBinder's one, currently set to'us)
            For Each lEControl In gRelatedControls
                If TypeOf lEControl Is eGUIDBox Then
                    If lEControl.BoundColumnName = lPrimaryKeyColumnName Then
                        ' Notifications are off while the key is written. The Finally sets
                        ' both flags back to True even on Exit Sub or an error, and not to
                        ' whatever they held before.
                        gRelatedControlNotificationsEnabled = False
                        gRelatedControlsValueChangedNotificationEnabled = False

                        pNewRowView.Item(lPrimaryKeyColumnName) = CType(lEControl, eGUIDBox).NewValue()

                        Exit Sub
                    End If
                End If
            Next

            ' Reached only when no eGUIDBox is bound to the primary key column.
            pNewRowView.Item(lPrimaryKeyColumnName) = Guid.NewGuid

        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            gRelatedControlNotificationsEnabled = True
            gRelatedControlsValueChangedNotificationEnabled = True
        End Try

    End Sub

    ''' <summary>
    ''' The undo button is changed only when the current row is not Detached; otherwise it keeps
    ''' its previous state.
    ''' </summary>
    Public Sub SetDirty(ByVal pDirty As Boolean)
        Try
            gIsDirty = pDirty

            'If the status of the dataview is 'New' it means that no rows have been
            'cached yet or that has been committed the new row (that tuple has no
            'persistent identity yet in the database) and so can't be rolled-back
            If Me.CurrentRow.RowState <> System.Data.DataRowState.Detached Then
                Me.btnUndo.Enabled = pDirty
            End If

            If pDirty Then
                EnableButtons(TriState.True, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                SetBackgroundColorByState(DataOperationsEnum.Update)
            Else
                EnableButtons(TriState.False, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                SetBackgroundColorByState(DataOperationsEnum.None)
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the Boolean overload, this sets the undo button whatever the row state. Values
    ''' other than Update, None and Insert are ignored.
    ''' </summary>
    Public Sub SetDirty(ByVal pState As DataOperationsEnum)
        Try
            Select Case pState
                Case DataOperationsEnum.Update
                    gIsDirty = True
                    Me.btnUndo.Enabled = True
                    EnableButtons(TriState.True, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    SetBackgroundColorByState(DataOperationsEnum.Update)
                Case DataOperationsEnum.None
                    gIsDirty = False
                    Me.btnUndo.Enabled = False
                    EnableButtons(TriState.False, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    SetBackgroundColorByState(DataOperationsEnum.None)
                Case DataOperationsEnum.Insert
                    gIsDirty = True
                    Me.btnUndo.Enabled = True
                    EnableButtons(TriState.UseDefault, TriState.UseDefault, TriState.False, TriState.False, TriState.UseDefault, TriState.False, TriState.False)
                    SetBackgroundColorByState(DataOperationsEnum.Insert)
            End Select
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' gButtons must hold at least ten buttons. The image indexes are positions in the shared
    ''' image list, so reordering that list changes the images; 7 and 10 are not used here.
    ''' </summary>
    Private Sub SetImageList()
        Try
            gMainImageList = SharedLibrarySharedComponents.SharedLibraryResourcesManager.DataBinderImageList

            Dim i As Integer
            For i = 0 To 9
                gButtons(i).ImageList = gMainImageList
            Next

            btnNavFirst.ImageIndex = 0
            btnNavBack.ImageIndex = 1
            btnNavNext.ImageIndex = 2
            btnNavLast.ImageIndex = 3
            btnNew.ImageIndex = 4
            btnDelete.ImageIndex = 5
            btnUndo.ImageIndex = 6
            btnUndoAll.ImageIndex = 8
            btnCommit.ImageIndex = 9
            btnSearch.ImageIndex = 11

        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' SetControlValue catches its own errors, so the loop always finishes and both
    ''' notification flags are always turned back on.
    ''' </summary>
    Public Sub EmptyRelatedControls()
        Dim lEControl As IEControl

        If gRelatedControls.Count > 0 Then
            gRelatedControlNotificationsEnabled = False
            gRelatedControlsValueChangedNotificationEnabled = False

            For Each lEControl In gRelatedControls
                SetControlValue(lEControl, Nothing)
            Next

            gRelatedControlNotificationsEnabled = True
            gRelatedControlsValueChangedNotificationEnabled = True
        End If

    End Sub

    Public Function GetControlValue(ByVal pEControl As IEControl) As Object
        Try
            ' On failure the caller gets DBNull.Value rather than Nothing.
            GetControlValue = pEControl.Value
        Catch ex As Exception
            ErrorMessage(ex, True)
            GetControlValue = System.DBNull.Value
        End Try
    End Function

    ''' <summary>
    ''' The function result is never assigned on success, so it is always Nothing.
    ''' </summary>
    Public Function SetControlValue(ByVal pEControl As IEControl, ByVal pValue As Object) As Object
        Try
            pEControl.Value = pValue
        Catch ex As Exception
            ErrorMessage(ex, True)
            SetControlValue = Nothing
        End Try
    End Function

    Private Sub EnableNavigationButtons()
        btnNavFirst.Enabled = True
        btnNavBack.Enabled = True
        btnNavNext.Enabled = True
        btnNavLast.Enabled = True
        btnNew.Enabled = True
        btnDelete.Enabled = True

    End Sub

    ''' <summary>
    ''' Enabled is written only when it differs from the requested state.
    ''' </summary>
    Private Sub EnableControl(ByVal pControl As windows.forms.Control, ByVal pEnable As Boolean)
        If Not pControl.Enabled And pEnable Then
            pControl.Enabled = True
        ElseIf pControl.Enabled And Not pEnable Then
            pControl.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each lock call adds one Enter handler and each unlock call removes one, so two locks in
    ''' a row need two unlocks. Only TextBoxes become read-only; other controls rely on the
    ''' Enter handler alone.
    ''' </summary>
    Private Sub LockRelatedControls(ByVal pLock As Boolean)
        Dim lControl As windows.forms.Control

        ' Count is used as a Boolean, so any non-zero count runs the loop.
        If gRelatedControls.Count Then
            For Each lControl In gRelatedControls
                If pLock Then
                    AddHandler lControl.Enter, AddressOf OnRelatedControlEnter
                    If TypeOf lControl Is windows.forms.TextBox Then
                        CType(lControl, windows.forms.TextBox).ReadOnly = True
                    End If
                Else
                    RemoveHandler lControl.Enter, AddressOf OnRelatedControlEnter
                    If TypeOf lControl Is windows.forms.TextBox Then
                        CType(lControl, windows.forms.TextBox).ReadOnly = False
                    End If
                End If
            Next

            If pLock Then
                Me.lblLocked.Visible = True
            Else
                Me.lblLocked.Visible = False
            End If

        End If
    End Sub

    Private Sub EnableButtonsByPosition(ByVal pPosition As Integer)
        ' Case 0 is tested first, so with a single row position 0 takes the first-row branch
        ' and the last-row branch never runs.
        Select Case pPosition
            Case 0 'First row
                EnableButtons(TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.False, TriState.UseDefault, TriState.UseDefault)

            Case GetRowsCount(False) - 1 'Last row
                EnableButtons(TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.True, TriState.UseDefault, TriState.UseDefault)
                If Me.CurrentRow.RowState = DataRowState.Added Then
                    EnableButtons(TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.False, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    If gIsAdditionAllowed Then
                        EnableButtons(TriState.UseDefault, TriState.UseDefault, TriState.False, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    End If
                End If

            Case Else
                EnableButtons(TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.True, TriState.True, TriState.UseDefault, TriState.UseDefault)
                If gIsAdditionAllowed Then
                    EnableButtons(TriState.UseDefault, TriState.UseDefault, TriState.True, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' The SELECT's own WHERE clause, the user row filter and the fetching condition are joined
    ''' with AND.
    ''' </summary>
    Public Overloads Function FetchParentRow(ByVal pRowOrder As MoveToEnum, ByVal pCurrentValue As Object, ByVal pGoingToPosition As Integer) As Boolean
        Dim lSqlClause As String
        Dim lWhereSqlClause As String
        Dim lNewRow As DataRow
        Dim lNewRowPosition As Integer

        Try
            lSqlClause = gOleDataAdapter.SelectCommand.CommandText
            lWhereSqlClause = GetSqlClause(lSqlClause, SqlClauseEnum.scWhere)
            lNewRow = gDataTable.NewRow

            'Add user filter to existing 'where' clause 
            GatherConditions(gRowFilter, lWhereSqlClause, LogicalOperators.opAND)
            GatherConditions(lWhereSqlClause, GetFetchingCondition(pCurrentValue, pRowOrder), LogicalOperators.opAND)

            lSqlClause = UpdateSqlClause(lSqlClause, lWhereSqlClause, SqlClauseEnum.scWhere)

            FetchParentRow = lNewRowPosition > 0
        Catch ex As Exception
            ErrorMessage(ex, True)
            FetchParentRow = False
        End Try

    End Function

    Public Overloads Function FetchParentRow(ByVal pKeyValue As Object, ByVal pGoingToPosition As Integer) As Boolean
        Dim lSqlClause As String
        Dim lWhereSqlClause As String
        Dim lNewRow As DataRow
        Dim lNewRowPosition As Integer

        Try
            lSqlClause = gOleDataAdapter.SelectCommand.CommandText
            lWhereSqlClause = GetSqlClause(lSqlClause, SqlClauseEnum.scWhere)
            lNewRow = gDataTable.NewRow

            'Add user filter to existing 'where' clause 
            GatherConditions(gRowFilter, lWhereSqlClause, LogicalOperators.opAND)
            ' A non-sequential fetch: the key column must equal pKeyValue.
            GatherConditions(lWhereSqlClause, gKeyColumnName, pKeyValue, ComparisonOperatorEnum.EqualTo, WildcardsEnum.None, DataTypeConvertionEnum.tcNone, LogicalOperators.opAND, ConditionTargetEnum.ctMDB)

            lSqlClause = UpdateSqlClause(lSqlClause, lWhereSqlClause, SqlClauseEnum.scWhere)

            FetchParentRow = lNewRowPosition > 0
        Catch ex As Exception
            ErrorMessage(ex, True)
            FetchParentRow = False
        End Try

    End Function

    ''' <summary>
    ''' Builds an equality test against a MIN or MAX subquery. Ascending, MT_NEXT and current
    ''' value 17 give roughly "ID = (SELECT MIN(a.ID) FROM T WHERE a.ID &gt; 17)". Descending
    ''' order swaps MIN/MAX and the comparison.
    ''' </summary>
    Private Function GetFetchingCondition(ByVal pCurrentValue As Object, ByVal pMoveTo As MoveToEnum) As String
        Dim lNestedNewRow As Boolean
        Dim lAggregateFunction As String
        Dim lFieldName As String
        Dim lFromClausePos As String
        Dim lSqlClause As String
        Dim lComparisonOperator As ComparisonOperatorEnum

        ' There is no Case Else, so any other value leaves the aggregate function empty and
        ' the comparison at its default.
        Select Case pMoveTo
            Case DataBinder.MoveToEnum.MT_NEXT
                If gIndexOrder = IndexOrderEnum.Ascending Then
                    lComparisonOperator = ComparisonOperatorEnum.GreatorThan
                    lAggregateFunction = "MIN"
                Else
                    lComparisonOperator = ComparisonOperatorEnum.LessThan
                    lAggregateFunction = "MAX"
                End If

                lNestedNewRow = True

            Case DataBinder.MoveToEnum.MT_PREVIOUS
                If gIndexOrder = IndexOrderEnum.Ascending Then
                    lComparisonOperator = ComparisonOperatorEnum.LessThan
                    lAggregateFunction = "MAX"
                Else
                    lComparisonOperator = ComparisonOperatorEnum.GreatorThan
                    lAggregateFunction = "MIN"
                End If

                lNestedNewRow = True

            Case DataBinder.MoveToEnum.MT_LAST
                If gIndexOrder = IndexOrderEnum.Ascending Then
                    lAggregateFunction = "MAX"
                Else
                    lAggregateFunction = "MIN"
                End If

                ' MT_FIRST and MT_LAST get no inner WHERE, so pCurrentValue is ignored for
                ' them.
                lNestedNewRow = False

            Case DataBinder.MoveToEnum.MT_FIRST
                If gIndexOrder = IndexOrderEnum.Ascending Then
                    lAggregateFunction = "MIN"
                Else
                    lAggregateFunction = "MAX"
                End If

                lNestedNewRow = False
        End Select

        lSqlClause = gOleDataAdapter.SelectCommand.CommandText
        lFromClausePos = GetSqlClause(lSqlClause, SqlClauseEnum.scFrom)
        ' The alias is taken from the SELECT's FROM clause, so the aggregated column is
        ' qualified the same way as in the main query.
        lFieldName = GetTableAlias(lFromClausePos, gDataTable.TableName) & "." & gIndexColumnName

        ' The conversion applies to the aggregated column and the inner comparison, not to the
        ' bare column name on the left of the outer "=".
        If gIsConvertIndexColumn Then
            lFieldName = ConvertColumnTo(gIndexColumnDataType, lFieldName, ConditionTargetEnum.ctMDB)
        End If

        Return gIndexColumnName & " = (SELECT " & lAggregateFunction & "(" & lFieldName & ")" & " FROM " & gDataTable.TableName &
                CStr(IIf(lNestedNewRow, " WHERE " & AssembleCondition(lFieldName, pCurrentValue, lComparisonOperator, WildcardsEnum.None, DataTypeConvertionEnum.tcNone, ConditionTargetEnum.ctMDB, DataTypeEnum.None) & ")", ")"))

    End Function

    ''' <summary>
    ''' Builds an equality condition on a given column for a lookup that does not move through
    ''' the index order.
    ''' </summary>
    Private Function GetFetchingCondition(ByVal pColumnName As String, ByVal pValue As Object) As String
        'This sub is used to create a condition for data not sequentials
        Return AssembleCondition(pColumnName, pValue, ComparisonOperatorEnum.EqualTo, WildcardsEnum.None, DataTypeConvertionEnum.tcNone, ConditionTargetEnum.ctMDB, DataTypeEnum.None)

    End Function


    Private Function ManageInstantFetching(ByVal pMoveTo As MoveToEnum, ByVal pCurrentIndexValue As Object, Optional ByVal pFetchingReason As PositionChangingReason = PositionChangingReason.Moving) As Boolean
        Dim lGoingToPosition As Integer
        Dim lNewIndexValue As Object

        Try
            'Evaluate future value for current position
            'according to the movement requested
            If pFetchingReason <> PositionChangingReason.Deletion Then
                Select Case pMoveTo
                    Case DataBinder.MoveToEnum.MT_NEXT
                        lGoingToPosition = gPosition + 1
                    Case DataBinder.MoveToEnum.MT_PREVIOUS
                        lGoingToPosition = Math.Max(gPosition - 1, 0)
                    Case DataBinder.MoveToEnum.MT_LAST
                        lGoingToPosition = GetRowsCount(False) - 1
                    Case DataBinder.MoveToEnum.MT_FIRST
                        lGoingToPosition = 0
                End Select
            Else
                lGoingToPosition = gPosition
            End If

            lNewIndexValue = pCurrentIndexValue

            'Special event because can be useful in some cases inherits from 
            'this class to change the value for retrieving the required record
            'when the table primary key is different from the one
            'specified by the indexer node and keyd node of the 
            'XML tag for this table

            'WARNING: the method must return the changed value by value
            'and not by reference
            'WARNING: read-write parameter
            RaiseEvent BeforeFetchRow(lNewIndexValue)

            ' When enn returns True, the sequential fetch starts from the original value.
            ' Otherwise the row is fetched by the key column, using the value set by the
            ' BeforeFetchRow handlers.
            If enn(lNewIndexValue, pCurrentIndexValue, False) Then
                FetchParentRow(pMoveTo, pCurrentIndexValue, lGoingToPosition)
            Else
                FetchParentRow(lNewIndexValue, lGoingToPosition)
            End If

            ' Returns True whatever FetchParentRow returns; False comes only from an
            ' exception.
            Return True

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Returns Nothing when the view is empty or reading it fails.
    ''' </summary>
    Private Function GetCurrentIndexValue() As Object
        Dim lDataViewCount As Integer

        Try
            lDataViewCount = gDataView.Count
            If lDataViewCount > 0 Then
                ' Return the index value taking it from dataview current position
                Return gDataView.Item(GetCurrentPos)(gIndexColumnName)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' The debugger does not step into this method. An out-of-range position raises an error,
    ''' which is reported, and the method returns False.
    ''' </summary>
    <System.Diagnostics.DebuggerHidden()>
    Private Function IsRowFetched(ByVal pPosition As Integer) As Boolean

        Try
            If Not IsNothing(gDataView.Item(pPosition)) Then
                Return True
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
            IsRowFetched = False
        End Try

    End Function

    ''' <summary>
    ''' Returns False when the current row is Detached. RejectChanges on the related grids
    ''' rejects every pending change in their tables, not only those tied to the current row.
    ''' </summary>
    Public Function UndoChanges() As Boolean
        Try
            'The IF clause is needed if the server side rollback
            'is performed the right position is changed and so the
            'current row is restored in its new state (DataRowState.Unchanged)
            If Me.CurrentRow.RowState <> System.Data.DataRowState.Detached Then

                'Restore the last stored values of the records
                Me.CurrentRow.RejectChanges()

                'Undo changes also in the slave tables
                For Each lRelatedGrid As DataGridBinder In gRelatedDataGridBinders
                    lRelatedGrid.DataTable.RejectChanges()
                Next

                'Read again row values
                ReadValues(GetCurrentPos())

                'Inform upper level code that data changes are undone
                UndoChanges = True
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Function

    Private Sub ManageRedoingOnChildTable(ByVal pDestDataTable As System.Data.DataTable, ByVal pUndoBuffer As System.Data.DataTable,
                                          Optional ByVal pRedoType As DataRowState = Nothing)
        Dim lSourceRow As DataRow
        Dim lSourceRowState As DataRowState
        Dim lNewDestRow As DataRow
        Dim lCounter As Integer
        Dim lDestRow As DataRow
        Dim lPosition As Integer

        Try
            ' The state is read before RejectChanges, because that call moves a deleted row
            ' back to its earlier state and the Delete below would then never run.
            lPosition = pUndoBuffer.Rows.Count - 1
            For lCounter = 0 To lPosition
                lSourceRow = pUndoBuffer.Rows(lCounter)
                lSourceRowState = lSourceRow.RowState

                'Since the not 'unchanged' rows, in the father datatable are
                'in a 'deleted' state, here those rows are loaded again only
                'if a deletion of the father row occurred (and so also of the child row)
                If pRedoType = lSourceRowState Or pRedoType = Nothing Then

                    'If the row was just inserted by the user, it would be already
                    'in the 'detached' state, so there is not need to reject the changes in it
                    'It would be also impossible to do because it would mean remove it
                    If lSourceRow.RowState = DataRowState.Deleted Then
                        'Reject the deletion to get the row again in the previous state
                        lSourceRow.RejectChanges()
                    End If

                    ' With False, LoadDataRow leaves the loaded row pending rather than
                    ' accepting it, so it can still be deleted or rejected later.
                    lNewDestRow = pDestDataTable.LoadDataRow(lSourceRow.ItemArray, False)

                    'Search for the source datarow in the destination datatable in order to
                    'update the in-row error state
                    lDestRow = SearchDataTable(pDestDataTable, pUndoBuffer.Rows(lCounter))

                    ' Copies the column errors of the buffered row onto the matching row in
                    ' the destination table.
                    SetColumnErrors(lDestRow, pUndoBuffer.Rows(lCounter))

                    'Remove the row from the destination table in the same state
                    'of the source row
                    If lSourceRowState = DataRowState.Deleted Then
                        lNewDestRow.Delete()
                    End If

                End If

            Next

        Catch ex As NullReferenceException
            'The UndoBuffer table could be nothing in some cases
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rejects every pending change in the main table and all related grids, not just the
    ''' current row, and does not read the values back into the controls.
    ''' </summary>
    Private Sub UndoAll()
        Try
            Me.gDataTable.RejectChanges()
            For Each lRelatedGrid As DataGridBinder In gRelatedDataGridBinders
                lRelatedGrid.DataTable.RejectChanges()
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Sub
End Class
