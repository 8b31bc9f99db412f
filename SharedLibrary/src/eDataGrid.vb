' Extends the Windows Forms DataGrid so that edits to a bound DataTable raise Before and After
' events for each column and row. It can also validate a column value and mark it with an error
' icon, and it lets chosen columns be edited through floating eComboBox controls. SetDataSource
' binds the source, builds a table style with a text or check-box column for each non-GUID column,
' and caches the DataTable and DataView that the handlers share. The table's change handlers use
' gIsRowChangedByUser against re-entry, and gRaiseColumnChangeEvents to stay quiet while the grid
' writes combo values itself. Combo columns are tracked by three SortedLists filled in
' AddComboColumns and read by GetAssociatedCombo, ReadComboValue, WriteComboValue and
' OnComboPreFetch. When IsSerialized is set, Paint draws 1-based row numbers in the row headers,
' at origins found by hit-testing the grid's own layout.
Imports SharedLibraryData
Imports SharedLibraryShared
Imports SharedLibraryAPI
Imports System.Drawing


''' <summary>
''' As an IEControl the grid has no value of its own: Value returns Nothing, IsDirty returns False,
''' IsValid returns Valid and GetCriteria returns an empty string. Its data changes are announced
''' through Changed and the row and column events.
''' </summary>
Public Class eDataGrid
    Inherits System.Windows.Forms.DataGrid
    Implements IEControl

    Private Const cChildCombosNo As Integer = 5
    Private Const cHeaderFieldMargin As Integer = 2
    Private Const cHeaderControlHeightRatio As Single = 1.0F

    ''' <summary>
    ''' Declared WithEvents so that OnDataViewChanged receives ListChanged. SetDataSource replaces
    ''' it with the source's view, and WithEvents moves the handler to the new instance on
    ''' assignment. CurrentRowIndex and selected-row numbers index into this view, so after a sort
    ''' the same number can name a different DataRow.
    ''' </summary>
    Private WithEvents gDataView As DataView

#Region " Events "

    Public Event AfterDeleteRow(ByVal sender As Object, ByVal e As AfterDeleteRowEventArgs)
    Public Event AfterDeleteRows(ByVal sender As Object, ByVal RowsCount As Integer)
    Public Event AfterInitialize(ByVal sender As Object)
    Public Event AfterInsertRow(ByVal sender As Object, ByVal e As AfterInsertRowEventArgs)
    Public Event AfterLoadData(ByVal sender As Object)
    Event AfterSetTableStyle(ByVal sender As Object)
    Event AfterUpdateColumn(ByVal sender As Object, ByVal e As DataColumnPostEventArgs)
    Public Event AfterUpdateRow(ByVal sender As Object, ByVal e As AfterUpdateRowEventArgs)
    ''' <summary>
    ''' ByRef because ManageDeletion reads pDeleteArgs.Cancel back after raising this event. The
    ''' same args variable is reused for every selected row, with Cancel reset to False before each
    ''' raise.
    ''' </summary>
    Event BeforeDeleteRow(ByVal sender As Object, ByRef e As BeforeDeleteRowEventArgs)
    ''' <summary>
    ''' Raised once before any row is touched, with the count of selected rows; a handler that sets
    ''' Cancel stops the whole deletion.
    ''' </summary>
    Public Event BeforeDeleteRows(ByVal sender As Object, ByVal RowsCount As Integer, ByRef Cancel As Boolean)
    Event BeforeDisplayColumnContextMenu(ByVal sender As Object, _
    ByVal pColumnName As String, ByRef Cancel As Boolean)
    Public Event BeforeInitialize(ByVal sender As Object)
    Public Event BeforeInsertRow(ByVal sender As Object, ByVal e As BeforeInsertRowEventArgs)
    Public Event BeforeLoadData(ByVal sender As Object)
    Public Event BeforeSetDataSource(ByVal sender As Object, ByVal pDataSource As Object)
    Public Event BeforeSetTableStyle(ByVal sender As Object, ByVal TableStyle As DataGridTableStyle)
    ''' <summary>
    ''' Handlers may change Cancel, Message, ShowErrorIcon and InvalidationType;
    ''' OnBaseDataTableColumnChanging reads all four back after the raise.
    ''' </summary>
    Public Event BeforeUpdateColumn(ByVal sender As Object, ByRef e As BeforeUpdateColumnEventArgs)
    Public Event BeforeUpdateRow(ByVal sender As Object, ByRef e As BeforeUpdateRowEventArgs)
    ''' <summary>
    ''' Raised through EventChangedRaiser on keystrokes in a cell, on clicks or Space in an editable
    ''' check-box column, on combo commits, on every ListChanged of the view and after a deletion.
    ''' </summary>
    Public Event Changed As IEControl.ChangedEventHandler Implements IEControl.Changed
    Event Current(ByVal CurrentRow As DataRowView)
    ''' <summary>
    ''' Forwarded from dgbMain. ShowDefaultMessage is ByRef, so a handler's choice travels back to
    ''' the binder.
    ''' </summary>
    Public Event DataExceptionOccured(ByVal DataException As Exception, ByVal DataOperation As DataOperationsEnum, ByRef ShowDefaultMessage As Boolean)

    Private Event ValueChanged As IEControl.ValueChangedEventHandler Implements IEControl.ValueChanged
    Private Event AfterUpdate As IEControl.AfterUpdateEventHandler Implements IEControl.AfterUpdate
    Private Event BeforeUpdate As IEControl.BeforeUpdateEventHandler Implements IEControl.BeforeUpdate
#End Region

    ''' <summary>
    ''' Raises the After events once a row change is committed. The Add case looks the added row up
    ''' in the view, because a sorted view puts it at its sorted place, not last.
    ''' </summary>
    Private Sub OnBaseDataTableRowChanged(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
        Try
            Dim ae As SharedLibraryData.AfterUpdateRowEventArgs
            Dim de As SharedLibraryData.AfterDeleteRowEventArgs
            Dim inse As SharedLibraryData.AfterInsertRowEventArgs

            ' The flag keeps edits made inside an After handler from raising After events again:
            ' such an edit fires RowChanged again, which finds the flag set and does nothing. The
            ' flag is shared with OnBaseDataTableColumnChanging, so a column edit made by an After
            ' handler also skips its Before event and validation.
            If Not gIsRowChangedByUser Then
                gIsRowChangedByUser = True
                Try
                    Select Case e.Action
                        Case DataRowAction.Change
                            ae = New SharedLibraryData.AfterUpdateRowEventArgs(e.Row)
                            RaiseEvent AfterUpdateRow(sender, ae)

                        Case DataRowAction.Delete
                            de = New SharedLibraryData.AfterDeleteRowEventArgs(e.Row)
                            RaiseEvent AfterDeleteRow(sender, de)

                        Case DataRowAction.Add
                            ' The loop does not stop at the match. If the added row is not in the
                            ' view, for example because RowFilter hides it, inse stays Nothing and
                            ' AfterInsertRow receives Nothing.
                            For Each pRowView As DataRowView In gDataView
                                If pRowView.Row Is e.Row Then inse = New SharedLibraryData.AfterInsertRowEventArgs(pRowView)
                            Next
                            RaiseEvent AfterInsertRow(sender, inse)

                    End Select
                Finally
                    gIsRowChangedByUser = False
                End Try
            End If

        Catch ex As Exception
            ' Exceptions from the After handlers are reported through ErrorMessage rather than
            ' passed back to the DataTable that raised RowChanged.
            ErrorMessage(ex, True)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the table commits a row. Add raises BeforeInsertRow without reading any cancel
    ''' back. Change raises BeforeUpdateRow and acts on Cancel. Delete does nothing here, because
    ''' deletion is vetted in ManageDeletion through BeforeDeleteRow.
    ''' </summary>
    Private Sub OnBaseDataTableRowChanging(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
        Dim abe As SharedLibraryData.BeforeInsertRowEventArgs
        Dim abue As SharedLibraryData.BeforeUpdateRowEventArgs
        Dim InvalidationMessage As String
        Dim Caption As String

        Select Case e.Action
            Case DataRowAction.Add
                abe = New SharedLibraryData.BeforeInsertRowEventArgs(e.Row)
                RaiseEvent BeforeInsertRow(sender, abe)

            Case DataRowAction.Change
                ' The second argument pre-sets the args' error-icon flag only when the row already
                ' has errors and ShowErrorIconOnRows is on; And on two Booleans is a logical And
                ' that evaluates both sides.
                abue = New SharedLibraryData.BeforeUpdateRowEventArgs(e.Row, e.Row.HasErrors And gShowErrorIconOnRows)
                RaiseEvent BeforeUpdateRow(sender, abue)
                If abue.Cancel Then
                    ' A handler that cancels without a message gets the row wording (pIsColumn
                    ' False). RightToLeft.Yes selects the pIsArabic text for both the message and
                    ' the title.
                    If abue.Message = "" Then
                        InvalidationMessage = _
                        GetInvalidationMessageBoxMessage( _
                        Me.RightToLeft = RightToLeft.Yes, False)
                    Else
                        InvalidationMessage = abue.Message
                    End If


                    Caption = _
                    GetInvalidationMessageBoxTitle( _
                    Me.RightToLeft = RightToLeft.Yes, False)
                    SharedLibraryData.CancelDataOperation(False, True, InvalidationMessage, Caption)
                End If

            Case DataRowAction.Delete

        End Select
    End Sub

    ''' <summary>
    ''' Re-entry guard shared by OnBaseDataTableRowChanged and OnBaseDataTableColumnChanging. Each
    ''' of them sets it for the length of its work and clears it in a Finally.
    ''' </summary>
    Private gIsRowChangedByUser As Boolean
    ''' <summary>
    ''' Set only when the user answers Yes to the invalid-value prompt. The next user move in
    ''' eDataGrid_CurrentCellChanged goes back to gPreviousCell and clears it.
    ''' </summary>
    Private gIsColumnUpdateConceled As Boolean
    ''' <summary>
    ''' Runs after a value is stored. For a combo display column it calls WriteComboValue on the
    ''' view row at CurrentRowIndex, not on e.Row. WriteComboValue clears gRaiseColumnChangeEvents,
    ''' so the writes it makes do not come back here.
    ''' </summary>
    Private Sub OnBaseDataTableColumnChanged(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        If gRaiseColumnChangeEvents Then
            If IsValueIn(e.Column.ColumnName, gComboColumns) Then
                Dim c As eComboBox = GetAssociatedCombo(e.Column.ColumnName)
                WriteComboValue(c, Me.CurrentRowIndex)
            End If

            ' AfterUpdateColumn has no gIsRowChangedByUser check, so column edits made inside row
            ' or column handlers still reach it while gRaiseColumnChangeEvents is set.
            Dim de As New DataColumnPostEventArgs(e.Row, e.Column, e.ProposedValue)
            RaiseEvent AfterUpdateColumn(Me, de)
        End If

    End Sub

    Private Sub OnBaseDataTableColumnChanging(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Only changes that arrive while the guard is clear are vetted. The guard stays set while
        ' BeforeUpdateColumn handlers run and while the message box's loop runs, so column edits
        ' made then are not vetted again.
        If gRaiseColumnChangeEvents And Not gIsRowChangedByUser Then
            gIsRowChangedByUser = True
            Try
                ' Cleared at the start of each vetted change, so only a Yes answer to this
                ' change's prompt can leave it set.
                gIsColumnUpdateConceled = False

                Dim de As BeforeUpdateColumnEventArgs
                Dim InvalidationType As InvalidationTypeEnum
                ' With AutoValidation off every value starts as Valid, but a handler can still
                ' mark it through InvalidationType, Message or Cancel.
                If gAutoValidation Then
                    InvalidationType = GetColumnInvalidationType(e.Row, e.Column)
                Else
                    InvalidationType = InvalidationTypeEnum.Valid
                End If
                ' The last argument starts ShowErrorIcon as True only when the value is not Valid
                ' and ShowErrorIconOnColumns is on.
                de = New BeforeUpdateColumnEventArgs( _
                e.Row, e.Column, e.ProposedValue, InvalidationType, _
                InvalidationType <> InvalidationTypeEnum.Valid And gShowErrorIconOnColumns)

                RaiseEvent BeforeUpdateColumn(Me, de)
                ' With an icon request or a message, SetColumnError records the error on the
                ' column; otherwise the column error is cleared with an empty string. Example: a
                ' handler sets ShowErrorIcon on a Valid value and leaves Message empty, so the
                ' type becomes JustInvalid and an error is still recorded.
                If de.ShowErrorIcon Or de.Message <> "" Then
                    If de.InvalidationType = InvalidationTypeEnum.Valid And _
                    de.Message = "" Then
                        de.InvalidationType = InvalidationTypeEnum.JustInvalid
                    End If
                    SetColumnError(e.Row, e.Column, de.InvalidationType, Me.RightToLeft = RightToLeft.Yes, de.Message)
                ElseIf Not de.ShowErrorIcon Then
                    e.Row.SetColumnError(e.Column, "")
                End If

                ' On Cancel the user sees the message plus the column prompt. Either answer ends
                ' in the Throw below; the exception passes out of the value assignment, so the
                ' DataTable does not store the proposed value.
                If de.Cancel Then

                    Dim InvalidationMessage As String
                    If de.Message = "" Then
                        InvalidationMessage = GetInvalidationMessageBoxMessage(Me.RightToLeft = RightToLeft.Yes, True)
                    Else
                        InvalidationMessage = de.Message
                    End If


                    Dim Prompt As String
                    Prompt = GetInvalidationMessageBoxPrompt(Me.RightToLeft = RightToLeft.Yes, True)

                    Dim Caption As String
                    Caption = GetInvalidationMessageBoxTitle(Me.RightToLeft = RightToLeft.Yes, True)

                    InvalidationMessage = _
                    InvalidationMessage & Microsoft.VisualBasic.vbCrLf & _
                    Prompt

                    Dim pResponse As DialogResult
                    ' RightAlign and RtlReading are passed in both languages. Button1 (Yes) is the
                    ' default, and Yes answers the correct-the-value prompt.
                    pResponse = MessageBox.Show(InvalidationMessage, Caption, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, _
                    MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)

                    ' Yes asks to correct the value, so the grid goes back to the rejected cell on
                    ' the next move. No still loses the value, and the cursor stays where the user
                    ' moved it.
                    If pResponse = DialogResult.Yes Then
                        gIsColumnUpdateConceled = True
                    End If

                    ' Finally clears the guard after the throw. If it stayed set, every later column
                    ' and row event would be skipped.
                    Throw New Exception
                End If
            Finally
                gIsRowChangedByUser = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Backs DataBinder. The setter passes both the old binder still held here and the new one to
    ''' ManageControlRegisteration, for the grid and for dgbMain, which is why the field is assigned
    ''' only after both calls.
    ''' </summary>
    Private gDataBinder As DataBinder
    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Property DataBinder() As DataBinder Implements IEControl.DataBinder
        Get
            Return gDataBinder
        End Get
        Set(ByVal Value As DataBinder)
            ManageControlRegisteration(Me, gDataBinder, Value)
            ManageControlRegisteration(Me.dgbMain, gDataBinder, Value)

            gDataBinder = Value

            EventDataBinderChangedRaiser()
        End Set
    End Property

    ''' <summary>
    ''' Parallel to gComboColumns and gKeyColumns: index i pairs combo i with display column i and
    ''' key column i. AddComboColumns and FillComboColumns walk all three from 0 to
    ''' gChildCombosCount - 1.
    ''' </summary>
    Private gChildCombos As eComboBox()
    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Property ChildCombos() As eComboBox()
        Get
            Return gChildCombos
        End Get
        Set(ByVal Value As eComboBox())
            gChildCombos = Value
        End Set
    End Property

    Friend Event DataBinderChanged(ByVal sendre As Object)
    Private Sub EventDataBinderChangedRaiser()
        Try
            RaiseEvent DataBinderChanged(Me)
        Catch er As Exception
            ErrorMessage(er, True)
        End Try

    End Sub

    ''' <summary>
    ''' Display-column names, one for each child combo. A column missing from the DataTable is added
    ''' by AddComboColumns from the combo's DisplayMember.
    ''' </summary>
    Private gComboColumns As String()
    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Property ComboColumns() As String()
        Get
            Return gComboColumns
        End Get
        Set(ByVal Value As String())
            gComboColumns = Value
        End Set
    End Property

    ''' <summary>
    ''' Key-column names, one for each child combo. The combo's Value is written to this column and
    ''' read from it.
    ''' </summary>
    Private gKeyColumns As String()
    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Property KeyColumns() As String()
        Get
            Return gKeyColumns
        End Get
        Set(ByVal Value As String())
            gKeyColumns = Value
        End Set
    End Property

    ''' <summary>
    ''' Display column name to its combo. GetAssociatedCombo looks combos up here, and a SortedList
    ''' returns Nothing for a name that is not a key, so a column without a combo gives Nothing.
    ''' </summary>
    Private gValueColumn_Combo As SortedList
    ''' <summary>
    ''' Display column name to key column name; ReadComboValue uses it to find which column holds
    ''' the combo's value for a row.
    ''' </summary>
    Private gValueColumn_KeyColumn As SortedList
    ''' <summary>
    ''' Key column name to combo. WriteComboValue and OnComboPreFetch search it backwards with
    ''' IndexOfValue(combo) and then GetKey to find a combo's key column.
    ''' </summary>
    Private gKeyColumn_Combo As SortedList

    ''' <summary>
    ''' The combo for the current cell, or Nothing. The text box key handlers do combo work only
    ''' while it is set.
    ''' </summary>
    Private gCurrentComboBox As eComboBox
    ''' <summary>
    ''' The cell that was current before the last move. It is updated at the end of
    ''' eDataGrid_CurrentCellChanged, so during that handler it still names the cell being left.
    ''' </summary>
    Private gPreviousCell As DataGridCell
    ''' <summary>
    ''' Set False by Back and Delete so that removing characters is not undone at once by the
    ''' autocomplete in OnDataGridTextBoxKeyUp.
    ''' </summary>
    Private gComboFindingAllowed As Boolean
    Private gPreviousTextBox As DataGridTextBox
    Private gCurrentTextBox As DataGridTextBox
    Private gIsCurrentTextBoxEdited As Boolean
    Private gTableStyle As DataGridTableStyle

    ''' <summary>
    ''' Pairs a KeyDown with the following KeyUp in the cell's text box. A KeyUp whose KeyDown went
    ''' elsewhere, such as the key that moved focus in, does not count as an edit.
    ''' </summary>
    Private gKeyPressedPreviously As Boolean
    Private gRaiseChangedEvent As Boolean
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False)> _
    Property RaiseChangedEvent() As Boolean Implements IEControl.RaiseChangedEvent
        Get
            Return gRaiseChangedEvent
        End Get
        Set(ByVal Value As Boolean)
            gRaiseChangedEvent = Value
        End Set
    End Property

    Private gBoundColumnName As String
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False)> _
    Property BoundColumnName() As String Implements IEControl.BoundColumnName
        Get
            Return gBoundColumnName
        End Get
        Set(ByVal Value As String)
            gBoundColumnName = Value
        End Set
    End Property

    Private gIsCellDirty As Boolean
    ' True outside MoveToCell, so a move by the user (a click, the arrow keys) runs CurrentCellChanged's
    ' block and the selected row follows it.
    Public gIsCurrentCellExplicitlyChanged As Boolean = True

    Private gIsComboInTheCell As Boolean

    ''' <summary>
    ''' Cached by SetDataSource. The change handlers are attached to this table, and combo columns
    ''' and default values are written to it.
    ''' </summary>
    Private gDataTable As DataTable
    Private gPreviousValue As Object

    Private gOriginalWndProc As Integer

    ''' <summary>
    ''' Set while OnDataViewChanged reloads a row with LoadDataRow, so the ListChanged events that
    ''' the reload causes are ignored.
    ''' </summary>
    Private gIsDataRowChangedByCode As Boolean

    ''' <summary>
    ''' Read only by ManageDeletion, which shows a message for each row whose deletion a
    ''' BeforeDeleteRow handler cancelled.
    ''' </summary>
    Private gShowMessageWhenInvalid As Boolean
    <System.ComponentModel.DefaultValue(False)> _
    Property ShowMessageWhenInvalid() As Boolean
        Get
            Return gShowMessageWhenInvalid
        End Get
        Set(ByVal Value As Boolean)
            gShowMessageWhenInvalid = Value
        End Set
    End Property

    Private gRejectLastChange As Boolean
    Private gReturnToRejectedRow As Boolean
    <System.ComponentModel.DefaultValue(False)> _
    Property ReturnToRejectedRow() As Boolean
        Get
            Return gReturnToRejectedRow
        End Get
        Set(ByVal Value As Boolean)
            gReturnToRejectedRow = Value
        End Set
    End Property

    ''' <summary>
    ''' The DBR properties hold nothing themselves; each reads and writes the member of the same
    ''' name on dgbMain, the DataGridBinder that GridBinder exposes.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)> _
    Property DBRReadOnly() As Boolean
        Get
            Return Me.dgbMain.ReadOnly
        End Get
        Set(ByVal Value As Boolean)
            Me.dgbMain.ReadOnly = Value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Property DBRBasicSelectStatment() As String
        Get
            Return Me.dgbMain.BasicSelectStatment
        End Get
        Set(ByVal Value As String)
            Me.dgbMain.BasicSelectStatment = Value
        End Set
    End Property

    Private gReturnToRejectedColumn As Boolean
    <System.ComponentModel.DefaultValue(False)> _
    Property ReturnToRejectedColumn() As Boolean
        Get
            Return gReturnToRejectedColumn
        End Get
        Set(ByVal Value As Boolean)
            gReturnToRejectedColumn = Value
        End Set
    End Property


    ''' <summary>
    ''' When False, SetDataSource calls BeginLoadData on the table. ParentForm_Load passes this
    ''' value to EnableDataSourceConstraints, where True calls EndLoadData.
    ''' </summary>
    Private gEnableBaseTableConstraints As Boolean
    <System.ComponentModel.DefaultValue(False)> _
    Property EnableBaseTableConstraints() As Boolean
        Get
            Return gEnableBaseTableConstraints
        End Get
        Set(ByVal Value As Boolean)
            gEnableBaseTableConstraints = Value
        End Set
    End Property

    Private gRaiseDataEvents As Boolean
    <System.ComponentModel.DefaultValue(True)> _
    Property RaiseDataEvents() As Boolean
        Get
            Return gRaiseDataEvents
        End Get
        Set(ByVal Value As Boolean)
            gRaiseDataEvents = Value
        End Set
    End Property

    Private gChangedRow As DataRow
    Private gBaseTableConstraints As Array


    ''' <summary>
    ''' Decides the starting ShowErrorIcon for a value that fails validation; a BeforeUpdateColumn
    ''' handler can still override it.
    ''' </summary>
    Private gShowErrorIconOnColumns As Boolean
    <System.ComponentModel.DefaultValue(True)> _
    Property ShowErrorIconOnColumns() As Boolean
        Get
            Return gShowErrorIconOnColumns
        End Get
        Set(ByVal Value As Boolean)
            gShowErrorIconOnColumns = Value
        End Set
    End Property

    ''' <summary>
    ''' Combined with the row's HasErrors to start the error-icon flag of the BeforeUpdateRow args.
    ''' </summary>
    Private gShowErrorIconOnRows As Boolean
    <System.ComponentModel.DefaultValue(True)> _
    Property ShowErrorIconOnRows() As Boolean
        Get
            Return gShowErrorIconOnRows
        End Get
        Set(ByVal Value As Boolean)
            gShowErrorIconOnRows = Value
        End Set
    End Property

    ''' <summary>
    ''' When False, ManageDeletion returns at once, so the Delete key removes nothing and no delete
    ''' events are raised.
    ''' </summary>
    Private gDeleteAllowed As Boolean
    <System.ComponentModel.DefaultValue(True)> _
    Property DeleteAllowed() As Boolean
        Get
            Return gDeleteAllowed
        End Get
        Set(ByVal Value As Boolean)
            gDeleteAllowed = Value
        End Set
    End Property

    ''' <summary>
    ''' When False, GetColumnInvalidationType is skipped and each proposed value starts as Valid.
    ''' </summary>
    Private gAutoValidation As Boolean
    <System.ComponentModel.DefaultValue(True)> _
    Property AutoValidation() As Boolean
        Get
            Return gAutoValidation
        End Get
        Set(ByVal Value As Boolean)
            gAutoValidation = Value
        End Set
    End Property


    ''' <summary>
    ''' gResizingColumn is set by a left press that hits the caption area and cleared by the next
    ''' double-click, which repaints a right-to-left grid.
    ''' </summary>
    Private gIsHeaderControlEnterExplicitly As Boolean
    Private gResizingColumn As Boolean
    Private gResizedColumnIndex As Integer

    Private gCriteriaColumnName As String
    <System.ComponentModel.BrowsableAttribute(False), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Property CriteriaColumnName() As String Implements IEControl.CriteriaColumnName
        Get
            Return gCriteriaColumnName
        End Get
        Set(ByVal Value As String)
            gCriteriaColumnName = Value
        End Set
    End Property

    Private gCriteriaOperator As SharedLibraryData.ComparisonOperatorWithWildCardsEnum
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False)> _
    Property CriteriaOperator() As SharedLibraryData.ComparisonOperatorWithWildCardsEnum Implements IEControl.CriteriaOperator
        Get
            Return gCriteriaOperator
        End Get
        Set(ByVal Value As SharedLibraryData.ComparisonOperatorWithWildCardsEnum)
            gCriteriaOperator = Value
        End Set
    End Property

    Private gCriteriaColumnDataType As SharedLibraryShared.DataTypeEnum
    <System.ComponentModel.BrowsableAttribute(False), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Property CriteriaColumnDataType() As SharedLibraryShared.DataTypeEnum Implements IEControl.CriteriaColumnDataType
        Get
            Return gCriteriaColumnDataType
        End Get
        Set(ByVal Value As SharedLibraryShared.DataTypeEnum)
            gCriteriaColumnDataType = Value
        End Set
    End Property

    Private gQueryManager As QueryManager
    <System.ComponentModel.BrowsableAttribute(False), _
    System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property QueryManager() As QueryManager Implements IEControl.QueryManager
        Get
            Return gQueryManager
        End Get
        Set(ByVal Value As QueryManager)
            gQueryManager = Value
        End Set
    End Property

    Private gCriteriaType As SharedLibraryData.CriteriaTypeEnum
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.BrowsableAttribute(False)> _
    Property CriteriaType() As SharedLibraryData.CriteriaTypeEnum Implements IEControl.CriteriaType
        Get
            Return gCriteriaType
        End Get
        Set(ByVal Value As SharedLibraryData.CriteriaTypeEnum)
            gCriteriaType = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning installs the style at once through SetTableStyle. SetDataSource assigns through
    ''' this property, so the style raised in BeforeSetTableStyle, including any changes made by a
    ''' handler, is the one installed.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(Object), ""), _
    System.ComponentModel.BrowsableAttribute(False)> _
    Property TableStyle() As DataGridTableStyle
        Get
            Return gTableStyle
        End Get
        Set(ByVal value As DataGridTableStyle)
            gTableStyle = value

            SetTableStyle()
        End Set
    End Property

    ''' <summary>
    ''' Mono's grid adds a style of its own for a new data source, so the generated style goes in
    ''' through SetTableStyle(pTableStyle), which clears the styles first.
    ''' </summary>
    Private Sub SetTableStyle()
        SetTableStyle(gTableStyle)
    End Sub

    Private gCriteriaImageList As ImageList
    <System.ComponentModel.BrowsableAttribute(False)> _
    Property CriteriaImageList() As ImageList
        Get
            Return gCriteriaImageList
        End Get
        Set(ByVal Value As ImageList)
            gCriteriaImageList = Value
        End Set
    End Property

    ''' <summary>
    ''' Turns row-number painting in eDataGrid_Paint on and off.
    ''' </summary>
    Private gIsSerialized As Boolean
    <System.ComponentModel.DefaultValue(True)> _
    Public Property IsSerialized() As Boolean
        Get
            Return gIsSerialized
        End Get
        Set(ByVal value As Boolean)
            gIsSerialized = value
        End Set
    End Property


    ''' <summary>
    ''' Shared, so one value serves every eDataGrid in the process; setting it on one grid sets it
    ''' for all.
    ''' </summary>
    Private Shared gRowHeaderNumbersColor As Color = Color.Black
    Property RowHeaderNumbersColor() As Color
        Get
            Return gRowHeaderNumbersColor
        End Get
        Set(ByVal Value As Color)
            gRowHeaderNumbersColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Shared like the color: changing the font through one grid changes the row numbers of every
    ''' grid.
    ''' </summary>
    Private Shared gRowHeaderNumbersFont As Font = New Font("Arial", 9)
    Property RowHaederNumbersFont() As Font
        Get
            Return gRowHeaderNumbersFont
        End Get
        Set(ByVal Value As Font)
            gRowHeaderNumbersFont = Value
        End Set
    End Property

    Private Shared gRowHeaderBrush As SolidBrush = New SolidBrush(gRowHeaderNumbersColor)

    ''' <summary>
    ''' Passed to EnableEventsOnBaseDataTable when SetDataSource binds a new source.
    ''' </summary>
    Private gDataEventsEnabled As Boolean
    <System.ComponentModel.DefaultValue(True)> _
    Property DataEventsEnabled() As Boolean
        Get
            Return gDataEventsEnabled
        End Get
        Set(ByVal Value As Boolean)
            gDataEventsEnabled = Value
        End Set
    End Property


    <System.ComponentModel.BrowsableAttribute(False), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.EditorBrowsableAttribute( _
    System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property Value() As Object Implements IEControl.Value
        Get
            Return Nothing
        End Get
        Set(ByVal newValue As Object)

        End Set
    End Property

    ''' <summary>
    ''' The DataGridBinder child that loads the data; its events are forwarded as this grid's own
    ''' events.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> _
    ReadOnly Property GridBinder() As DataGridBinder
        Get
            Return Me.dgbMain
        End Get
    End Property

    ''' <summary>
    ''' The setter applies the value right away by showing or hiding dgbMain.
    ''' </summary>
    Private gDisplayDataBinder As Boolean
    <System.ComponentModel.DefaultValue(False)> _
    Property DisplayDataBinder() As Boolean
        Set(ByVal Value As Boolean)
            gDisplayDataBinder = Value

            ManageDataBinderDisplaying()

        End Set
        Get
            Return gDisplayDataBinder
        End Get
    End Property
    Private Sub ManageDataBinderDisplaying()
        Try
            Me.dgbMain.Visible = gDisplayDataBinder
        Catch er As Exception
            ErrorMessage(er, True)
        End Try
    End Sub

    ''' <summary>
    ''' The setter resizes the combo arrays, but only in design mode; at run time the value only
    ''' bounds the loops in AddComboColumns and FillComboColumns.
    ''' </summary>
    Private gChildCombosCount As Integer
    <System.ComponentModel.EditorBrowsableAttribute( _
    System.ComponentModel.EditorBrowsableState.Never), _
    System.ComponentModel.Description( _
    "Write here the number of Combos that you want to use in the DataGrid"), _
    System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.All)> _
    Property ChildCombosCount() As Integer
        Get
            Return gChildCombosCount
        End Get
        Set(ByVal Value As Integer)
            gChildCombosCount = Value

            SetChildCombosCount()
        End Set
    End Property

    Private Sub SetChildCombosCount()
        Try
            If DesignMode And gChildCombosCount > 0 Then
                ' Preserve keeps the existing entries below the new count. Going from 4 to 2 keeps
                ' indexes 0 and 1 of all three arrays and drops the rest.
                ReDim Preserve gChildCombos(gChildCombosCount - 1), gComboColumns(gChildCombosCount - 1), gKeyColumns(gChildCombosCount - 1)
                Dim pValueColumn_combo As SortedList = New SortedList(gChildCombosCount - 1)
                Dim pValueColumn_Keycolumn As SortedList = New SortedList(gChildCombosCount - 1)
                Dim pKeyColumn_Combo As SortedList = New SortedList(gChildCombosCount - 1)
                Dim pUpperBound As Integer = Math.Min(5, gChildCombosCount - 1)
                Dim h As Integer
                For h = 0 To pUpperBound
                    pValueColumn_combo.Item(h) = _
                    gValueColumn_Combo.Item(h)
                    pValueColumn_Keycolumn.Item(h) = _
                    gValueColumn_KeyColumn.Item(h)
                    pKeyColumn_Combo.Item(h) = _
                    gKeyColumn_Combo.Item(h)
                Next

                gValueColumn_Combo = pValueColumn_combo

                gValueColumn_KeyColumn = pValueColumn_Keycolumn

                gKeyColumn_Combo = pKeyColumn_Combo
            End If

        Catch er As Exception
            ErrorMessage(er, True)
        End Try
    End Sub

    ''' <summary>
    ''' The counts differ when a filter hides rows or a pending new row sits in the view. Setting
    ''' the filter to the always-false "1=2" and then clearing it makes the view rebuild from the
    ''' table. Any RowFilter set before is gone afterwards.
    ''' </summary>
    Public Sub RefreshData()
        If Me.GridBinder.DataTable.Rows.Count <> Me.GridBinder.DataView.Count Then
            Me.GridBinder.DataView.RowFilter = "1=2"
            Me.GridBinder.DataView.RowFilter = Nothing
        End If
    End Sub

    Private Sub eDataGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.CurrentCellChanged
        Try
            Dim CellEditable As Boolean

            ' Runs only for moves made by the user: MoveToCell clears the flag while it sets
            ' CurrentCell, so going back after a rejected value does not run this block again.
            If gIsCurrentCellExplicitlyChanged Then
                Dim drv As DataRowView
                drv = Me.gDataView.Item(Me.CurrentRowIndex)

                ' Key handlers move to the new column's edit box first, so keystrokes in the new
                ' cell drive its combo. ManageCombos then places that combo and its button over
                ' the cell.
                AddEventHandlersOnTextBox()

                ManageCombos(Me.CurrentCell.RowNumber, Me.CurrentCell.ColumnNumber)

                If CellEditable Then gIsCellDirty = False
                gIsComboInTheCell = False
                gIsComboFetchingDone = False

                ' gPreviousCell still names the cell where the rejected value was typed, because
                ' it is updated only after this block. The first user move after a Yes answer is
                ' therefore turned back into that cell.
                If gIsColumnUpdateConceled Then
                    MoveToCell(gPreviousCell)
                    gIsColumnUpdateConceled = False
                End If

                ManageMonoSelection()
                ' Mono's grid clears the selection after an arrow key's move, so the row is selected again then.
                Me.BeginInvoke(New MethodInvoker(AddressOf ManageMonoSelection))
            End If


        Catch ex As Exception
        End Try


        ' Recorded after every change of cell, including changes made through MoveToCell.
        ' eDataGrid_Enter calls this handler too, so entering the grid records the cell as well.
        Try
            gPreviousCell.RowNumber = Me.CurrentCell.RowNumber
            gPreviousCell.ColumnNumber = Me.CurrentCell.ColumnNumber
            gPreviousValue = Me.Item(Me.CurrentCell)

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Sub

    Private gMonoSelection As Boolean
    Private gPreviousSelectedRow As Integer
    ''' <summary>
    ''' With row headers hidden the grid shows no row marker, so the current row is kept selected.
    ''' Example: going from row 3 to row 5 unselects 3 and selects 5; staying on 5 selects it again.
    ''' The Finally records the row even when selecting fails.
    ''' </summary>
    Private Sub ManageMonoSelection()

        Try
            If Not Me.RowHeadersVisible Then

                If gPreviousSelectedRow = Me.CurrentRowIndex Then
                    Me.Select(Me.CurrentRowIndex)
                    Return
                End If

                Me.UnSelect(gPreviousSelectedRow)
                Me.Select(Me.CurrentRowIndex)
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            gPreviousSelectedRow = Me.CurrentRowIndex
        End Try

    End Sub

    Private gIsComboFetchingDone As Boolean

    ''' <summary>
    ''' Only the left button toggles the drop-down; OnComboButtonPressed opens a closed list and
    ''' closes an open one.
    ''' </summary>
    Private Sub btnComboButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnComboButton.MouseDown
        If (e.Button = MouseButtons.Left) Then
            OnComboButtonPressed()
        End If

    End Sub

    ''' <summary>
    ''' Looks only at the last view item, where a row being added sits; a row that is both IsNew and
    ''' IsEdit has been added but not yet ended.
    ''' </summary>
    Private Sub PrepareNewRow()
        Try
            Dim r As DataRowView = Me.gDataView.Item(gDataView.Count - 1)
            If r.IsNew And r.IsEdit Then
                PrepareNewRow(r.Row)
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Assigns a new Guid only when ID is void, so a value already set by a handler or a default is
    ''' kept. The row's table must have a column named ID; without one the indexer throws to the
    ''' caller's Catch.
    ''' </summary>
    Private Sub PrepareNewRow(ByVal pRow As DataRow)
        If IsVoid(pRow("ID")) Then
            pRow("ID") = System.Guid.NewGuid()
        End If

    End Sub

    ''' <summary>
    ''' Uses the first primary-key column rather than a fixed ID column. A table without a primary
    ''' key makes PrimaryKey(0) throw, and the error is reported.
    ''' </summary>
    Private Sub ManageInsertionNewRow(ByVal pCurrentCell As DataGridCell, ByVal pPreviousCell As DataGridCell)
        Try
            If Me.CurrentRowIndex = Me.gDataView.Count - 1 AndAlso Me.gDataView.Item(Me.CurrentRowIndex).IsNew Then
                Dim drv As DataRowView
                drv = Me.gDataView.Item(pCurrentCell.RowNumber)
                Dim ColumnName As String = gDataTable.PrimaryKey(0).ColumnName

                If IsVoid(drv(ColumnName)) Then
                    drv(ColumnName) = System.Guid.NewGuid()
                End If
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub


    ''' <summary>
    ''' RemoveHandler does nothing when the handler is not attached, so removing before adding keeps
    ''' exactly one Load handler however often the parent changes.
    ''' </summary>
    Private Sub eDataGrid_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        Dim f As System.Windows.Forms.Form
        f = Me.FindForm()
        If Not IsNothing(f) Then
            RemoveHandler f.Load, AddressOf ParentForm_Load
            AddHandler f.Load, AddressOf ParentForm_Load
        End If
    End Sub

    ''' <summary>
    ''' Applied when the form loads, so with EnableBaseTableConstraints on, EndLoadData follows any
    ''' earlier BeginLoadData on the source table.
    ''' </summary>
    Private Sub ParentForm_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        EnableDataSourceConstraints(gEnableBaseTableConstraints)
    End Sub

    ''' <summary>
    ''' Closes an open list and hides the cell button, so neither stays on screen once focus has
    ''' left the grid.
    ''' </summary>
    Private Sub eDataGrid_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        If Not IsNothing(gCurrentComboBox) AndAlso gCurrentComboBox.DroppedDown Then
            gCurrentComboBox.DroppedDown = False
        End If
        Me.btnComboButton.Visible = False
    End Sub

    Private Sub eDataGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown

        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim pHitInfo As DataGrid.HitTestInfo
                pHitInfo = HitTest(e.X, e.Y)

                ' The combo button belongs to a cell, so a press anywhere else hides it.
                If pHitInfo.Type <> HitTestType.Cell Then
                    Me.btnComboButton.Visible = False

                    If pHitInfo.Type = HitTestType.Caption Then
                        gResizingColumn = True
                        gResizedColumnIndex = pHitInfo.Column
                    End If

                Else
                    Dim pGridColumnStyle As DataGridColumnStyle

                    ' A check box toggles without passing through the text box key handlers, so a
                    ' click on an editable Boolean column raises Changed here.
                    pGridColumnStyle = gTableStyle.GridColumnStyles.Item(pHitInfo.Column)
                    If TypeOf pGridColumnStyle Is DataGridBoolColumn AndAlso Not pGridColumnStyle.ReadOnly Then
                        EventChangedRaiser()
                    End If

                    ' Returns Nothing for columns without a combo, so the button appears only over
                    ' combo columns. gIsComboInTheCell is set for any cell hit.
                    If Not IsNothing(GetAssociatedCombo(pHitInfo.Column)) Then
                        Me.btnComboButton.Visible = True
                    End If
                    gIsComboInTheCell = True
                End If

                ' Sorting from a header reorders the view, so the remembered row number would name
                ' another row; the previous cell is reset to the first cell. And binds tighter
                ' than AndAlso, so the view's count is checked last.
                If pHitInfo.Type = HitTestType.ColumnHeader And _
                Me.AllowSorting AndAlso Me.gDataView.Count > 0 Then
                    gPreviousCell.RowNumber = 0
                    gPreviousCell.ColumnNumber = 0
                    gPreviousValue = Me.Item(0, 0)
                End If
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Protected Sub OnBeforeSetDataSource(ByVal pDataSource As Object)
        Try
            RaiseEvent BeforeSetDataSource(Me, pDataSource)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Public Sub SetDataSource(ByVal pDataSource As Object)
        Try
            ' A Nothing source returns before anything changes, so the grid keeps its current
            ' source, style and handlers.
            If IsNothing(pDataSource) Then Exit Sub

            OnBeforeSetDataSource(pDataSource)

            ' DataSource is set first because GetDataTable and GenerateTableStyle read it.
            ' BeforeSetTableStyle then lets handlers hide or caption columns before the style is
            ' installed through the TableStyle property.
            Me.DataSource = pDataSource
            gDataTable = SharedLibraryData.GetDataTable(Me.DataSource)
            gTableStyle = GenerateTableStyle(Me.DataSource)
            RaiseEvent BeforeSetTableStyle(Me, gTableStyle)
            TableStyle = gTableStyle
            OnAfterSetTableStyle()
            EnableEventsOnBaseDataTable(gDataEventsEnabled)

            gRaiseDataEvents = False
            gDataView = SharedLibraryData.GetDataView(Me.DataSource)
            ' The view refuses deletes, so rows are removed only through ManageDeletion, which
            ' calls DataRow.Delete directly after raising its events.
            gDataView.AllowDelete = False

            If Not gEnableBaseTableConstraints Then
                gDataTable.BeginLoadData()
            End If

            If Not IsNothing(gDataTable) Then
                EnableEventsOnBaseDataTable(True)
            End If
            EnableEventsOnBaseDataTable(False)

            gRaiseDataEvents = True
            ' The painting origins are hit-tested against the grid's laid-out caption and headers,
            ' so they are computed after the new style is installed.
            InitializePaintingVariables()

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub


    ''' <summary>
    ''' Entering the grid does not change the current cell, so the handler is called directly to
    ''' attach the text box handlers and place the combo for the current cell.
    ''' </summary>
    Private Sub eDataGrid_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        Try
            eDataGrid_CurrentCellChanged(Me, Nothing)

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' KeyDown of the grid itself: Space over a Boolean column raises Changed because the check box
    ''' toggles, and Delete runs ManageDeletion on the selected rows.
    ''' </summary>
    Private Sub eDataGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Dim pGridColumnStyle As DataGridColumnStyle

        Select Case e.KeyCode
            Case Keys.Space
                pGridColumnStyle = gTableStyle.GridColumnStyles.Item(Me.CurrentCell.ColumnNumber)
                If TypeOf pGridColumnStyle Is DataGridBoolColumn Then
                    EventChangedRaiser()
                End If
            Case Keys.Delete
                ManageDeletion()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Only a right-button release over a column header opens the sort menu, at the mouse position.
    ''' </summary>
    Private Sub eDataGrid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Dim pHitInfo As DataGrid.HitTestInfo
        pHitInfo = HitTest(e.X, e.Y)


        If e.Button = Windows.Forms.MouseButtons.Right AndAlso pHitInfo.Type = HitTestType.ColumnHeader Then
            ManageColumnHeadersMenu(e.X, e.Y)
        End If
    End Sub

    Private Function ManageDataEvents(ByVal pPreviousCell As DataGridCell, ByVal pCurrentCell As DataGridCell) As Boolean


    End Function

    Private gIsPendingRow As Boolean
    Private gIsRowChanged As Boolean
    Private gIsPendingColumn As Boolean
    Public RaiseValidation As Boolean

    Private Sub eDataGrid_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        If Me.RaiseValidation And (gIsPendingRow Or gIsPendingColumn) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Invalidate(False) repaints the grid without its child controls, once, after a caption press
    ''' is followed by a double-click in a right-to-left grid.
    ''' </summary>
    Private Sub eDataGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        If gResizingColumn Then
            gResizingColumn = False
            If Me.RightToLeft = RightToLeft.Yes Then
                Me.Invalidate(False)
            End If

        End If

    End Sub

    Private Sub eDataGrid_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try

            Dim pTopRow, i1, pLastVisibleRow As Integer

            If gIsSerialized Then
                pTopRow = GetTopRow()

                If pTopRow > -1 Then
                    ' Example: top row 10 and VisibleRowCount 12 give 22. In an editable grid the
                    ' limit drops to 21 unless the current row is 21, so rows 10 to 20 are
                    ' numbered, or 10 to 21 when row 21 is current.
                    pLastVisibleRow = pTopRow + Me.VisibleRowCount
                    If Not Me.ReadOnly Then
                        pLastVisibleRow = CInt(IIf(Me.CurrentRowIndex = pLastVisibleRow - 1, pLastVisibleRow, _
                        pLastVisibleRow - 1))
                    End If

                    For i1 = pTopRow To pLastVisibleRow - 1
                        DrawRowHeaders(i1, e)
                    Next

                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try


    End Sub

    ''' <summary>
    ''' Empty arguments fall back to the built-in row wording, in the pIsArabic text or in English.
    ''' The result comes from a Yes/No/Cancel MsgBox, and the right-to-left flags are added only for
    ''' pIsArabic.
    ''' </summary>
    Private Function ShowInvalidationMessage(ByVal pIsArabic As Boolean, _
    Optional ByVal pMessage As String = "", Optional ByVal pPrompt As String = "", _
    Optional ByVal pTitle As String = "") As MsgBoxResult
        If pMessage = "" Then
            If pIsArabic Then
                pMessage = "لقد أدخلت قيمة أو قيماً غير صالحة في السطر السابق."
            Else
                pMessage = "You've entered an invalid value(s) in the previous row."
            End If
        End If

        If pPrompt = "" Then
            If pIsArabic Then
                pPrompt = "هل تريد تصحيح القيم ؟"
            Else
                pPrompt = "Do you want to correct the values ?"
            End If
        End If

        If pTitle = "" Then
            If pIsArabic Then
                pTitle = "قيم غير صالحة"
            Else
                pTitle = "Invalid values"
            End If
        End If

        Dim pButtons As MsgBoxStyle
        pButtons = MsgBoxStyle.YesNoCancel

        If pIsArabic Then
            pButtons = pButtons Or MsgBoxStyle.MsgBoxRight Or _
            MsgBoxStyle.MsgBoxRtlReading
        End If

        Return MsgBox(pMessage & vbCrLf & pPrompt, pButtons, pTitle)
    End Function

    ''' <summary>
    ''' pIsColumn picks the field wording over the row wording; the column prompt in
    ''' OnBaseDataTableColumnChanging uses the field wording.
    ''' </summary>
    Private Function GetInvalidationMessageBoxMessage( _
    ByVal pIsArabic As Boolean, ByVal pIsColumn As Boolean) As String
        If pIsArabic Then
            If pIsColumn Then
                Return ". لقد أدخلت قيمة غير صالحة في الحقل السابق"
            Else
                Return ". لقد أدخلت قيمة أو قيماً غير صالحة في السطر السابق"
            End If
        Else
            If pIsColumn Then
                Return "You've entered an invalid value in the previous field."
            Else
                Return "You've entered an invalid value(s) in the previous row."
            End If
        End If
    End Function

    ''' <summary>
    ''' The question appended under the message in the column prompt; Yes there means go back and
    ''' correct the value.
    ''' </summary>
    Private Function GetInvalidationMessageBoxPrompt( _
    ByVal pIsArabic As Boolean, ByVal pIsColumn As Boolean) As String
        If pIsArabic Then
            If pIsColumn Then
                Return "هل تريد تصحيح القيمة ؟"
            Else
                Return "هل تريد تصحيح القيم ؟"
            End If
        Else
            If pIsColumn Then
                Return "Do you want to correct the value ?"
            Else
                Return "Do you want to correct the values ?"
            End If
        End If
    End Function

    ''' <summary>
    ''' Title for both the column prompt and CancelDataOperation, singular for a field and plural
    ''' for a row.
    ''' </summary>
    Private Function GetInvalidationMessageBoxTitle( _
    ByVal pIsArabic As Boolean, ByVal pIsColumn As Boolean) As String
        If pIsArabic Then
            If pIsColumn Then
                Return "قيمة غير صالحة"
            Else
                Return "قيم غير صالحة"
            End If
        Else
            If pIsColumn Then
                Return "Invalid value"
            Else
                Return "Invalid values"
            End If
        End If
    End Function

    ''' <summary>
    ''' Mono's grid edits its current cell when it is entered and ends the edit when it is left, and
    ''' throws either way when it has no row (tabbing into an empty result list closed the program;
    ''' leaving it ate the click that left it), so the error is logged.
    ''' </summary>
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        Try
            MyBase.OnEnter(e)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        Try
            MyBase.OnLeave(e)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Exceptions thrown by Changed handlers are reported through ErrorMessage rather than passed
    ''' to the key or mouse handler that raised the event.
    ''' </summary>
    Private Sub EventChangedRaiser()
        Try
            RaiseEvent Changed(Me)
        Catch er As Exception
            ErrorMessage(er, True)
        End Try
    End Sub

    ''' <summary>
    ''' Attached to the edit box of the current column by AddEventHandlersOnTextBox. F4, Alt+Up or
    ''' Alt+Down toggle the combo's list, as in a standard combo box.
    ''' </summary>
    Private Sub OnDataGridTextBoxKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If Not IsNothing(gCurrentComboBox) Then
            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    gComboFindingAllowed = False
                Case Else
                    gComboFindingAllowed = True
            End Select

            If e.KeyCode = Keys.F4 Or (((e.KeyCode = Keys.Up) Or _
            (e.KeyCode = Keys.Down)) And e.Alt) Then
                OnComboButtonPressed()
            End If
        End If
        gKeyPressedPreviously = True
    End Sub

    ''' <summary>
    ''' Counts as an edit only after a KeyDown seen in this box. It marks the cell dirty, raises
    ''' Changed and, over a combo column, completes the typed text from the combo's items.
    ''' </summary>
    Private Sub OnDataGridTextBoxKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If gKeyPressedPreviously Then
            gIsCurrentTextBoxEdited = True
            gIsCellDirty = True
            EventChangedRaiser()

            If Not IsNothing(gCurrentComboBox) Then
                Dim pItemIndex As Integer

                Dim pCurrentText As String
                pCurrentText = gCurrentTextBox.Text

                ' Example: items Apple and Apricot, typed "Ap". FindString returns the first item
                ' beginning with those letters, the text becomes "Apple", and Select(2, 3)
                ' highlights "ple" so the next key replaces it. With no match SelectedIndex
                ' becomes -1 and the text is left as typed.
                If gComboFindingAllowed Then
                    pItemIndex = gCurrentComboBox.FindString(pCurrentText)
                    gCurrentComboBox.SelectedIndex = pItemIndex

                    If pItemIndex <> -1 Then
                        gCurrentTextBox.Text = CStr(CType(gCurrentComboBox.Items.Item(pItemIndex), System.Data.DataRowView) _
                        .Item(gCurrentComboBox.DisplayMember))

                        gCurrentTextBox.Select(pCurrentText.Length, gCurrentTextBox.Text.Length - pCurrentText.Length)
                    End If
                End If
            End If

            gKeyPressedPreviously = False
        End If

    End Sub

    ''' <summary>
    ''' Builds one " - caption : error" line per column error. The final Substring drops the last
    ''' two-character vbCrLf. A row without column errors gives Nothing.
    ''' </summary>
    Function GetInvalidationReport(ByVal pRow As DataRow, ByVal pIsArabic As Boolean) As String
        Dim pError As String
        Dim pColumnCaption As String
        Dim pReport As String

        If pRow.HasErrors Then
            Dim pColumn As DataColumn
            For Each pColumn In pRow.Table.Columns
                pError = pRow.GetColumnError(pColumn)
                If pError <> "" Then
                    pColumnCaption = GetColumnCaption(pColumn.ColumnName)
                    pReport = pReport & " - " & pColumnCaption & " : " & pError & vbCrLf
                End If
            Next

            If pReport <> "" Then pReport = pReport.Substring(0, pReport.Length - 2)
        End If

        Return pReport
    End Function

    ''' <summary>
    ''' An unknown name makes Item return Nothing, IndexOf(Nothing) gives -1 and Item(-1) throws to
    ''' the caller; columns without a style, such as GUID columns, have no caption here.
    ''' </summary>
    Function GetColumnCaption(ByVal pColumnName As String) As String
        Dim pColumnIndex As Integer

        pColumnIndex = gTableStyle.GridColumnStyles.IndexOf(gTableStyle.GridColumnStyles.Item(pColumnName))
        Return CType(gTableStyle.GridColumnStyles.Item(pColumnIndex), DataGridColumnStyle).HeaderText
    End Function

    ''' <summary>
    ''' An index outside the style's columns is reported and gives Nothing.
    ''' </summary>
    Function GetColumnName(ByVal pColumnIndex As Integer) As String
        Try
            Return CType(gTableStyle.GridColumnStyles.Item(pColumnIndex), DataGridColumnStyle).MappingName
        Catch er As Exception
            ErrorMessage(er, True)
            Return Nothing
        End Try
    End Function

    Private gIsInsertedRowRejected As Boolean
    Private gIsTextChangedByMe As Boolean

    Private Sub OnDataViewChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles gDataView.ListChanged
        Dim pIsRowAdded As Boolean
        ' Changes made by the LoadDataRow below are skipped while gIsDataRowChangedByCode is set.
        If Not gIsDataRowChangedByCode Then
            Dim dt As DataTable = GetDataTable(Me.DataSource)

            Dim pInsertedRowIndex As Integer
            Dim pSourceRow As DataRow
            Dim InsertedTable As DataTable

            ' Raised for every ListChanged type, including the resets that sorting and filtering
            ' cause, before the type is looked at.
            EventChangedRaiser()

            Select Case e.ListChangedType
                Case System.ComponentModel.ListChangedType.ItemAdded
                    ' The grid adds a pending row to the view when the user starts a new line;
                    ' PrepareNewRow fills its ID at that point.
                    PrepareNewRow()

                    If gIsInsertedRowRejected Then
                        gDataView.Item(Me.CurrentRowIndex).Row.RejectChanges()
                    End If

                Case System.ComponentModel.ListChangedType.ItemChanged
                    If pIsRowAdded Then
                        InsertedTable = dt.GetChanges(System.Data.DataRowState.Added)
                        pInsertedRowIndex = InsertedTable.Rows.Count - 1
                        pSourceRow = InsertedTable.Rows.Item(pInsertedRowIndex)

                        gIsDataRowChangedByCode = True

                        dt.LoadDataRow(pSourceRow.ItemArray, True)
                        gIsDataRowChangedByCode = False
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' These handlers re-raise dgbMain's load events with the grid as sender, so subscribers see
    ''' the control they placed on the form.
    ''' </summary>
    Private Sub dgbMain_BeforeLoadData(ByVal sender As Object) Handles dgbMain.BeforeLoadData
        Try
            RaiseEvent BeforeLoadData(Me)
        Catch er As Exception
            ErrorMessage(er, True)
        End Try
    End Sub

    Private Sub dgbMain_AfterLoadData(ByVal sender As System.Object) Handles dgbMain.AfterLoadData
        Try
            RaiseEvent AfterLoadData(Me)
        Catch er As Exception
            ErrorMessage(er, True)
        End Try
    End Sub

    ''' <summary>
    ''' Only text columns own an edit box. Boolean columns and indexes out of range fall through and
    ''' return Nothing.
    ''' </summary>
    Private Function GetAssociatedTextBox(ByVal pColumnIndex As Integer) As TextBox
        Try
            If pColumnIndex >= 0 And pColumnIndex < gTableStyle.GridColumnStyles.Count Then
                If TypeOf gTableStyle.GridColumnStyles.Item(pColumnIndex) Is DataGridTextBoxColumn Then
                    Return CType(gTableStyle.GridColumnStyles.Item(pColumnIndex), DataGridTextBoxColumn).TextBox
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies the grid's current look into a new style, because an installed table style's settings
    ''' govern the grid in place of its own. Returns Nothing for a Nothing source, or when building
    ''' fails.
    ''' </summary>
    Function GenerateTableStyle(ByVal pDataSource As Object) As DataGridTableStyle
        Dim pGridTableStyle As DataGridTableStyle
        Dim pGridColumnStyle As DataGridColumnStyle
        Dim pColumn As DataColumn
        Dim pColumnType As String
        Dim pDataTable As DataTable

        pGridTableStyle = New DataGridTableStyle
        pDataTable = GetDataTable(pDataSource)

        If IsNothing(pDataSource) Then
            Return Nothing
        End If

        Try
            With pGridTableStyle
                .MappingName = pDataTable.TableName
                .BackColor = BackColor
                .AlternatingBackColor = AlternatingBackColor
                .GridLineColor = GridLineColor
                .GridLineStyle = GridLineStyle
                .SelectionBackColor = SelectionBackColor
                .SelectionForeColor = SelectionForeColor
                .RowHeadersVisible = RowHeadersVisible
                .RowHeaderWidth = RowHeaderWidth

                .PreferredColumnWidth = PreferredColumnWidth
                .PreferredRowHeight = PreferredRowHeight
                .AllowSorting = AllowSorting
                .ForeColor = ForeColor
                .HeaderBackColor = HeaderBackColor
                .HeaderFont = HeaderFont
                .HeaderForeColor = HeaderForeColor

                .ColumnHeadersVisible = ColumnHeadersVisible
                .ReadOnly = Me.ReadOnly
                For Each pColumn In pDataTable.Columns
                    ' GUID columns are not shown
                    pColumnType = UCase(pColumn.DataType.Name)
                    ' The type name is compared in upper case. Example: columns ID (Guid), Name
                    ' (String) and Active (Boolean) give a text column for Name and a check-box
                    ' column for Active; numbers and dates also get text columns.
                    If pColumnType <> "GUID" Then
                        If pColumnType <> "BOOLEAN" Then
                            pGridColumnStyle = New DataGridTextBoxColumn
                        Else
                            pGridColumnStyle = New DataGridBoolColumn
                            CType(pGridColumnStyle, DataGridBoolColumn).NullValue = False
                            ClearEditingRow(CType(pGridColumnStyle, DataGridBoolColumn))
                        End If

                        pGridColumnStyle.MappingName = pColumn.ColumnName
                        ' Headers start as the column names until SetColumnCaption replaces them.
                        pGridColumnStyle.HeaderText = pColumn.ColumnName
                        ' An empty NullText shows DBNull cells blank instead of the grid's default
                        ' null text.
                        pGridColumnStyle.NullText = ""

                        pGridTableStyle.GridColumnStyles.Add(pGridColumnStyle)
                    End If
                Next

            End With

            ' The style is installed here already; SetDataSource installs it again through
            ' TableStyle after raising BeforeSetTableStyle.
            SetTableStyle(pGridTableStyle)

            Return pGridTableStyle

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Hides by setting width 0, so the column stays in the style and its index and data stay in
    ''' place. Unknown names raise a developer alert in DebugMode and are skipped otherwise; a call
    ''' with no names does nothing.
    ''' </summary>
    Sub SetColumnsHidden(ByVal ParamArray pColumnNames As String())
        Dim pColumnIndex As Integer
        Dim pUBound As Integer

        Try
            If IsArray(pColumnNames) Then
                pUBound = UBound(pColumnNames)
                With gTableStyle.GridColumnStyles
                    For pColumnIndex = 0 To pUBound
                        If .Contains(pColumnNames(pColumnIndex)) Then
                            .Item(pColumnNames(pColumnIndex)).Width = 0
                        Else
                            If SLConstants.DebugMode Then
                                MsgBox("Column " & pColumnNames(pColumnIndex) & _
                                " doesn't belong to this TableStyle, make sure the column name is existing in the base data source", MsgBoxStyle.Critical, _
                                "eDataGrid - " & Me.Name & " - Developer Alert [DebugMode only]")
                            End If

                        End If

                    Next
                End With

            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' A name with no column style makes Item return Nothing, so the call does nothing. The caption
    ''' text comes from DualStrings.ToString.
    ''' </summary>
    Sub SetColumnCaption(ByVal pColumnName As String, ByVal pCaption As DualStrings)
        If Not IsNothing(gTableStyle.GridColumnStyles.Item(pColumnName)) Then
            gTableStyle.GridColumnStyles.Item(pColumnName).HeaderText = pCaption.ToString

        End If
    End Sub

    ''' <summary>
    ''' Chooses by the global SLConstants.IsArabic rather than by this grid's RightToLeft.
    ''' </summary>
    Sub SetColumnCaption(ByVal pColumnName As String, ByVal pArabicCaption As String, ByVal pEnglishCaption As String)
        If Not IsNothing(gTableStyle.GridColumnStyles.Item(pColumnName)) Then
            gTableStyle.GridColumnStyles.Item(pColumnName).HeaderText = CStr(IIf(SLConstants.IsArabic, pArabicCaption, pEnglishCaption))
        End If
    End Sub

    ''' <summary>
    ''' Grows the array by one for each selected row found from pStartFromPos on. Example: rows 2
    ''' and 5 selected gives {2, 5} from 0 and {5} from 3. With none selected it returns Nothing,
    ''' which ManageDeletion checks.
    ''' </summary>
    Function GetSelectedRows(ByVal pStartFromPos As Integer) As Integer()
        Dim i, pLastIndex, pPos As Integer

        pLastIndex = gDataView.Count - 1
        Dim pArray() As Integer
        For i = pStartFromPos To pLastIndex
            If Me.IsSelected(i) Then
                ReDim Preserve pArray(pPos)
                pArray(pPos) = i
                pPos = pPos + 1
            End If
        Next

        Return pArray
    End Function


    ''' <summary>
    ''' Returns the first selected row at or after pStartFromPos, or -1 when none is selected or the
    ''' scan fails.
    ''' </summary>
    Function GetSelectedRow(ByVal pStartFromPos As Integer) As Integer
        Dim pRowIndex, i, pLastIndex As Integer

        Try
            pRowIndex = -1
            pLastIndex = gDataView.Count - 1
            For i = pStartFromPos To pLastIndex
                If Me.IsSelected(i) Then
                    pRowIndex = i
                    Exit For
                End If
            Next

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

        Return pRowIndex
    End Function

    ' Called by the KeyDown of the grid to delete the selected rows
    Sub ManageDeletion()
        ' Deletion runs only through this method, since SetDataSource turns off AllowDelete on the
        ' view.
        If Not gDeleteAllowed Then Return

        Dim pDeleteArgs As BeforeDeleteRowEventArgs
        Dim pCancel As Boolean
        Dim pDeletedCount As Integer

        Try
            Dim pRow As DataRow
            Dim pRowView As DataRowView
            Dim i, pUBound As Integer
            Dim pSelectedRows() As Integer = GetSelectedRows(0)
            If IsNothing(pSelectedRows) Then Return

            pUBound = UBound(pSelectedRows)

            RaiseEvent BeforeDeleteRows(Me, pUBound + 1, pCancel)
            If pCancel Then Return

            ' Walks from the highest index down, so removing a row does not shift the view indexes
            ' still waiting. Example: selected {1, 4} deletes row 4 first, then row 1.
            For i = pUBound To 0 Step -1
                pRowView = gDataView.Item(pSelectedRows(i))
                pDeleteArgs.RowView = pRowView
                pDeleteArgs.RecordIndex = pSelectedRows(i)
                pDeleteArgs.Cancel = False

                RaiseEvent BeforeDeleteRow(Me, pDeleteArgs)

                If Not pDeleteArgs.Cancel Then
                    pRow = pRowView.Row
                    pRow.Delete()
                    pDeletedCount = pDeletedCount + 1
                ElseIf gShowMessageWhenInvalid Then
                    MsgBox("You can't delete the record now!", MsgBoxStyle.OkOnly, Nothing)
                End If
            Next

            ' Receives the number actually deleted, which is lower than the BeforeDeleteRows count
            ' when handlers cancelled some rows.
            RaiseEvent AfterDeleteRows(Me, pDeletedCount)
            EventChangedRaiser()

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Adds to the current selection without clearing it; a Nothing array makes UBound throw, and
    ''' the error is reported.
    ''' </summary>
    Sub SetSelectedRows(ByVal pSelectedRows() As Integer)
        Dim i, u As Integer
        Try
            u = UBound(pSelectedRows)
            For i = 0 To u
                Me.Select(pSelectedRows(i))
            Next

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ' this function returns the index of the row(whether it is partially or fully visible)
    Private Function GetTopRow() As Integer
        ' Probes 5 pixels inside the painting origin from InitializePaintingVariables. The result
        ' is -1 when that point is not on a row or the probe fails, and Paint then draws no
        ' numbers.
        Try
            Return HitTest(gXOrigin + 5, gYOrigin + 5).Row
        Catch ex As Exception
            ErrorMessage(ex, True)
            Return -1
        End Try
    End Function

    Private gRowHeaderRectangle As RectangleF
    Private gRowHeaderFormat As New StringFormat
    Private gXOrigin As Integer
    Private gYOrigin As Integer

    ''' <summary>
    ''' Left-to-right: x starts after the row header plus 3, or at 0 with headers hidden, and
    ''' numbers align to the far side. Example: RowHeaderWidth 35 gives 38. Right-to-left takes x
    ''' from GetRightMargin and aligns numbers near. y is the caption height plus the column header
    ''' height.
    ''' </summary>
    Private Sub InitializePaintingVariables()
        If Me.RightToLeft = RightToLeft.No Then
            gXOrigin = CInt(IIf(Me.RowHeadersVisible, Me.RowHeaderWidth + 3, 0))
            gRowHeaderFormat.Alignment = System.Drawing.StringAlignment.Far
        Else
            gXOrigin = Me.GetRightMargin()
            gRowHeaderFormat.Alignment = System.Drawing.StringAlignment.Near
        End If

        gYOrigin = Me.GetCaptionHeight + GetColumnHeaderHeight()
    End Sub

    Private Function GetRightMargin() As Integer
        Try
            Dim i, pCrilProcess As Integer
            Dim pHitTestInfo As HitTestInfo
            pCrilProcess = Me.GetCaptionHeight + 5
            i = Me.Width

            If Me.RightToLeft = RightToLeft.No Then
                For i = Me.Width To 1 Step -1
                    pHitTestInfo = Me.HitTest(i, pCrilProcess)
                    If pHitTestInfo.Type <> HitTestType.None Then
                        Return Me.Width - i - 1
                    End If
                Next
            Else
                For i = 1 To Me.Width
                    pHitTestInfo = Me.HitTest(i, pCrilProcess)
                    If pHitTestInfo.Type <> HitTestType.None Then
                        Return i
                    End If
                Next
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Probes just inside the first column, past any row header, and walks down from y = 2 until it
    ''' reaches a cell or an empty area. Example: caption 20 and first cell at y 41 give 41 - 1 - 20
    ''' = 20. Hidden headers give 0.
    ''' </summary>
    Private Function GetColumnHeaderHeight() As Integer
        Dim i, pCrilProcess, pHeaderRowBottom As Integer
        Dim pHitTestInfo As HitTestInfo
        pCrilProcess = Me.GetCaptionHeight
        Try
            If Me.RightToLeft = RightToLeft.No Then
                pHeaderRowBottom = CInt(IIf(Me.RowHeadersVisible, Me.RowHeaderWidth + 4, 4))
            Else
                pHeaderRowBottom = CInt(IIf(Me.RowHeadersVisible, Me.Width - Me.RowHeaderWidth - 4, Me.Width - 4))
            End If

            If Me.ColumnHeadersVisible Then
                For i = 2 To Me.Height
                    pHitTestInfo = Me.HitTest(pHeaderRowBottom, i)
                    If pHitTestInfo.Type = HitTestType.Cell Or pHitTestInfo.Type = HitTestType.None Then
                        Return i - 1 - pCrilProcess
                    End If
                Next
            Else
                Return 0
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Uses the horizontal scroll bar's Maximum when that bar exists, and otherwise the sum of the
    ''' style's column widths.
    ''' </summary>
    Public Function GetColumnWidths() As Integer
        Dim pColumnCount, i, pColumnsWidth As Integer

        Try

            If Not IsNothing(Me.HorizScrollBar) Then
                Return Me.HorizScrollBar.Maximum
            Else
                pColumnCount = gTableStyle.GridColumnStyles.Count - 1
                For i = 0 To pColumnCount
                    pColumnsWidth = pColumnsWidth + gTableStyle.GridColumnStyles.Item(i).Width
                Next

                Return pColumnsWidth
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Sums an inclusive range of column widths, where -1 means up to the last column. Example:
    ''' widths 50, 80 and 60 give 140 for (1) and 130 for (0, 1).
    ''' </summary>
    Function GetColumnWidths(ByVal pFromColumn As Integer, Optional ByVal pToColumn As Integer = -1) As Integer
        Dim i, pColumnsWidth As Integer

        Try
            If pToColumn = -1 Then pToColumn = gTableStyle.GridColumnStyles.Count - 1

            For i = pFromColumn To pToColumn
                pColumnsWidth = pColumnsWidth + gTableStyle.GridColumnStyles.Item(i).Width
            Next

            Return pColumnsWidth

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' PostMessage queues a left-button press on the horizontal scroll bar instead of sending it,
    ''' so the scroll happens after this method returns. Left uses position 0; otherwise Width - 2
    ''' is packed into the DWORD's high word.
    ''' </summary>
    Sub ScrollColumns(ByVal pScrollLeft As Boolean)
        Dim pScrollPosition As DWORD
        If pScrollLeft Then
            PostMessage(Me.HorizScrollBar.Handle.ToInt32, WM_LBUTTONDOWN, 0, 0)
        Else
            pScrollPosition.HighWord = CShort(Me.HorizScrollBar.Width - 2)
            pScrollPosition.LowWord = 0
            PostMessage(Me.HorizScrollBar.Handle.ToInt32, WM_LBUTTONDOWN, 0, pScrollPosition)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the style's column order through an array copy. An unknown name gives index -1,
    ''' indexing the array throws, and the error is reported with the style unchanged.
    ''' </summary>
    Sub MoveGridColumn(ByVal pTableStyle As DataGridTableStyle, ByVal pColumnName As String, ByVal pToPosition As Integer)
        Dim pGridColumns() As DataGridColumnStyle
        Dim pFromPosition, i As Integer
        Dim pTransferred As DataGridColumnStyle

        Try
            pFromPosition = pTableStyle.GridColumnStyles.IndexOf(pTableStyle.GridColumnStyles.Item(pColumnName))

            ' The upper bound is Count, so the array has one spare slot at the end; the re-adding
            ' loop below stops before it.
            ReDim pGridColumns(pTableStyle.GridColumnStyles.Count)

            pTableStyle.GridColumnStyles.CopyTo(pGridColumns, 0)
            pTransferred = pGridColumns(pFromPosition)
            ' A forward move lands before the column that was at pToPosition. Example: A,B,C,D
            ' moving A to 3 lowers the target to 2, shifts B and C left, and gives B,C,A,D.
            If pFromPosition < pToPosition Then
                pToPosition = CInt(IIf(pToPosition > 0, pToPosition - 1, 0))
                For i = pFromPosition + 1 To pToPosition
                    pGridColumns(i - 1) = pGridColumns(i)
                Next

            Else
                ' A backward move lands exactly at pToPosition. Example: A,B,C,D moving D to 1
                ' shifts B and C right and gives A,D,B,C.
                For i = pFromPosition To pToPosition + 1 Step -1
                    pGridColumns(i) = pGridColumns(i - 1)
                Next
            End If

            pGridColumns(pToPosition) = pTransferred

            With pTableStyle.GridColumnStyles
                .Clear()

                For i = pGridColumns.GetLowerBound(0) To pGridColumns.GetUpperBound(0) - 1
                    .Add(pGridColumns(i))
                Next
            End With

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' For Mono: a new check box column takes row 0 for the row it edits, so that row shows an
    ''' empty box whatever it holds, and the grid's commit writes the empty box into it.
    ''' </summary>
    Public Shared Sub ClearEditingRow(ByVal pColumn As DataGridBoolColumn)
        ' Reaches the private field by reflection; when the field is not present GetField returns
        ' Nothing and the column is left as it is.
        Dim lField As Reflection.FieldInfo = GetType(DataGridBoolColumn).GetField("editing_row", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If lField IsNot Nothing Then lField.SetValue(pColumn, -1)
    End Sub

    ''' <summary>
    ''' Layout is suspended around the clear and the add, so the grid lays out once with the new
    ''' style. gTableStyle is updated as well, and every column helper reads from it.
    ''' </summary>
    Public Sub SetTableStyle(ByVal pTableStyle As DataGridTableStyle)
        Me.SuspendLayout()
        If Me.TableStyles.Count > 0 Then
            Me.TableStyles.Clear()
        End If
        Me.TableStyles.Add(pTableStyle)
        gTableStyle = pTableStyle
        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' With the caption hidden the function falls through and returns 0; any exception is swallowed
    ''' and also gives 0.
    ''' </summary>
    Public Function GetCaptionHeight() As Integer
        Dim pCriHtCheck As Integer
        Dim pHitType As DataGrid.HitTestType
        Try

            If Me.CaptionVisible Then
                For pCriHtCheck = 5 To 100
                    pHitType = Me.HitTest(5, pCriHtCheck).Type
                    If pHitType = HitTestType.Cell Or pHitType = HitTestType.ColumnHeader Or _
                    pHitType = HitTestType.Caption Or pHitType = HitTestType.RowHeader Or pHitType = HitTestType.None Then
                        Return pCriHtCheck
                    End If
                Next
            End If

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Sets the DataTable column's default value for rows added later. An unknown name or an
    ''' unsuitable value is ignored without any message.
    ''' </summary>
    Sub SetColumnDefaultValue(ByVal pColumnName As String, ByVal pValue As Object)
        Try
            gDataTable.Columns(pColumnName).DefaultValue = pValue
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' CurrentCellChanged fires during the CurrentCell assignment, so clearing the flag around it
    ''' keeps moves made by code out of the user-move block.
    ''' </summary>
    Private Sub MoveToCell(ByVal pDestCell As DataGridCell)
        Try
            gIsCurrentCellExplicitlyChanged = False
            CurrentCell = pDestCell
            gIsCurrentCellExplicitlyChanged = True

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Overridable so a derived grid can run its own code after a new style is installed;
    ''' exceptions from AfterSetTableStyle handlers are reported.
    ''' </summary>
    Protected Overridable Sub OnAfterSetTableStyle()
        Try
            RaiseEvent AfterSetTableStyle(Me)
        Catch er As Exception
            ErrorMessage(er, True)
        End Try

    End Sub

    Private Sub MoveToCell(ByVal pRowNumber As Integer, ByVal pColumnNumber As Integer)
        Try
            gIsCurrentCellExplicitlyChanged = False
            Dim pEntryCell As DataGridCell
            pEntryCell = New DataGridCell(pRowNumber, pColumnNumber)
            CurrentCell = pEntryCell

            gIsCurrentCellExplicitlyChanged = True
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closes any open list before moving the combo. SelectedIndex -1 drops the selection left from
    ''' another row, so the combo does not show a stale item.
    ''' </summary>
    Private Sub ManageCombos(ByVal pRowIndex As Integer, ByVal pColumnIndex As Integer)
        Dim pCombo As eComboBox

        Try
            pCombo = GetAssociatedCombo(pColumnIndex)
            If Not IsNothing(pCombo) Then
                gCurrentComboBox = pCombo
                gCurrentComboBox.DroppedDown = False
                MoveComboIntoCell(pColumnIndex, pRowIndex, pCombo)

                pCombo.SelectedIndex = -1
            Else
                gCurrentComboBox = Nothing
                Me.btnComboButton.Visible = False
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Border width in pixels for each BorderStyle: 2 for Fixed3D, 1 for FixedSingle and 0 for
    ''' None.
    ''' </summary>
    Private Function GetBorderThickness() As Integer

        Select Case Me.BorderStyle
            Case Windows.Forms.BorderStyle.Fixed3D
                Return 2
            Case Windows.Forms.BorderStyle.FixedSingle
                Return 1
            Case Windows.Forms.BorderStyle.None
                Return 0
        End Select

    End Function


#Region " Initialization and Preparation "
    ''' <summary>
    ''' Links dgbMain back to this grid as its ParentDataGrid.
    ''' </summary>
    Private Sub Initializer()
        Try
            dgbMain.ParentDataGrid = Me

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub AddEventHandlersOnTextBox()
        Try
            Dim pCurrentColumnNumber As Integer

            pCurrentColumnNumber = Me.CurrentCell.ColumnNumber

            ' Each text column owns one edit box shared by all of its rows, so handlers move only
            ' when the column changes. A Boolean column leaves gCurrentTextBox as Nothing.
            If Not pCurrentColumnNumber.Equals(gPreviousCell.ColumnNumber) Then
                gIsCurrentTextBoxEdited = False

                gPreviousTextBox = CType(GetAssociatedTextBox(gPreviousCell.ColumnNumber), DataGridTextBox)
                gCurrentTextBox = CType(GetAssociatedTextBox(Me.CurrentCell.ColumnNumber), DataGridTextBox)

                ' Remove the event handler to prevent from being fired
                If Not IsNothing(gPreviousTextBox) Then
                    RemoveHandler gPreviousTextBox.KeyDown, AddressOf OnDataGridTextBoxKeyDown
                    RemoveHandler gPreviousTextBox.KeyUp, AddressOf OnDataGridTextBoxKeyUp
                End If
                ' Removing before adding keeps a single subscription when the same box becomes
                ' current again.
                If Not IsNothing(gCurrentTextBox) Then
                    RemoveHandler gCurrentTextBox.KeyDown, AddressOf OnDataGridTextBoxKeyDown
                    RemoveHandler gCurrentTextBox.KeyUp, AddressOf OnDataGridTextBoxKeyUp

                    AddHandler gCurrentTextBox.KeyDown, AddressOf OnDataGridTextBoxKeyDown
                    AddHandler gCurrentTextBox.KeyUp, AddressOf OnDataGridTextBoxKeyUp
                End If
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Both setters throw a NullReferenceException to the caller for a name with no column style,
    ''' since Item returns Nothing and there is no Try here.
    ''' </summary>
    Public Sub SetColumnWidth(ByVal pColumnName As String, ByVal pWidth As Integer)
        gTableStyle.GridColumnStyles.Item(pColumnName).Width = pWidth
    End Sub

    Public Sub SetColumnReadOnly(ByVal pColumnName As String, ByVal pReadOnly As Boolean)
        gTableStyle.GridColumnStyles.Item(pColumnName).ReadOnly = pReadOnly
    End Sub

    ''' <summary>
    ''' An empty format, or a column that is not a text column, leaves the column unchanged; the
    ''' format string works as in ToString, for example "N2".
    ''' </summary>
    Public Sub SetColumnFormat(ByVal pColumnName As String, ByVal pFormat As String)
        Dim c As DataGridColumnStyle

        c = gTableStyle.GridColumnStyles.Item(pColumnName)

        If pFormat <> "" Then
            If TypeOf c Is DataGridTextBoxColumn Then
                CType(c, DataGridTextBoxColumn).Format = pFormat
            End If
        End If

    End Sub
#End Region

#Region " Manage Combo Columns "


    Private gIsComboColumnsAdded As Boolean

    ''' <summary>
    ''' Runs once for each grid and never in design mode. A missing display column is added from the
    ''' combo's list, filled first if it has no source. An empty name returned by AddColumnToTable
    ''' skips the maps. A duplicate name makes SortedList.Add throw, which ends the loop and leaves
    ''' gIsComboColumnsAdded clear.
    ''' </summary>
    Private Sub AddComboColumns()
        Dim pResultColumn As String
        Dim i As Integer

        Try
            If Not gIsComboColumnsAdded And Not Me.DesignMode Then

                For i = 0 To gChildCombosCount - 1
                    If Not IsNothing(gChildCombos(i)) Then
                        If Not gDataTable.Columns.Contains(gComboColumns(i)) Then
                            If IsNothing(gChildCombos(i).DataSource) Then
                                gChildCombos(i).FillList()
                            End If
                            pResultColumn = SharedLibraryData.AddColumnToTable( _
                                    gDataTable, SharedLibraryData.GetDataTable(gChildCombos(i).DataSource), _
                                    gChildCombos(i).DisplayMember, gComboColumns(i))
                        Else
                            pResultColumn = gComboColumns(i)
                        End If

                        If pResultColumn <> "" Then
                            gValueColumn_Combo.Add(pResultColumn, gChildCombos(i))
                            gValueColumn_KeyColumn.Add(pResultColumn, gKeyColumns(i))
                            gKeyColumn_Combo.Add(gKeyColumns(i), gChildCombos(i))
                        End If
                    End If
                Next

                gIsComboColumnsAdded = True
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private gChildCombosRecognized As Boolean

    ''' <summary>
    ''' Makes each combo a hidden child of the grid, with AutoFill set to No and its commit and
    ''' pre-fetch handlers attached. It does nothing in design mode, and a Nothing array makes
    ''' UBound throw, which is reported.
    ''' </summary>
    Public Sub RecognizeChildCombos()
        Dim i As Integer

        Try
            If Me.DesignMode Then Exit Sub
            For i = 0 To UBound(gChildCombos)
                If Not IsNothing(gChildCombos(i)) Then
                    Me.Controls.Add(gChildCombos(i))
                    gChildCombos(i).AutoFill = eComboBox.AutoFillEnum.No

                    AddEventHandlersOnComboBox(gChildCombos(i))
                    gChildCombos(i).Visible = False
                End If
            Next

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Goes from the grid column index to its mapping name and then to the combo. An index outside
    ''' the style's columns is reported and gives Nothing.
    ''' </summary>
    Private Function GetAssociatedCombo(ByVal pGridColumnIndex As Integer) As eComboBox
        Try
            Return CType( _
            gValueColumn_Combo _
            .Item(gTableStyle.GridColumnStyles.Item(pGridColumnIndex).MappingName), eComboBox)

        Catch ex As Exception
            ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function


    Private Function GetAssociatedCombo(ByVal pColumnName As String) As eComboBox
        Try
            Return CType( _
            gValueColumn_Combo _
            .Item(pColumnName), eComboBox)

        Catch ex As Exception
            ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Column events are off while FillValueColumn writes the display texts. AcceptChanges then
    ''' marks every row of the table Unchanged, committing any other pending edits too, so the fills
    ''' do not count as user changes.
    ''' </summary>
    Private Sub FillComboColumns()
        Dim pCombo As eComboBox
        Dim i As Integer

        Try
            For i = 0 To gChildCombosCount - 1
                pCombo = gChildCombos(i)

                If Not IsNothing(pCombo) And Not IsNothing(gComboColumns(i)) Then
                    If gDataTable.Columns.Contains(gComboColumns(i)) Then
                        gRaiseColumnChangeEvents = False

                        SharedLibraryData.FillValueColumn( _
                                        gDataTable, SharedLibraryData.GetDataTable(pCombo.DataSource), _
                                        gKeyColumns(i), CStr(pCombo.ValueMember), _
                                        gComboColumns(i), CStr(pCombo.DisplayMember), 0, -1)

                        gDataTable.AcceptChanges()
                    End If
                End If
            Next


        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' The Finally turns column events back on even when filling fails partway.
            gRaiseColumnChangeEvents = True
        End Try

    End Sub

    ''' <summary>
    ''' Combos are recognized once. Adding must come before filling, since FillComboColumns only
    ''' fills display columns that already exist in the table.
    ''' </summary>
    Public Sub ManageComboColumns(ByVal pAddComboColumns As Boolean, ByVal pFillComboColumns As Boolean)
        If Not gChildCombosRecognized Then
            RecognizeChildCombos()
            gChildCombosRecognized = True
        End If

        If pAddComboColumns Then AddComboColumns()
        If pFillComboColumns Then FillComboColumns()
    End Sub

    ''' <summary>
    ''' Fits the combo to the cell's width with its bottom on the cell's bottom. DropDownWidth is
    ''' read before the resize and written back after it, so the list keeps its own width.
    ''' </summary>
    Private Sub MoveComboIntoCell(ByVal pColumnIndex As Integer, ByVal pRowIndex As Integer, ByVal pCombo As eComboBox)
        Dim pGridCellRect As Rectangle
        Dim pDropDownWidth As Integer
        Dim pComboButton As Label

        If Not IsNothing(pCombo) Then
            pGridCellRect = GetCellBounds(pRowIndex, pColumnIndex)
            pDropDownWidth = pCombo.DropDownWidth

            With pCombo
                .Width = pGridCellRect.Width
                .Left = pGridCellRect.Left
                .Top = pGridCellRect.Bottom - pCombo.Height
                .DropDownWidth = pDropDownWidth
            End With

            pComboButton = btnComboButton
            ' The button sits on the cell's right edge, or on the left edge in right-to-left
            ' layout, and the edit box gets a margin of the button's width on that side. Example:
            ' cell Left 100, Width 80, button 16 gives button Left 164.
            If Me.RightToLeft = RightToLeft.No Then
                pComboButton.Left = pGridCellRect.Right - btnComboButton.Width
                SetTextBoxMargins(-1, pComboButton.Width)
            Else
                pComboButton.Left = pGridCellRect.Left
                SetTextBoxMargins(pComboButton.Width, -1)
            End If
            pComboButton.Top = pGridCellRect.Top
            pComboButton.Height = pGridCellRect.Height

            btnComboButton.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Finds the key column for the cell's display column and sets the combo's Value from that
    ''' row's key. A Nothing combo hides the button and clears gCurrentComboBox.
    ''' </summary>
    Private Sub ReadComboValue(ByVal peComboBox As eComboBox, ByVal pRowIndex As Integer, ByVal pColumnIndex As Integer)
        Try
            If Not IsNothing(peComboBox) Then
                Dim pColumnName As String
                Dim pComboValue As Object

                pColumnName = gTableStyle.GridColumnStyles.Item(pColumnIndex).MappingName
                pComboValue = gDataView.Item(pRowIndex) _
                .Item(CStr(gValueColumn_KeyColumn.Item(pColumnName)))

                peComboBox.Value = pComboValue
                gCurrentComboBox = peComboBox
            Else
                btnComboButton.Visible = False
                gCurrentComboBox = Nothing
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opening marks fetching as done, sizes the list's columns and drops it down, and only then
    ''' sets the combo from the current row's key. Pressing again on an open list closes it.
    ''' </summary>
    Private Sub OnComboButtonPressed()


        With Me
            Dim pCombobox As eComboBox
            pCombobox = .GetAssociatedCombo(.CurrentCell.ColumnNumber)
            If Not IsNothing(pCombobox) Then

                If Not pCombobox.DroppedDown Then
                    gIsComboFetchingDone = True
                    pCombobox.InitializeColumnWidths()
                    pCombobox.DroppedDown = True

                    ' Read the value from the DataGrid No matter what
                    ' When the Value set the Text of the Combo will be put according to the DisplayValue in the Watching ValueColumn
                    .ReadComboValue(pCombobox, .CurrentCell.RowNumber, .CurrentCell.ColumnNumber)
                Else
                    pCombobox.DroppedDown = False
                End If

            End If
        End With


    End Sub

    ''' <summary>
    ''' The key and text are written into the current row and Changed is raised. Focus then goes
    ''' back to the cell's edit box so typing goes on in the grid.
    ''' </summary>
    Private Sub OnComboSelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            gIsCellDirty = False

            WriteComboValue(CType(sender, eComboBox), CurrentRowIndex)
            EventChangedRaiser()
            gCurrentTextBox.Focus()

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' pCriteriaValue is ByRef. "*" and "%" are passed through as typed; any other text is passed
    ''' only when it matches no item's display text, and matching text leaves the criteria as the
    ''' caller set it.
    ''' </summary>
    Private Sub OnComboPreFetch(ByVal sender As Object, ByRef pCriteriaValue As String)
        Dim pKeyColumn As String

        pKeyColumn = CType(gKeyColumn_Combo.GetKey(gKeyColumn_Combo.IndexOfValue(sender)), String)

        If Not (gCurrentTextBox.Text = "*" Or gCurrentTextBox.Text = "%") Then
            Dim pValue As Object
            pValue = CType(sender, eComboBox).FindValueByText(gCurrentTextBox.Text, True)
            If IsNothing(pValue) Then
                pCriteriaValue = gCurrentTextBox.Text
            End If
        Else
            pCriteriaValue = gCurrentTextBox.Text
        End If

    End Sub

    Private gRaiseColumnChangeEvents As Boolean

    Private Sub WriteComboValue(ByVal peComboBox As eComboBox, ByVal pRowIndex As Integer)

        Try
            Dim pValueColumn As String
            Dim pKeyColumn As String
            Dim prow As DataRowView

            ' Reverse lookups: the first key whose value is this combo gives its display column
            ' and its key column.
            pValueColumn = CType(gValueColumn_Combo.GetKey(gValueColumn_Combo.IndexOfValue(peComboBox)), String)
            pKeyColumn = CType(gKeyColumn_Combo.GetKey(gKeyColumn_Combo.IndexOfValue(peComboBox)), String)

            ' With events off, the two writes below are not vetted, and
            ' OnBaseDataTableColumnChanged does not call back into this method for the display
            ' column.
            gRaiseColumnChangeEvents = False

            ' We add a line here to be updating the value of the TextBox, if not the field validation message won't appeear.
            gCurrentTextBox.Text = peComboBox.Text

            prow = gDataView.Item(pRowIndex)
            prow.BeginEdit()
            prow.Item(pKeyColumn) = CDBNull(peComboBox.Value)
            prow.Item(pValueColumn) = peComboBox.Text
            ' A pending new row is ended here, so it enters the table with its combo values. An
            ' existing row stays in edit until the grid ends it.
            If prow.IsNew And prow.IsEdit Then
                prow.EndEdit()
            End If


        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            gRaiseColumnChangeEvents = True
        End Try
    End Sub

    ' Sets the left and/or right margins of the current cell's edit box
    Private Sub SetTextBoxMargins(Optional ByVal pLeftMargin As Integer = -1, Optional ByVal pRightMargin As Integer = -1)
        ' -1 keeps that side's margin as read from the box. The margins are read first, so setting
        ' one side leaves the other side unchanged.
        Dim pDwordMargins As DWORD

        Try
            pDwordMargins = SendMessageByvalrDWORD( _
             gCurrentTextBox.Handle.ToInt32, 212, 0, 0)

            If pRightMargin > -1 Then
                pDwordMargins.LowWord = CShort(pRightMargin)
            End If

            If pLeftMargin > -1 Then
                pDwordMargins.HighWord = CShort(pLeftMargin)
            End If

            SendMessageByVal( _
            gCurrentTextBox.Handle.ToInt32, 211, 3, pDwordMargins)

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' A Nothing table is ignored. AddHandler does not check for an existing subscription, so each
    ''' True call adds another set of handlers, and each False call removes one set.
    ''' </summary>
    Private Sub EnableEventsOnBaseDataTable(ByVal pEnable As Boolean)
        If Not IsNothing(gDataTable) Then
            If pEnable Then
                AddHandler gDataTable.ColumnChanging, AddressOf OnBaseDataTableColumnChanging

                AddHandler gDataTable.ColumnChanged, AddressOf OnBaseDataTableColumnChanged

                AddHandler gDataTable.RowChanging, AddressOf OnBaseDataTableRowChanging
                AddHandler gDataTable.RowChanged, AddressOf OnBaseDataTableRowChanged
            Else
                RemoveHandler gDataTable.ColumnChanging, AddressOf OnBaseDataTableColumnChanging
                RemoveHandler gDataTable.ColumnChanged, AddressOf OnBaseDataTableColumnChanged
                RemoveHandler gDataTable.RowChanged, AddressOf OnBaseDataTableRowChanged
                RemoveHandler gDataTable.RowChanging, AddressOf OnBaseDataTableRowChanging
            End If
        End If

    End Sub

    ''' <summary>
    ''' Attached by RecognizeChildCombos, which runs once for each grid through ManageComboColumns.
    ''' </summary>
    Private Sub AddEventHandlersOnComboBox(ByVal pComboBox As eComboBox)
        AddHandler pComboBox.SelectionChangeCommitted, AddressOf OnComboSelectionChangeCommitted
        AddHandler pComboBox.PreFetch, AddressOf OnComboPreFetch
    End Sub

    Private Sub DrawRowHeaders(ByVal pRowNo As Integer, ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            ' The first visible column's cell gives the row's top and bottom. The header rectangle
            ' lies at the left edge, or at the right edge in right-to-left layout, and is as wide
            ' as the style's row header.
            Dim pCellBounds As Rectangle = GetCellBounds(pRowNo, FirstVisibleColumn)
            If Me.RightToLeft = RightToLeft.No Then
                gRowHeaderRectangle = RectangleF.FromLTRB(0, pCellBounds.Top, gTableStyle.RowHeaderWidth, pCellBounds.Bottom)
            Else
                gRowHeaderRectangle = RectangleF.FromLTRB(Me.Width - gTableStyle.RowHeaderWidth, pCellBounds.Top, Me.Width, pCellBounds.Bottom)
            End If

            ' Numbers are the view index plus one, so row 0 shows "1".
            e.Graphics.DrawString(CStr(pRowNo + 1), gRowHeaderNumbersFont, gRowHeaderBrush, gRowHeaderRectangle, gRowHeaderFormat)

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " IEControl "

    <System.Diagnostics.DebuggerHidden(), _
    System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Function IsDirty() As Boolean Implements IEControl.IsDirty
        Return False
    End Function

    <System.Diagnostics.DebuggerHidden(), _
    System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Function IsValid() As SharedLibraryData.InvalidationTypeEnum Implements IEControl.IsValid
        Return SharedLibraryData.InvalidationTypeEnum.Valid
    End Function

    ''' <summary>
    ''' True calls EndLoadData and False calls BeginLoadData. EndLoadData checks constraints again,
    ''' and a violation it throws is reported.
    ''' </summary>
    Private Sub EnableDataSourceConstraints(ByVal pEnable As Boolean)
        Try
            If Not IsNothing(Me.DataSource) Then
                If pEnable Then
                    SharedLibraryData.GetDataTable(Me.DataSource).EndLoadData()
                Else
                    SharedLibraryData.GetDataTable(Me.DataSource).BeginLoadData()
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Depends only on the counts, not on pRowIndex: any difference between the view and the table,
    ''' such as a pending new row or a filter, gives True.
    ''' </summary>
    Public Function IsNewRow(ByVal pRowIndex As Integer) As Boolean
        Try
            If gDataView.Count <> SharedLibraryData.GetDataTable(Me.DataSource).Rows.Count Then
                Return True
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try

        Return False
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Function GetCriteria(ByVal pCriteriaTarget As SharedLibraryData.ConditionTargetEnum) As String Implements IEControl.GetCriteria
        Return ""
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Function ShowInvalidationMessage() As DialogResult Implements IEControl.ShowInvalidationMessage
        Dim pResult As DialogResult
        Return pResult
    End Function

#End Region

#Region " New Events (01-09-2005) "

    ''' <summary>
    ''' Only the column-header menu is handled. In the English texts "&amp;" marks the access-key
    ''' letter.
    ''' </summary>
    Private Sub SetContextMenuItemTexts(ByVal pContextMenu As ContextMenu, ByVal pIsArabic As Boolean)
        If pIsArabic Then
            If pContextMenu.Equals(cmColumnHeaders) Then
                mnuSortAsc.Text = "فرز تصاعدي"
                mnuSortDesc.Text = "فرز تنازلي"
                mnuRemoveSort.Text = "إلغاء الفرز"
            End If
        ElseIf pContextMenu.Equals(cmColumnHeaders) Then
            mnuSortAsc.Text = "Sort &ascending"
            mnuSortDesc.Text = "Sort &descending"
            mnuRemoveSort.Text = "&Remove sort"
        End If
    End Sub

    ''' <summary>
    ''' The column name is stored before handlers are asked, because the sort items read it later. A
    ''' cancel from BeforeDisplayColumnContextMenu leaves the menu unshown.
    ''' </summary>
    Private Sub ManageColumnHeadersMenu(ByVal pX As Integer, ByVal pY As Integer)
        Try
            SetContextMenuItemTexts(cmColumnHeaders, Me.RightToLeft = RightToLeft.Yes)
            gCurrentColumnName = gTableStyle.GridColumnStyles.Item(HitTest(pX, pY).Column).MappingName

            If Not OnBeforeDisplayColumnContextMenu(gCurrentColumnName) Then Exit Sub

            cmColumnHeaders.Show(Me, New Point(pX, pY))

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' pShow stays False when a handler throws, so an error also hides the menu.
    ''' </summary>
    Protected Overridable Function OnBeforeDisplayColumnContextMenu(ByVal pColumnName As String) As Boolean
        Dim pCancel As Boolean
        Dim pShow As Boolean
        Try
            RaiseEvent BeforeDisplayColumnContextMenu(Me, pColumnName, pCancel)
            pShow = Not pCancel
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
        Return pShow
    End Function

    Private gCurrentColumnName As String
    ''' <summary>
    ''' Sort takes "column Asc" or "column Desc". The check marks show the last choice made from any
    ''' column, and Remove sort becomes available.
    ''' </summary>
    Private Sub mnuSortAsc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSortAsc.Click
        Try
            gDataView.Sort = gCurrentColumnName & " Asc"
            mnuSortAsc.Checked = True
            mnuSortDesc.Checked = False
            mnuRemoveSort.Enabled = True

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub mnuSortDesc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSortDesc.Click
        Try
            gDataView.Sort = gCurrentColumnName & " Desc"
            mnuSortDesc.Checked = True
            mnuSortAsc.Checked = False
            mnuRemoveSort.Enabled = True

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub mnuRemoveSort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemoveSort.Click
        Try
            gDataView.Sort = ""
            mnuSortDesc.Checked = False
            mnuSortAsc.Checked = False
            mnuRemoveSort.Enabled = False

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' ShowDefaultMessage goes through as ByRef, so a handler's answer reaches dgbMain.
    ''' </summary>
    Private Sub dgbMain_DataExceptionOccured( _
    ByVal DataException As System.Exception, _
    ByVal DataOperation As SharedLibraryData.DataOperationsEnum, _
    ByRef ShowDefaultMessage As Boolean) Handles dgbMain.DataExceptionOccured
        Me.DataExceptionOccuredEventRaiser( _
        DataException, DataOperation, ShowDefaultMessage)
    End Sub

    Private Sub DataExceptionOccuredEventRaiser( _
    ByVal DataException As System.Exception, _
    ByVal DataOperation As SharedLibraryData.DataOperationsEnum, _
    ByRef ShowDefaultMessage As Boolean)
        Try
            RaiseEvent DataExceptionOccured(DataException, DataOperation, ShowDefaultMessage)

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " New Properties (05-09-2005) "

    ''' <summary>
    ''' These pass through to dgbMain in the same way as DBRReadOnly and DBRBasicSelectStatment.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Property DBRSelectStatment() As String
        Get
            Return Me.dgbMain.SelectStatment
        End Get
        Set(ByVal Value As String)
            Me.dgbMain.SelectStatment = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Property DBRForiegnKeyName() As String
        Get
            Return Me.dgbMain.ForiegnKeyName
        End Get
        Set(ByVal Value As String)
            Me.dgbMain.ForiegnKeyName = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True)> _
    Property DBRAutoFill() As Boolean
        Get
            Return Me.dgbMain.AutoFill
        End Get
        Set(ByVal Value As Boolean)
            Me.dgbMain.AutoFill = Value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Re-raised with the grid as sender; exceptions from subscribers are reported.
    ''' </summary>
    Private Sub dgbMain_AfterInitialize(ByVal sender As Object) Handles dgbMain.AfterInitialize
        Try
            RaiseEvent AfterInitialize(Me)
        Catch er As Exception
            ErrorMessage(er, True)
        End Try

    End Sub

    Private Sub dgbMain_BeforeInitialize(ByVal sender As Object) Handles dgbMain.BeforeInitialize
        Try
            RaiseEvent BeforeInitialize(Me)
        Catch er As Exception
            ErrorMessage(er, True)
        End Try
    End Sub
End Class
