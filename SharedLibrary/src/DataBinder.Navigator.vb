' Implements the navigator bar of a data-binding user control: record movement, add, delete, undo,
' commit and search buttons. It also covers setup of connections, tables and adapters, and writing
' edited control values back into the bound row. The control is first set up by Initializer, which
' fills the button and panel arrays and picks a connection, and then by InitializeControl, which
' builds the data objects, optionally loads rows and moves to the last record. After that, button
' clicks, keys and timers drive MoveTo, and the row state drives the background colour.
' GetRowsCount and GetCurrentPos behave differently when gAutoFill is Instant, and much of the
' file depends on them.
#Region  "Imports"

Imports System
Imports System.Data
Imports OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports SharedLibrary.SLConstants
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibrarySharedComponents

Imports SharedLibrary.WindowsFormControls
#End Region

Partial Public Class DataBinder
    Inherits System.Windows.Forms.UserControl

#Region "Implements DataBinder Interface"
#Region "OnNavigating Event"

    ''' <summary>
    ''' Wraps the event in Try so an exception thrown by a subscriber is reported through
    ''' ErrorMessage instead of reaching the navigation code that raised it.
    ''' </summary>
    Protected Overridable Sub OnNavigating()
        Try
            RaiseEvent Navigating(Me)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region


    ' access both funciton and properities

    Public Function GetRowsCount(Optional ByVal pRequeryRowsCount As Boolean = False) As Integer
        ' There are three sources for the count. Outside Instant mode it is the loaded view's
        ' count, so an active row filter reduces it. In Instant mode with a requery, it is a
        ' COUNT(*) against the table, reusing the WHERE clause of the adapter's select command.
        ' Otherwise it is the cached gRowsCount stored by ManageDataLoading.
        Try
            If gAutoFill <> AutoFillEnum.Instant Then
                GetRowsCount = gDataView.Count
            ElseIf pRequeryRowsCount Then
                GetRowsCount = DLookUp("COUNT(*)", gDataTable.TableName, GetSqlClause(gOleDataAdapter.SelectCommand.CommandText, SqlClauseEnum.scWhere))
            Else
                GetRowsCount = gRowsCount
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Builds a detached row that mirrors the record as currently shown on screen. It starts from a
    ''' copy of the current row's values, or a blank row when there are no rows or the position is
    ''' -1. It then overwrites each bound column with its related control's value. The table itself
    ''' is not changed.
    ''' </summary>
    Public Function GetControlsValues() As DataRow
        Try
            Dim tRelatedControl As IEControl
            Dim tReturnDataRow As DataRow

            tReturnDataRow = gDataTable.NewRow
            If GetRowsCount() <> 0 And GetCurrentPos() <> -1 Then
                tReturnDataRow.ItemArray = gDataView(GetCurrentPos).Row.ItemArray
            Else
                tReturnDataRow = gDataTable.NewRow
            End If

            ' Each related control's value replaces the copied column value. CDBNull is applied
            ' before the assignment into the DataRow.
            For Each tRelatedControl In gRelatedControls
                With tRelatedControl
                    tReturnDataRow(.BoundColumnName) = CDBNull(Me.GetControlValue(tRelatedControl))
                End With
            Next

            Return tReturnDataRow
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns the DataRow behind the given view position, so it follows the view's sort and
    ''' filter. An out-of-range position is reported and yields Nothing.
    ''' </summary>
    Public Function GetOriginalValues(ByVal pPosition As Integer) As DataRow
        Try
            Return gDataView(pPosition).Row
        Catch ex As Exception
            ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

    Public Function GetOriginalValuesView(ByVal pPosition As Integer) As DataRowView
        Try
            Return gDataView(pPosition)
        Catch ex As Exception
            ErrorMessage(ex, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Finds the related grid whose data source resolves to the given table and returns the first
    ''' match. If no grid matches, the function falls through and returns Nothing.
    ''' </summary>
    Private Function GetBoundDataGrid(ByVal pDataTable As DataTable) As eDataGrid
        Try
            For Each tDataGrid As eDataGrid In gRelatedDataGrids
                If GetDataTable(tDataGrid.DataSource).Equals(pDataTable) Then _
                    Return tDataGrid
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' In Instant mode the position is always reported as 0; otherwise it is gPosition. The -1
    ''' returned on error is the value GetControlsValues checks before reading a row.
    ''' </summary>
    Private Function GetCurrentPos() As Integer
        Try
            If gAutoFill <> AutoFillEnum.Instant Then
                Return gPosition
            Else
                Return 0
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Chooses the English or the right-to-left prompt from the control's RightToLeft setting. The
    ''' title comes from the container form's caption. Button3 makes Cancel the default answer. In
    ''' left-to-right mode the options variable keeps its zero default, so no RTL layout flags are
    ''' passed.
    ''' </summary>
    Private Function ShowCloseConfirmationMessaage() As DialogResult
        Dim tMessage As String
        Dim tTitle As String
        Dim mRightLeftOption As MessageBoxOptions

        Try
            If Me.RightToLeft = RightToLeft.No Then
                tMessage = "Do you want to save changes ?"
                tTitle = gContainerForm.Text
            Else
                tMessage = "هل تريد حفظ التغييرات قبل الإغلاق ؟"
                tTitle = gContainerForm.Text
                mRightLeftOption = MessageBoxOptions.RtlReading Or MessageBoxOptions.RightAlign
            End If
            Return MessageBox.Show(tMessage, tTitle, MessageBoxButtons.YesNoCancel, _
                MessageBoxIcon.Warning, MessageBoxDefaultButton.Button3, _
                mRightLeftOption)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the close confirmation, this prompt always uses the right-to-left text and layout
    ''' flags, whatever RightToLeft is set to. OkOnly has the value zero, so adding it leaves the
    ''' YesNo buttons in place.
    ''' </summary>
    Private Function ShowCloseErrorMessage() As MsgBoxResult
        Return _
            MsgBox( _
                    "لا يمكن حفظ التعديلات على السجل الحالي لأن هناك أخطاء في بعض الإدخالات." & vbNewLine & _
                    "هل تريد ابقاء النافذة وتصحيح الأخطاء ؟", MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight + _
                    MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxRtlReading + _
                    MsgBoxStyle.OkOnly, ApplicationTitle.ToString() _
            )
    End Function

#End Region

    '---Establish Connection ------
    Public Sub InitializeConnection()
        ' The parameterless overload takes the shared main OLE connection from the resources
        ' manager. The overloads below instead assign a caller-supplied OLE or SQL connection
        ' directly.
        Try
            gOleConnection = SharedLibraryResourcesManager.OleMainConnection
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Public Sub InitializeConnection(ByVal pOleConnection As OleDbConnection)
        gOleConnection = pOleConnection
    End Sub

    Public Sub InitializeConnection(ByVal pSqlConnection As SqlConnection)
        gSqlConnection = pSqlConnection
    End Sub

    ''' <summary>
    ''' FillArrays must run before anything that walks gButtons, gPanels or gSeparators, such as
    ''' RepositionPanels and SetBackgroundColor.
    ''' </summary>
    Private Sub Initializer()
        FillArrays()
        InitializeConnection()
        SetImageList()
        TabStop = False
    End Sub

    ''' <summary>
    ''' Array indexes fix the order used elsewhere. Panel order 0 to 7 is the left-to-right order
    ''' RepositionPanels lays out, and the loops in this file assume exactly eight panels.
    ''' </summary>
    Private Sub FillArrays()
        Try
            gButtons(0) = btnNavLast
            gButtons(1) = btnNavBack
            gButtons(2) = btnNavNext
            gButtons(3) = btnNavFirst
            gButtons(4) = btnNew
            gButtons(5) = btnDelete
            gButtons(6) = btnUndo
            gButtons(7) = btnUndoAll
            gButtons(8) = btnCommit
            gButtons(9) = btnSearch

            gPanels(0) = pnl1
            gPanels(1) = pnl2
            gPanels(2) = pnl3
            gPanels(3) = pnl4
            gPanels(4) = pnl5
            gPanels(5) = pnl6
            gPanels(6) = pnl7
            gPanels(7) = pnl8

            gSeparators(0) = lblVSeparator1
            gSeparators(1) = lblVSeparator2
            gSeparators(2) = lblVSeparator3
            gSeparators(3) = lblVSeparator4
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#Region "Initialize DataBinder"
    ''' <summary>
    ''' Steps run in a fixed order. Grid binders initialize first, then tables, then adapters built
    ''' on them, then the related controls. Data is loaded unless in data-entry mode, and the
    ''' control moves to the last record. An exception at any step stops the remaining steps,
    ''' including AfterInitialize.
    ''' </summary>
    Public Sub InitializeControl()
        Dim tDataGridBinder As DataGridBinder

        Try
            For Each tDataGridBinder In gRelatedDataGridBinders
                tDataGridBinder.InitializeControl()
            Next

            Call BeforeInitializeEventRaiser()                          '#Version 4.1

            ManageGeneratingDataTables()
            ManageGeneratingDataAdapters()
            RecognizeRelatedControls()
            If Not gDataEntry Then ManageDataLoading()
            MoveTo(MoveToEnum.MT_LAST, False, 0)
            epMain.ContainerControl = gContainerForm
            ' Related-control notifications are switched on only after loading and the initial
            ' move, so anything gated by this flag is inactive during setup.
            gRelatedControlNotificationsEnabled = True
            Call AfterInitiliazeEventRaiser()                           '#Version 4.1
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub AfterInitiliazeEventRaiser()                            '#Version 4.1
        Try
            RaiseEvent AfterInitialize(Me)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub BeforeInitializeEventRaiser()                           '#Version 4.1
        Try
            RaiseEvent BeforeInitialize(Me)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Instant mode loads no rows here and only caches the row count. OnInitialize fills the table
    ''' between the BeforeLoadData and AfterLoadData events. Any other mode loads nothing at this
    ''' point.
    ''' </summary>
    Private Sub ManageDataLoading()
        If gAutoFill = AutoFillEnum.Instant Then
            gRowsCount = GetRowsCount(True) 'Fill count of records when the panel initialized
        ElseIf gAutoFill = AutoFillEnum.OnInitialize Then
            Call BeforeLoadDataEventRaiser()                            '#Version 4.1
            LoadData()
            Call AfterLoadDataEventRaiser()                            '#Version 4.1
        End If
    End Sub

    Private Sub BeforeLoadDataEventRaiser()                            '#Version 4.1
        Try
            RaiseEvent BeforeLoadData(Me)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub AfterLoadDataEventRaiser()                             '#Version 4.1
        Try
            RaiseEvent AfterLoadData(Me)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills gDataTable through the OLE adapter and marks the data as loaded. On failure the error
    ''' is shown, gDataLoaded keeps its value, and the function returns the default False.
    ''' </summary>
    Public Function LoadData() As Boolean
        Try
            gOleDataAdapter.Fill(gDataTable)
            gDataLoaded = True
            Return True
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region "Form Methods"

    Public ReadOnly Property DataLoaded() As Boolean
        Get
            Return gDataLoaded
        End Get
    End Property

    ''' <summary>
    ''' Packs the visible panels side by side from x = 0, two pixels below the horizontal separator.
    ''' Hidden panels are skipped and keep their old location. For example, pnl1 (width 100)
    ''' visible, pnl2 hidden and pnl3 (width 40) visible gives pnl1 at 0, pnl3 at 100, and the next
    ''' visible panel at 140.
    ''' </summary>
    Public Sub RepositionPanels()
        Dim tPanel As Panel ' Container for controls
        Dim tLeft As Integer
        Dim tTop As Integer
        Dim tIndex As Integer

        Try
            LockLayout(Me)
            tTop = lblHSeparator.Bottom + 2
            For tIndex = 0 To 7
                tPanel = gPanels(tIndex)
                With tPanel
                    If .Visible Then
                        .Left = tLeft
                        .Top = tTop
                        tLeft = .Right
                    End If
                End With
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' UnLockLayout sits in Finally so layout is released even when positioning throws.
            UnLockLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Passing pReposition = False lets a caller change several panels and reposition once at the
    ''' end. The return value simply echoes pVisible.
    ''' </summary>
    Private Function SetPanelVisible(ByVal pPanel As PanelsEnum, ByVal pVisible As Boolean, _
            ByVal pReposition As Boolean) As Boolean
        Select Case pPanel
            Case PanelsEnum.PNL1_Navigation
                pnl1.Visible = pVisible
            Case PanelsEnum.PNL2_AddNew
                pnl2.Visible = pVisible
            Case PanelsEnum.PNL3_Delete
                pnl3.Visible = pVisible
            Case PanelsEnum.PNL4_Undo
                pnl4.Visible = pVisible
            Case PanelsEnum.PNL5_UndoAll
                pnl5.Visible = pVisible
            Case PanelsEnum.PNL6_Commit
                pnl6.Visible = pVisible
            Case PanelsEnum.PNL7_Search
                pnl7.Visible = pVisible
            Case PanelsEnum.PNL8_Position
                pnl8.Visible = pVisible
        End Select
        If pReposition Then RepositionPanels()
        Return pVisible
    End Function

    Private Sub SetBackgroundColorByState(ByVal pDataOperation As DataOperationsEnum)
        Try
            If ChangeColorByState Then
                Select Case pDataOperation
                    Case DataOperationsEnum.Update
                        ' An Update colour is applied only when the current row is attached to a
                        ' table. A detached row therefore keeps whatever colour it already had.
                        If CurrentRow.RowState <> DataRowState.Detached Then _
                            SetBackgroundColor(gUpdatedRowColor)

                    Case DataOperationsEnum.Insert
                        SetBackgroundColor(gNewRowColor)
                    Case DataOperationsEnum.None
                        SetBackgroundColor(SystemColors.Control)
                End Select
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when the colour is unchanged. Otherwise it recolours the control, all eight
    ''' panels and every Button directly inside a panel. Both BackColor and ForeColor of those
    ''' buttons are set to the same colour.
    ''' </summary>
    Public Sub SetBackgroundColor(ByVal pColor As Color)
        If pColor <> Me.BackColor Then
            Dim tPanel As Panel
            Dim tControl As Control
            Dim i As Integer
            Me.BackColor = pColor
            For i = 0 To 7
                tPanel = gPanels(i)
                tPanel.BackColor = pColor
                For Each tControl In tPanel.Controls
                    If TypeOf tControl Is Button Then
                        tControl.BackColor = pColor
                        tControl.ForeColor = pColor
                    End If
                Next
            Next
        End If
    End Sub

#Region "Navigator Buttons event handlers"
    Private Sub btnNew_Click( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs _
        ) Handles btnNew.Click
        Dim tResult As Boolean
        ' AddNewRow receives True only when at least one row already exists. After a successful
        ' add, listeners are told the position moved before focus returns to the form.
        tResult = AddNewRow(GetRowsCount > 0)
        If tResult = True Then
            PositionChanged(gPosition, PositionChangingReason.Moving)
            ReturnFocus() ' return focus tpo the first focus-eligible control
        End If
    End Sub

    Private Sub btnNavNext_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btnNavNext.Click
        MoveTo(MoveToEnum.MT_NEXT, True, 0)
        ReturnFocus() ' return focus tpo the first focus-eligible control
    End Sub

    Private Sub btnNavBack_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btnNavBack.Click
        MoveTo(MoveToEnum.MT_PREVIOUS, True, 0)
        ReturnFocus() ' return focus tpo the first focus-eligible control
    End Sub

    Private Sub btnNavLast_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs _
        ) Handles btnNavLast.Click
        MoveTo(MoveToEnum.MT_LAST, True, 0)
        ReturnFocus() ' return focus tpo the first focus-eligible control
    End Sub

    Private Sub btnNavFirst_Click( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs _
        ) Handles btnNavFirst.Click
        MoveTo(MoveToEnum.MT_FIRST, True, 0)
        ReturnFocus() ' return focus tpo the first focus-eligible control
    End Sub

    Private Sub btnDelete_Click( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs _
        ) Handles btnDelete.Click
        If DeleteRow() Then
            ' After a successful delete, the first button state depends on whether commits are
            ' instant. Listeners are then notified with the Deletion reason. ReturnFocus runs
            ' whether or not the delete succeeded.
            EnableButtons(Not gIsInstantCommit, TriState.UseDefault, TriState.UseDefault, _
                TriState.UseDefault, TriState.UseDefault, TriState.False, TriState.True)
            PositionChanged(gPosition, PositionChangingReason.Deletion)
        End If
        ReturnFocus() ' return focus tpo the first focus-eligible control
    End Sub

    ''' <summary>
    ''' Releasing the left button ends press-and-hold navigation. It stops both timers and clears
    ''' gEnableTimerAgain so no timer re-arms itself.
    ''' </summary>
    Private Sub OnNavigatingButtonMouseUp _
    (ByVal sender As System.Object, ByVal e As MouseEventArgs) Handles btnNavBack.MouseUp, btnNavNext.MouseUp
        Try
            If e.Button = MouseButtons.Left Then
                gEnableTimerAgain = False
                tmrMove.Enabled = False
                tmrPreMove.Enabled = False
                ReturnFocus() ' return focus tpo the first focus-eligible control
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Press-and-hold on Back or Next records the direction in gNavButtonPressed and starts the
    ''' pre-move timer, but only when continuous navigation is allowed. Any error here silently
    ''' cancels the hold instead of showing a message.
    ''' </summary>
    Private Sub OnNavigatingButtonMouseDown _
    (ByVal sender As System.Object, ByVal e As MouseEventArgs) Handles btnNavBack.MouseDown, btnNavNext.MouseDown
        Try
            If e.Button = MouseButtons.Left Then
                If gIsContiniousNavigatingAllowed Then
                    If sender Is btnNavNext Then
                        gNavButtonPressed = MoveToEnum.MT_NEXT
                    ElseIf sender Is btnNavBack Then
                        gNavButtonPressed = MoveToEnum.MT_PREVIOUS
                    End If
                    gEnableTimerAgain = True
                    tmrPreMove.Enabled = True
                End If
            End If
        Catch ex As Exception
            gEnableTimerAgain = False
            tmrPreMove.Enabled = False
        End Try
    End Sub

    Private Sub OnNavigatingButtonEnabled _
    (ByVal sender As System.Object, ByVal e As EventArgs) Handles btnNavBack.EnabledChanged, btnNavNext.EnabledChanged
        'Stop navigating when the button is disabled
        If Not DirectCast(sender, Button).Enabled Then
            ' A nav button becoming disabled ends the hold even without a MouseUp.
            gEnableTimerAgain = False
            tmrMove.Enabled = False
        End If
    End Sub

#End Region

    Private Sub btnCommit_Click( _
            ByVal sender As Object, _
            ByVal e As EventArgs _
        ) Handles btnCommit.Click
        CommitChanges()
        ReturnFocus() ' return focus tpo the first focus-eligible control
    End Sub

    Private Sub btnUndoAll_Click( _
            ByVal sender As Object, _
            ByVal e As EventArgs _
        ) Handles btnUndoAll.Click
        Dim tResult As MsgBoxResult

        ' The confirmation text and RTL flags follow RightToLeft. OkOnly adds zero, so the buttons
        ' stay Yes/No.
        If Me.RightToLeft = RightToLeft.No Then
            tResult = _
            MsgBox( _
                "Are you sure you want to undo all the changes you made?", _
            MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, _
            ApplicationTitle.ToString() _
            )
        Else
            tResult = _
            MsgBox( _
                "هل تريد بالتأكيد التراجع عن كل التغييرات التي أجريتها مؤخراً؟", _
                MsgBoxStyle.MsgBoxRight + MsgBoxStyle.MsgBoxRtlReading + _
                MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, _
                ApplicationTitle.ToString() _
            )
        End If

        ' Only a Yes answer undoes changes, resets the button states and clears the dirty flag.
        ' Focus is returned whatever the answer.
        If tResult = MsgBoxResult.Yes Then
            UndoAll()
            EnableButtons(TriState.False, TriState.UseDefault, TriState.UseDefault, _
                TriState.UseDefault, TriState.UseDefault, TriState.False, TriState.False)
            SetDirty(False)
        End If
        ReturnFocus() ' return focus tpo the first focus-eligible control
    End Sub

    Private Sub btnSearch_Click( _
            ByVal sender As Object, _
            ByVal e As EventArgs _
        ) Handles btnSearch.Click
        ManageSearch()
    End Sub

    ''' <summary>
    ''' The search button toggles. With a filter active, one click clears it and resets the button
    ''' image. With no filter, SearchRequested lets a handler supply a filter and/or a row key
    ''' through ByRef arguments.
    ''' </summary>
    Private Sub ManageSearch()
        Dim tOldFilter As String
        Dim tNewKeyValue As Guid
        Try
            If gFilter <> "" Then
                gFilter = ""
                ClearRowFilter()
                SetSearchButtonImage(False)
            Else
                ' The key is passed as a Guid variable so the handler's ByRef value comes back; a
                ' converted expression would pass a copy and lose it.
                tOldFilter = gFilter
                SearchRequestedEventRaiser(gFilter, tNewKeyValue)
                ' This branch is entered only with gFilter empty, so tOldFilter is "" and a change
                ' means the handler supplied a filter. A filter that SetRowFilter rejects is
                ' discarded and the view is cleared.
                If gFilter <> tOldFilter Then
                    If gFilter <> "" Then
                        If Not SetRowFilter(gFilter) Then
                            gFilter = ""
                            ClearRowFilter()
                        End If
                    Else
                        ClearRowFilter()
                    End If
                    SetSearchButtonImage(gFilter <> "")
                End If

                ' A returned key takes priority and jumps to that row. Without a key, a newly
                ' applied filter moves to the first visible record.
                If Not IsVoid(tNewKeyValue) Then
                    SearchForRow(tNewKeyValue)
                ElseIf gFilter <> tOldFilter Then
                    MoveTo(MoveToEnum.MT_FIRST, False, 0)
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' ByRef lets the handler's changes to the filter and key flow back to ManageSearch.
    ''' </summary>
    Private Sub SearchRequestedEventRaiser(ByRef pFilter As String, ByRef pKeyValue As Guid)
        Try
            RaiseEvent SearchRequested(Me, pFilter, pKeyValue)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub DataNavigator_KeyDown( _
            ByVal sender As Object, _
            ByVal e As KeyEventArgs _
        ) Handles Me.KeyDown
        ' PageDown and PageUp step one record, and with Ctrl they jump to the last or first
        ' record. PerformClick routes these keys through the same click handlers as the buttons.
        Select Case e.KeyCode
            Case Keys.PageDown
                If Not e.Control Then
                    btnNavNext.PerformClick()
                Else : btnNavLast.PerformClick()
                End If
            Case Keys.PageUp
                If Not e.Control Then
                    btnNavBack.PerformClick()
                Else : btnNavFirst.PerformClick()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Enter takes a one-based record number. For example, typing 3 with 10 rows moves to index 2.
    ''' An out-of-range value such as 0 or 11, or an empty box, restores the current position's
    ''' display. Non-numeric text makes CInt throw, which is reported through ErrorMessage.
    ''' </summary>
    Private Sub txtPos_KeyUp( _
            ByVal sender As Object, _
            ByVal e As KeyEventArgs _
        ) Handles txtPos.KeyUp
        Try
            Dim tValue As Integer
            If e.KeyCode = Keys.Enter And txtPos.Text <> "" Then
                tValue = CInt(txtPos.Text)
                If tValue >= 1 And tValue <= GetRowsCount Then
                    MoveTo(MoveToEnum.MT_RECORD, True, tValue - 1)
                Else : txtPos.Text = CStr(GetCurrentPos() + 1)
                End If
            ElseIf e.KeyCode = Keys.Enter And txtPos.Text = "" Then
                txtPos.Text = CStr(GetCurrentPos() + 1)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region

#Region "Change the position according to the related control"

    ''' <summary>
    ''' Validated handler for a related control. It remembers the control for focus handling, except
    ''' for radio buttons. Grids are skipped. For other controls the event args capture the row,
    ''' column and control value before WriteValue runs. The value is written and AfterUpdateColumn
    ''' raised only when the control reports itself dirty.
    ''' </summary>
    Private Sub OnRelatedControlValidated(ByVal sender As Object, ByVal e As EventArgs)
        Dim tRC As IEControl
        Dim tDataColumnPostEventArgs As DataColumnPostEventArgs

        Try
            If Not TypeOf (sender) Is RadioButton Then gLastFocusedControl = CType(sender, Control)
            tRC = DirectCast(sender, IEControl)
            If Not TypeOf (tRC) Is eDataGrid Then
                tDataColumnPostEventArgs = _
                    New DataColumnPostEventArgs( _
                        gDataView(GetCurrentPos).Row, _
                        gDataTable.Columns(tRC.BoundColumnName), _
                        GetControlValue(tRC) _
                )
                If tRC.IsDirty Then
                    WriteValue(tRC)
                    ClearControlError(tRC)
                    RaiseEvent AfterUpdateColumn(tDataColumnPostEventArgs)
                End If

            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Compares string forms, so a stored 5 and a control value "5" count as equal. The stored
    ''' value goes through nz with an empty-string fallback. A value present on only one side counts
    ''' as changed, and any exception also counts as changed.
    ''' </summary>
    Private Function IsControlDirty(ByVal pIEControl As IEControl) As Boolean
        Dim tOldValue As Object
        Dim tNewValue As Object

        Try
            tOldValue = nz(CurrentRowView(pIEControl.BoundColumnName), CObj(""))
            tNewValue = pIEControl.Value
            If Not IsNothing(tNewValue) Then
                If Not IsNothing(tOldValue) Then
                    Return (tNewValue.ToString <> tOldValue.ToString)
                Else : Return True
                End If
            ElseIf Not IsNothing(tOldValue) Then
                Return True
            Else : Return False
            End If
        Catch ex As Exception
            Return True
        End Try
    End Function

#End Region

End Class
