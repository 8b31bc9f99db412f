Imports System.ComponentModel
Imports OleDb
Imports System.Data.SqlClient
Imports SharedLibraryData

Partial Public Class DataBinder
    Inherits System.Windows.Forms.UserControl

#Region " Methods " ' ************************************************************************************************
#Region "Private/Protected Methods"
#Region "PreChangePosition,EnableButtons,PositionChanged,ManageChildDataGridsCombos"
    ' ****************************************************************************************************************
    Private Enum PreChangePositionActionEnum
        ''' <summary>
        ''' Results of PreChangePosition: Success means nothing was written, DeleteEmpty means an
        ''' untouched new row was dropped, WriteDirty means the row was written (and committed in
        ''' instant mode), WriteCanceled means BeforeUpdateRow refused, ErrorOccured means an
        ''' exception was shown, and InstantCommitFailed means the commit returned False.
        ''' </summary>
        Success
        DeleteEmpty
        WriteDirty
        WriteCanceled
        ErrorOccured
        InstantCommitFailed
    End Enum

    ' ****************************************************************************************************************
    ''' <summary>PreChangePosition : used to manage lot of operations depending on the IsDirty value of the last
    ''' record before changing the Curren position </summary>
    ''' 
    ''' <param name="pIsDirty">          = Boolean [in] : whether the current row was modified</param>
    ' ****************************************************************************************************************
    Private Function PreChangePosition(ByVal pIsDirty As Boolean) As PreChangePositionActionEnum
        Try
            'if record is modified then write it
            If gIsUpdatingAllowed And pIsDirty Then
                'Write changes
                If BeforeUpdateRowEventRaiser() Then
                    ' EndEdit comes before CommitRow so the pending edit is in the row when it is
                    ' committed.
                    EndEdit()
                    If gIsInstantCommit Then
                        If CommitRow(CurrentRow, DataOperationsEnum.Update) Then
                            AfterUpdateRowEventRaiser()
                            'Disable undo button for the prevoius row as it is done
                            SetDirty(False)
                        Else
                            ' Returns before SetDirty(False), so the row stays dirty and the Undo
                            ' state is kept for the next try.
                            Return PreChangePositionActionEnum.InstantCommitFailed
                        End If
                    Else
                        AfterUpdateRowEventRaiser()
                    End If
                    PreChangePosition = PreChangePositionActionEnum.WriteDirty
                Else
                    PreChangePosition = PreChangePositionActionEnum.WriteCanceled
                End If
            ElseIf Not pIsDirty And CurrentRow.RowState = DataRowState.Detached Then
                DeleteRow()
                ' Only the Commit button is disabled, since nothing is pending after the empty row
                ' is dropped.
                If gIsInstantCommit Then EnableButtons(TriState.False)
                PreChangePosition = PreChangePositionActionEnum.DeleteEmpty
            Else
                PreChangePosition = PreChangePositionActionEnum.Success
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
            PreChangePosition = PreChangePositionActionEnum.ErrorOccured
        End Try
    End Function

    ' ****************************************************************************************************************
    ''' <summary>EnableButtons : used to enable /disable main oerations buttons[Commit, Delete,Add New,Next,Previous ,Undo Changes,Undo All] 
    ''' relavant to the data status</summary>
    ''' 
    ''' <param name="pCommit">          = TriState [in] : state of the commit button</param>
    ''' <param name="pDelete">          = TriState [in] : state of the delete button</param>
    ''' <param name="pAddNew">          = TriState [in] : state of the add new button</param>
    ''' <param name="pNext">          = TriState [in] : state of the next button</param>
    ''' <param name="pPrevious">          = TriState [in] : state of the previous button</param>
    ''' <param name="pUndo">          = TriState [in] : state of the undo button</param>
    ''' <param name="pUndoAll">          = TriState [in] : state of the undo all button</param>
    ' ****************************************************************************************************************
    Private Sub EnableButtons(Optional ByVal pCommit As TriState = TriState.UseDefault, _
            Optional ByVal pDelete As TriState = TriState.UseDefault, _
            Optional ByVal pAddNew As TriState = TriState.UseDefault, _
            Optional ByVal pNext As TriState = TriState.UseDefault, _
            Optional ByVal pPrevious As TriState = TriState.UseDefault, _
            Optional ByVal pUndo As TriState = TriState.UseDefault, _
            Optional ByVal pUndoAll As TriState = TriState.UseDefault)
        ' TriState.True and TriState.False convert to Boolean True and False. UseDefault leaves
        ' that button as it is, so EnableButtons(TriState.UseDefault, TriState.False) only
        ' disables Delete.
        If pCommit <> TriState.UseDefault Then btnCommit.Enabled = pCommit
        If pDelete <> TriState.UseDefault Then btnDelete.Enabled = pDelete
        If pAddNew <> TriState.UseDefault Then btnNew.Enabled = pAddNew
        If pNext <> TriState.UseDefault Then btnNavNext.Enabled = pNext
        If pPrevious <> TriState.UseDefault Then btnNavBack.Enabled = pPrevious
        If pUndo <> TriState.UseDefault Then btnUndo.Enabled = pUndo
        If pUndoAll <> TriState.UseDefault Then btnUndoAll.Enabled = pUndoAll

    End Sub

    ' ****************************************************************************************************************
    ''' <summary>PositionChanged : used to manage Navigation buttons and  relavant moving after the current position is changed</summary>
    ''' 
    ''' <param name="pPosition">          = Integer [in] : the new position</param>
    ''' <param name="pPositionChangingReason">          = PositionChangingReason [in] : reason of function being called</param>
    ' ****************************************************************************************************************
    Private Function PositionChanged(ByVal pPosition As Integer, ByVal pPositionChangingReason As PositionChangingReason) As System.Data.DataRow

        Dim lRow As DataRow
        Dim lPosition As Integer
        Try
            'Indexing column can be either index
            If gAutoFill <> AutoFillEnum.Instant Then
                ' In instant fetch mode only row 0 is ever read; the wanted record is loaded in
                ' that single row.
                lPosition = pPosition
            Else
                'Always load first row and use AddressOf to reach others as when setting the controls values to extra rows , the binding mechanism is not working 
                lPosition = 0
            End If

            Me.OnNavigating()

            'Assign values to the controls
            lRow = ReadValues(lPosition)

            ' Child grids are not reloaded on Insertion, so a new master row keeps whatever the
            ' grids already hold until the next move.
            If HaveChildTables() And pPositionChangingReason <> PositionChangingReason.Insertion Then ' no need to download data for all rows,but it is just needed on insertion
                'fetch data for the child grids with the respect to the values relating the current master record
                LoadChildrenData(lRow.Item(gKeyColumnName)) 'fixed as it causes problems when trying to have undo for Key Column
            End If

            ''''''We have just read data from the row without any  changes,so disable the Undo Button
            btnUndo.Enabled = False 'Row hasn't been written yet so it couldn't be undone

            'Raise user event telling that the current position have changed
            CurrentEventRaiser()

            ''''''Enabling/Diabling the buttons needs the current position is already stored
            EnableButtonsByPosition(gPosition)


            'Manage data grids combo columns
            ManageChildDataGridsCombos()

            'for anyuser navigating including the new record, it is set false once a fetch to the data has been established
            txtPos.Text = (gPosition + 1)
            lblPosition.Text = (GetRowsCount(False).ToString)
            ' Cleared last, after child loading and the Current event, so changes raised during
            ' those steps don't leave the shown row marked dirty.
            gIsDirty = False

            ' Only Unchanged rows get the neutral background; Added or Modified rows keep the
            ' colour set for their state.
            If Me.CurrentRow.RowState = DataRowState.Unchanged Then SetBackgroundColorByState(DataOperationsEnum.None)
            Return lRow
        Catch ex As Exception
            ' On error the function returns Nothing, and the remaining steps after the failing one
            ' are skipped.
            ErrorMessage(ex, True)
        End Try
    End Function

    ' ****************************************************************************************************************
    ''' <summary>CurrentEventRaiser : raise the current event with details for the cuurent data properties</summary>
    ' ****************************************************************************************************************
    Private Sub CurrentEventRaiser()
        Try
            ' Exceptions thrown by Current handlers are shown and swallowed, so navigation carries
            ' on.
            RaiseEvent Current(Me.CurrentRowView)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ' ****************************************************************************************************************
    ''' <summary>LoadChildrenData : fetch data for the child grids with the respect to the values relating the current master record</summary>
    ''' 
    ''' <param name="pKeyValue">          = Object [in] : key value to be applied</param>
    ' ****************************************************************************************************************
    Private Sub LoadChildrenData(ByVal pKeyValue As Object)
        Try
            'Suspend layout to speedup record binding and avoid blinking
            gContainerForm.SuspendLayout()
            Dim lChild As DataGridBinder
            For Each lChild In Me.gRelatedDataGridBinders
                'Remove previous child data
                lChild.DataTable.Clear()
                'Load new child data
                lChild.LoadData(pKeyValue)
                lChild.SetRelationRequirements(pKeyValue)
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            'Resume Layout
            gContainerForm.ResumeLayout()
        End Try
    End Sub

    ' ****************************************************************************************************************
    ''' <summary>ManageChildDataGridsCombos : manage combo columns for the data grids
    ''' </summary>
    ' ****************************************************************************************************************
    Private Function ManageChildDataGridsCombos() As Boolean
        Try
            Dim lChild As eDataGrid
            For Each lChild In Me.gRelatedDataGrids
                lChild.ManageComboColumns(False, True)
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
#End Region

    ' ****************************************************************************************************************
    ''' <summary>WriteValues : used to write values from the controls to the data row</summary> 
    ''' <param name="pRowView">          = System.Data.DataRowView [in] : Data row view to be written</param>
    ' ****************************************************************************************************************
    Public Function WriteValues(ByVal pRowView As DataRowView) As Boolean
        ' Returns False when the row can't be updated or on error. True only after every control
        ' was written. On an exception, columns written before it keep their new values.
        If Not CanUpdateCurrentRow() Then Return False
        Try
            Dim lEControl As IEControl
            For Each lEControl In gRelatedControls
                pRowView.Item(lEControl.BoundColumnName) = CDBNull(lEControl.Value)
            Next
            WriteValues = True
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ' ****************************************************************************************************************
    ''' <summary>WriteValue : write single control value to the data row: both the single control and the datarowview index are passed </summary>
    ' ****************************************************************************************************************
    Public Sub WriteValue(ByVal pEControl As IEControl)
        If Not CanUpdateCurrentRow() Then Exit Sub
        Try
            gDataView(GetCurrentPos())(pEControl.BoundColumnName) = CDBNull(pEControl.Value)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Writes elements 0 to UBound into the current view row. An empty array has UBound -1 and
    ''' writes nothing, and a Nothing array throws and is only shown as an error.
    ''' </summary>
    Public Sub WriteValue(ByVal pEControls() As IEControl)
        If Not CanUpdateCurrentRow() Then Exit Sub
        Try
            Dim lIndexCount, i As Integer
            lIndexCount = UBound(pEControls)
            For i = 0 To lIndexCount
                gDataView(GetCurrentPos())(pEControls(i).BoundColumnName) = CDBNull(pEControls(i).Value)
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ' ****************************************************************************************************************
    ''' <summary>ReadValues : used to read values from the data row to the controls</summary>
    ''' <param name="pPosition">          = Integer [in] : position/key value to be retreived</param>
    ' ****************************************************************************************************************
    Public Function ReadValues(ByVal pPosition As Integer) As DataRow
        Try
            Dim lDataRow As DataRow
            lDataRow = GetOriginalValues(pPosition)

            'Disable notifications during reading from the data row to the controls to avoid the real time validation during this flow
            gRelatedControlNotificationsEnabled = False
            ' Both flags are set back to True in Finally, so an exception while reading cannot
            ' leave notifications off. They end True even if they were False before the call.
            gRelatedControlsValueChangedNotificationEnabled = False

            Dim lEControl As IEControl
            Dim lControlValue As Object
            For Each lEControl In gRelatedControls
                ' A column named by BoundColumnName that is missing from the row throws. The error
                ' is shown, and controls filled before it keep their new values.
                lControlValue = SharedLibraryData.nz(lDataRow.Item(lEControl.BoundColumnName))
                SetControlValue(lEControl, lControlValue)
            Next
            ' On error the function returns Nothing.
            Return lDataRow
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            'Re-Enable notifications after reading from the data row to the controls 
            gRelatedControlNotificationsEnabled = True
            gRelatedControlsValueChangedNotificationEnabled = True
        End Try
    End Function

    Private Function HaveChildTables() As Boolean

        ' The related binder list must not be Nothing when this is called.
        Return gRelatedDataGridBinders.Count > 0

    End Function

    Private Sub AddEventHandlersOnRelatedGrids()
        Try
            ' A grids list of Nothing is skipped. Each call adds one more Changed handler to every
            ' grid.
            If Not IsNothing(gRelatedDataGrids) Then
                Dim lEDataGrid As eDataGrid
                For Each lEDataGrid In gRelatedDataGrids
                    AddHandler lEDataGrid.Changed, AddressOf OnRelatedDataGridControlChanged
                Next
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub OnRelatedDataGridControlChanged(ByVal sender As IEControl)
        ' Only the first change marks the row dirty. Changes made while ReadValues has
        ' notifications off are ignored.
        If gRelatedControlNotificationsEnabled AndAlso Not gIsDirty Then
            SetDirty(True)
        End If
    End Sub

    ' ****************************************************************************************************************
    ''' <summary>DeleteRow : delete current data row and move to the first row</summary> 
    ' ****************************************************************************************************************
    Public Function DeleteRow() As Boolean
        Dim lRecord As Object
        Dim row As DataRow

        Try
            Dim lIsDeleteAllowed As Boolean
            Dim mDataRowView As System.Data.DataRowView
            mDataRowView = Me.CurrentRowView
            row = mDataRowView.Row
            'if the operation is adding , it is canceled instead of to be deleted
            If row.RowState = DataRowState.Detached Then
                If gPosition > 0 Then gPosition = gPosition - 1
                gRowsCount = Math.Max(gRowsCount - 1, 0)
                mDataRowView.Delete()
                If GetRowsCount(False) > 0 Then
                    EnableNavigationButtons() 'To be generalized
                Else
                    ' When the last row is gone, a fresh new row is added and Delete is disabled,
                    ' so the controls always have a row to bind to.
                    EmptyRelatedControls()
                    AddNewRow(False)
                    EnableButtons(TriState.UseDefault, TriState.False)
                End If
                Return True
            Else
                lIsDeleteAllowed = BeforeDeleteRowEventRaiser(CurrentRowView)
                If Not lIsDeleteAllowed Then Return False
                Dim DataGrid As DataGridBinder
                For Each DataGrid In Me.gRelatedDataGridBinders
                    DataGrid.DeleteData()
                Next

                'First the current row shouuldn't be marked as deleted and hidden if suiitable code is activated after updating the data from this datagridbinder to delete the data in the sql database from there 
                'So delete child data before deleting this row, so if this row failed to be deleted , child values wouldn't exist and once row data is refreshed next time the values missing in this child level will be deleted here
                mDataRowView.Delete()

                If gIsInstantCommit Then
                    If Not CommitRow(row, DataOperationsEnum.Delete) Then
                        ' RejectChanges undoes the Delete mark so the row shows again. Child data
                        ' deleted above is not restored here.
                        row.RejectChanges()
                        Return False
                    Else
                        AfterDeleterRowEventRaiser(row)
                    End If
                Else
                    AfterDeleterRowEventRaiser(row)
                End If

                If GetRowsCount(False) = 0 Then
                    EmptyRelatedControls()
                    EnableButtons(TriState.UseDefault, TriState.False)
                End If

                ' The step back happens only after the delete succeeded. A failed instant commit
                ' returns before this, so position and count stay unchanged.
                If gPosition > 0 Then gPosition = gPosition - 1
                gRowsCount = Math.Max(gRowsCount - 1, 0)

                'In case of instant fetch set the current record values after the delete of the current column
                If gAutoFill = AutoFillEnum.Instant Then
                    'Load values
                    lRecord = GetCurrentIndexValue()
                    'Advance postion value if it is not the first record
                    If gPosition > 0 Then
                        ' In instant fetch mode, a position on the last row reloads with MT_LAST,
                        ' a position above zero reloads with MT_PREVIOUS, and position 0 reloads
                        ' with MT_NEXT.
                        If gPosition = GetRowsCount(False) - 1 Then
                            ManageInstantFetching(MoveToEnum.MT_LAST, lRecord, PositionChangingReason.Deletion)
                        Else
                            ManageInstantFetching(MoveToEnum.MT_PREVIOUS, lRecord, PositionChangingReason.Deletion)
                        End If
                    Else
                        ManageInstantFetching(MoveToEnum.MT_NEXT, lRecord, PositionChangingReason.Deletion)
                    End If
                End If
                'Enable navigation buttons
                If GetRowsCount(False) > 0 Then
                    EnableNavigationButtons() 'To be generalized
                Else
                    AddNewRow(False)
                    EnableButtons(TriState.UseDefault, TriState.False)
                End If
                Return True
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ' ****************************************************************************************************************
    ''' <summary>AfterDeleterRowEventRaiser : used to call all redefined functions for each relevant change</summary> 
    ' ****************************************************************************************************************
    Private Sub AfterDeleterRowEventRaiser(ByVal pDeletedRow As DataRow)
        Try
            ' Exceptions from AfterDeleteRow handlers are shown and swallowed; DeleteRow still
            ' returns True.
            RaiseEvent AfterDeleteRow(pDeletedRow)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub SetSelectStatment()
        Try
            ' Without an OleDb adapter the statement is only stored in gSelectStatment.
            If Not IsNothing(gOleDataAdapter) Then
                gOleDataAdapter.SelectCommand.CommandText = gSelectStatment
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region

#Region "Public Methods"
    Public Function MoveTo(ByVal pMoveTo As MoveToEnum, ByVal pCheckCurrentRow As Boolean, Optional ByVal pRecordNo As Integer = 0) As Boolean
        Try
            ' With no rows outside instant fetch mode, a new row is added when additions are
            ' allowed; otherwise the function exits and returns False.
            If GetRowsCount(False) = 0 And Not (gAutoFill = AutoFillEnum.Instant) Then
                If gIsAdditionAllowed Then
                    AddNewRow(False)
                    EnableButtons(TriState.UseDefault, TriState.False)
                Else
                    Exit Function
                End If
            End If
            Dim lAction As PreChangePositionActionEnum
            Dim lIsDirty As Boolean
            ' pCheckCurrentRow False skips saving or dropping the current row entirely.
            If pCheckCurrentRow Then
                lIsDirty = gIsDirty
                lAction = PreChangePosition(lIsDirty)
            Else
                lIsDirty = False
                lAction = PreChangePositionActionEnum.Success
            End If
            Select Case lAction
                ' A refused or failed save leaves the position where it was, so the dirty row
                ' stays on screen and the caller gets False.
                Case PreChangePositionActionEnum.WriteCanceled, PreChangePositionActionEnum.InstantCommitFailed, PreChangePositionActionEnum.ErrorOccured
                    Return False
                Case PreChangePositionActionEnum.DeleteEmpty
                    ' DeleteRow steps gPosition back when it was above zero while discarding the
                    ' untouched new row, so this moves it forward again before the requested move
                    ' is applied. WriteDirty is not stopped here, so the move still goes ahead.
                    gPosition = gPosition + 1
            End Select
            If gAutoFill = AutoFillEnum.Instant Then
                ' After an empty row was dropped in instant mode, Previous is turned into Last.
                If gIsEmptyRowDeleted And pMoveTo = MoveToEnum.MT_PREVIOUS Then
                    pMoveTo = MoveToEnum.MT_LAST
                    gIsEmptyRowDeleted = False
                End If
                ManageInstantFetching(pMoveTo, GetCurrentIndexValue(), PositionChangingReason.Moving)
                gIsEmptyRowDeleted = False
            End If
            Select Case pMoveTo
                Case MoveToEnum.MT_NEXT
                    If gPosition < GetRowsCount(False) - 1 Then
                        gPosition = gPosition + 1
                    Else
                        ' Next on the last row adds a new row when additions are allowed;
                        ' otherwise the move is refused.
                        If gIsAdditionAllowed Then
                            If Not AddNewRow(True) Then Return False
                        Else
                            Return False
                        End If
                    End If
                Case MoveToEnum.MT_PREVIOUS
                    If gPosition > 0 Then gPosition = gPosition - 1
                Case MoveToEnum.MT_FIRST
                    gPosition = 0
                Case MoveToEnum.MT_LAST
                    gPosition = GetRowsCount(False) - 1
                Case MoveToEnum.MT_RECORD
                    ' Out of range record numbers are clamped: a negative number goes to 0, and 9
                    ' with 5 rows goes to position 4.
                    If pRecordNo < GetRowsCount(False) Then
                        If pRecordNo > -1 Then
                            gPosition = pRecordNo
                        Else
                            gPosition = 0
                        End If
                    Else
                        gPosition = gDataView.Count - 1
                    End If
            End Select
            ' PositionChanged reads the controls and resets the buttons for the new gPosition; its
            ' return value is not used here.
            PositionChanged(gPosition, PositionChangingReason.Moving)
            Return True
        Catch ex As Exception
            ErrorMessage(ex, True)
            ' Any exception shows the error and reports the move as failed.
            Return False
        End Try
    End Function
#End Region
    'End Methods Region ' **********************************************************************************************
#End Region

#Region "Custom Properties"

    ' ****************************************************************************************************************
#Region "~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~>>>>Data Properties<<<~~~~~~~~~~~~~~~~~~~~~~~~~~~~"
    <DefaultValue(GetType(IndexOrderEnum), "Ascending")> _
    Public Property IndexOrder() As IndexOrderEnum
        Get
            Return gIndexOrder
        End Get
        Set(ByVal value As IndexOrderEnum)
            gIndexOrder = value
        End Set
    End Property

    <DefaultValue(GetType(SharedLibraryData.DataTypeConvertionEnum), "tcInt")> _
    Public Property IndexColumnDataType() As SharedLibraryData.DataTypeConvertionEnum
        Get
            Return gIndexColumnDataType
        End Get
        Set(ByVal value As SharedLibraryData.DataTypeConvertionEnum)
            gIndexColumnDataType = value
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property ConvertIndexColumn() As Boolean
        Get
            Return gIsConvertIndexColumn
        End Get
        Set(ByVal value As Boolean)
            gIsConvertIndexColumn = value
        End Set
    End Property

    <DefaultValue(False), Description("True to lock the related controls, false to unlock them")> _
    Public Property IsLocked() As Boolean
        Get
            Return gIsLocked
        End Get
        Set(ByVal value As Boolean)
            gIsLocked = value
            ' The lock is applied to the controls at once, not only stored.
            LockRelatedControls(gIsLocked)
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property AutoValidation() As Boolean
        Get
            Return gAutoValidation
        End Get
        Set(ByVal value As Boolean)
            gAutoValidation = value
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property DisplayErrorIcon() As Boolean
        Get
            Return gDisplayErrorIcon
        End Get
        Set(ByVal value As Boolean)
            gDisplayErrorIcon = value
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property IsContiniousNavigatingAllowed() As Boolean
        Get
            Return gIsContiniousNavigatingAllowed
        End Get
        Set(ByVal value As Boolean)
            gIsContiniousNavigatingAllowed = value
        End Set
    End Property

    <DefaultValue(500), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Property PreNavigatingDelay() As Integer
        Get
            Return gPreNavigatingDownDelay
        End Get
        Set(ByVal value As Integer)
            ' Values under 500 are ignored. At design time a message is shown; at run time they
            ' are dropped with no message.
            If value >= 500 Then
                gPreNavigatingDownDelay = value
                tmrPreMove.Interval = gPreNavigatingDownDelay
            ElseIf Me.DesignMode Then
                MsgBox("PreNavigationDelay musn't be less than 500 ms, not to have repeated navigation commands", MsgBoxStyle.Exclamation, Me.Name)
            End If
        End Set
    End Property

    <DefaultValue(250), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Property InterNavigatingDelay() As Integer
        Get
            Return gInterNavigatingDelay
        End Get
        Set(ByVal value As Integer)
            ' No lower limit here, but the timer rejects intervals below 1, and that throws from
            ' this setter.
            gInterNavigatingDelay = value
            tmrMove.Interval = gInterNavigatingDelay
        End Set
    End Property

    ''' <summary>
    ''' Write-only trigger: the getter always returns False, so setting True runs
    ''' sValidateProperties each time and nothing is saved by the designer.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property ValidateProperties() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            If value Then
                sValidateProperties()
            End If
        End Set
    End Property

    <DefaultValue(250)> _
    Public Property ErrorIconBlinkRate() As Integer
        Get
            ' Kept on the error provider, so the value lives there and not in a field.
            Return epMain.BlinkRate
        End Get
        Set(ByVal value As Integer)
            epMain.BlinkRate = value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String)), _
     Editor("System.Windows.Forms.Design.ListControlStringCollectionEditor, System.Design, Version=1.0.3300.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", "System.Drawing.Design.UITypeEditor,System.Drawing, Version=1.0.3300.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")> _
    Public Property SelectStatment() As String
        Get
            Return gSelectStatment
        End Get
        Set(ByVal value As String)
            gSelectStatment = value
            SetSelectStatment()
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public Property DataTable() As System.Data.DataTable
        Get
            Return gDataTable
        End Get
        Set(ByVal value As System.Data.DataTable)
            gDataTable = value
        End Set
    End Property

    <DefaultValue(CType(Nothing, String))> _
    Public Property WhereClause() As String
        Get
            Return gWhereClause
        End Get
        Set(ByVal value As String)
            gWhereClause = value
            ' Setting the clause applies it at once through SetWhereCluase.
            SetWhereCluase()
        End Set
    End Property

    <DefaultValue(True), Description("Turn it off when you want to do manual initializing (initializing is very important and is normally carried out on the load of the parent form")> _
    Public Property AutoInitialize() As Boolean
        Get
            Return gAutoInitialize
        End Get
        Set(ByVal value As Boolean)
            gAutoInitialize = value
        End Set
    End Property

    Public Property ContainerForm() As System.Windows.Forms.Form
        Get
            Return gContainerForm
        End Get
        Set(ByVal value As System.Windows.Forms.Form)
            gContainerForm = value
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property DislpayCloseMessage() As Boolean
        Get
            Return gDislpayCloseMessage
        End Get
        Set(ByVal value As Boolean)
            gDislpayCloseMessage = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public Property DataView() As System.Data.DataView
        Get
            Return gDataView
        End Get
        Set(ByVal value As System.Data.DataView)
            gDataView = value
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property DisplaySearch() As Boolean
        Get
            Return gDisplaySearch
        End Get
        Set(ByVal value As Boolean)
            gDisplaySearch = value
            ' The search panel is shown or hidden as soon as this is set.
            SetPanelVisible(PanelsEnum.PNL7_Search, gDisplaySearch, Me.DesignMode)
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property DataEntry() As Boolean
        Get
            Return gDataEntry
        End Get
        Set(ByVal value As Boolean)
            gDataEntry = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Private ReadOnly Property CurrentRow() As System.Data.DataRow
        Get
            ' Both current row properties read through GetCurrentPos, not gPosition directly.
            Return GetOriginalValues(GetCurrentPos())
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CurrentRowView() As System.Data.DataRowView
        Get
            Return GetOriginalValuesView(GetCurrentPos())
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property IsDirty() As Boolean
        Get
            ' Read-only; the flag changes through SetDirty and is cleared by PositionChanged.
            Return gIsDirty
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public ReadOnly Property OleDataAdapter() As OleDb.OleDbDataAdapter
        Get
            Return gOleDataAdapter
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public Property OleConnection() As OleDb.OleDbConnection
        Get
            Return gOleConnection
        End Get
        Set(ByVal value As OleDb.OleDbConnection)
            gOleConnection = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SqlConnection() As System.Data.SqlClient.SqlConnection
        Get
            Return gSqlConnection
        End Get
        Set(ByVal value As System.Data.SqlClient.SqlConnection)
            gSqlConnection = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SqlDataAdapter() As System.Data.SqlClient.SqlDataAdapter
        Get
            Return gSqlDataAdapter
        End Get
    End Property

    <DefaultValue(True)> _
    Public Property PerformCloseActions() As Boolean
        Get
            Return gPerformCloseActions
        End Get
        Set(ByVal value As Boolean)
            gPerformCloseActions = value
        End Set
    End Property
#End Region

    'End of Custom Properties Region 
    ' ****************************************************************************************************************
#End Region
End Class 'End of control class
'End of Namespace 
