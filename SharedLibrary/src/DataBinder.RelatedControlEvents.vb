' Connects the binder to the controls registered with it and to the form that hosts it.
' Registration sorts each control into one of three lists by its runtime type name. Validating,
' change and value-change handlers check values against the current row, write them into the data,
' mark the binder dirty and switch button states. Handlers on the container form auto-initialize
' the binder on load and, on closing, prompt or commit. Two timers repeat navigation while a
' navigation button keeps focus.
Imports SharedLibraryData

Partial Public Class DataBinder
    Inherits System.Windows.Forms.UserControl


#Region " Related controls events "


    ''' <summary>
    ''' Gives callers read access to gLastDataOperation but no way to change it.
    ''' </summary>
    Public ReadOnly Property LastDataOperation() As DataOperationsEnum
        Get
            Return gLastDataOperation
        End Get
    End Property

    ''' <summary>
    ''' Only edited controls are checked. BeforeUpdateColumn handlers may cancel, or change the
    ''' message, the error icon and the invalidation type before the icon is set or cleared. Setting
    ''' e.Cancel keeps focus in the control, as WinForms validation does.
    ''' </summary>
    Private Sub OnRelatedControlValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try

            Dim lControl As IEControl
            ' A sender that does not implement IEControl throws here, and the Catch reports it.
            lControl = CType(sender, IEControl)

            If Not lControl.IsDirty Then Exit Sub

            If TypeOf (lControl) Is eDataGrid Then

            Else
                Dim lRow As DataRow
                Dim lColumn As DataColumn
                ' The row is read through the view at GetCurrentPos, so the check targets the row
                ' currently shown.
                lRow = gDataView.Item(GetCurrentPos).Row
                lColumn = gDataTable.Columns(lControl.BoundColumnName)


                Dim lInvalidationType As InvalidationTypeEnum
                ' Automatic column checks run only when gAutoValidation is on. Otherwise the
                ' variable keeps the enum's default value.
                If gAutoValidation Then
                    lInvalidationType = GetColumnInvalidationType(lColumn, GetControlValue(lControl))
                End If

                ' The icon flag starts True only when gDisplayErrorIcon is set and the check found
                ' a problem. Handlers can still override it.
                Dim nda As DataColumnPreEventArgs = New DataColumnPreEventArgs(lRow, lColumn, GetControlValue(CType(sender, IEControl)), lInvalidationType, CBool(IIf((gDisplayErrorIcon = True And lInvalidationType <> InvalidationTypeEnum.Valid), True, False)))
                ' The handler receives the arguments ByRef, so anything it sets on nda is read
                ' back below.
                RaiseEvent BeforeUpdateColumn(nda)

                If nda.Cancel = True Then
                    e.Cancel = True
                End If

                ' Example: the icon is on, the message is empty and the type is Valid. The type
                ' becomes JustInvalid and the tip comes from GetProperInvalidationTip. A handler
                ' message such as "Too long" with type Valid is shown as given.
                If nda.DisplayErrorIcon = True Or nda.Message <> "" Then
                    ' This stops a Valid type from reaching GetProperInvalidationTip when no
                    ' message exists.
                    If nda.InvalidationType = InvalidationTypeEnum.Valid And nda.Message = "" Then
                        nda.InvalidationType = InvalidationTypeEnum.JustInvalid
                    End If

                    If nda.Message = "" Then
                        nda.Message = GetProperInvalidationTip(nda.InvalidationType)
                    End If
                    SetControlError(CType(lControl, Control), nda.Message)

                ElseIf nda.DisplayErrorIcon = False Then
                    ClearControlError(lControl)
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the control's value into the data and marks the binder dirty. While
    ''' gRelatedControlsValueChangedNotificationEnabled is off, value changes leave both untouched.
    ''' </summary>
    Private Sub OnRelatedControlValueCahnged(ByVal sender As IEControl)
        Try
            If gRelatedControlsValueChangedNotificationEnabled Then
                WriteValue(CType(sender, IEControl))

                SetDirty(True)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Buttons are switched only on the move from clean to dirty. Later edits only recolor the
    ''' background.
    ''' </summary>
    Private Sub ControlChanged(ByVal pControl As IEControl)
        If Not CanUpdateCurrentRow() Then Exit Sub
        If Not gIsDirty Then

            EnableButtons(CInt(TriState.True), gIsDeletionAllowed, gIsAdditionAllowed, True, False, False, False)
            ' The first EnableButtons call runs for every row. Rows that already existed before
            ' this edit also get a second call: it sets the last two positions to True for
            ' ordinary controls, and only the last one for grids, passing UseDefault for the rest.
            If CurrentRow.RowState <> CInt(DataRowState.Added) Then
                If Not (TypeOf (pControl) Is eDataGrid) Then
                    EnableButtons(CInt(TriState.UseDefault), CInt(TriState.UseDefault), CInt(TriState.UseDefault), CInt(TriState.UseDefault), CInt(TriState.UseDefault), CInt(TriState.True), CInt(TriState.True))
                Else
                    EnableButtons(CInt(TriState.UseDefault), CInt(TriState.UseDefault), CInt(TriState.UseDefault), CInt(TriState.UseDefault), CInt(TriState.UseDefault), CInt(TriState.UseDefault), CInt(TriState.True))
                End If
            End If
        End If

        SetBackgroundColorByState(DataOperationsEnum.Update)
    End Sub

    ''' <summary>
    ''' When updating is not allowed, only a newly added row may be edited. Example: with
    ''' gIsUpdatingAllowed False, a missing row gives False, an Added row gives True and an
    ''' Unchanged row gives False. With updating allowed it always gives True.
    ''' </summary>
    Private Function CanUpdateCurrentRow() As Boolean
        If Not gIsUpdatingAllowed Then
            ' OrElse stops RowState from being read when CurrentRow is Nothing.
            If Not (CurrentRow IsNot Nothing) OrElse CurrentRow.RowState <> CInt(DataRowState.Added) Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' gIsDirty is set in Finally, after ControlChanged, so ControlChanged still sees the earlier
    ''' clean state and switches the buttons. It is set True even when notifications are off or
    ''' ControlChanged throws.
    ''' </summary>
    Private Sub OnRelatedControlChanged(ByVal sender As IEControl)
        If CanUpdateCurrentRow() Then
            Try
                If gRelatedControlNotificationsEnabled Then
                    ControlChanged(CType(sender, IEControl))
                End If
            Catch ex As Exception
                ErrorMessage(ex, True)
            Finally
                gIsDirty = True
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Sorting uses the exact type name, so a subclass of eDataGrid lands in gRelatedControls. A
    ''' control registered twice is added twice. After an exception the function returns its
    ''' default, False.
    ''' </summary>
    Public Function RegisterRelatedControl(ByVal pControl As System.Windows.Forms.Control) As Boolean
        Try
            Dim lControlTypeName As String
            lControlTypeName = pControl.GetType.Name
            Select Case lControlTypeName
                Case "DataGridBinder"
                    gRelatedDataGridBinders.Add(pControl)
                Case "eDataGrid"
                    gRelatedDataGrids.Add(pControl)
                Case Else
                    gRelatedControls.Add(pControl)
            End Select

            Return True
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function


    ''' <summary>
    ''' Only gRelatedControls is walked; grids and grid binders keep their state. Each element is
    ''' cast to IEControl by the loop variable.
    ''' </summary>
    Private Sub EnableAllRelatedControls(ByVal pEnable As Boolean)
        Dim lControl As IEControl
        For Each lControl In gRelatedControls
            EnableRelatedControl(lControl, pEnable)
        Next
    End Sub

    Private Sub EnableRelatedControl(ByVal pControl As IEControl, ByVal pEnable As Boolean)
        ' Text boxes become read-only rather than disabled, so their text stays selectable.
        If TypeOf pControl Is TextBoxBase Then
            CType(pControl, TextBoxBase).ReadOnly = Not pEnable
        Else
            CType(pControl, Control).Enabled = pEnable
        End If
    End Sub

    ''' <summary>
    ''' Positions run from 1 to Count. The first match is removed and the function returns at once,
    ''' so shifted positions are never read. A control that is not found still gives True, and only
    ''' one copy of a duplicate is removed.
    ''' </summary>
    Public Function UnRegisterRelatedControl(ByVal pControl As System.Windows.Forms.Control) As Boolean
        Try
            Dim lControlTypeName As String
            lControlTypeName = pControl.GetType.Name
            Dim I As Integer, J As Integer
            Select Case lControlTypeName
                Case "DataGridBinder"
                    J = gRelatedDataGridBinders.Count()
                    For I = 1 To J
                        If gRelatedDataGridBinders(I) Is pControl Then
                            gRelatedDataGridBinders.Remove(I)
                            Return True
                        End If
                    Next
                Case "eDataGrid"
                    J = gRelatedDataGrids.Count()
                    For I = 1 To J
                        If gRelatedDataGrids(I) Is pControl Then
                            gRelatedDataGrids.Remove(I)
                            Return True
                        End If
                    Next
                Case Else
                    J = gRelatedControls.Count()
                    For I = 1 To J
                        If gRelatedControls(I) Is pControl Then
                            gRelatedControls.Remove(I)
                            Return True
                        End If
                    Next
            End Select

            Return True
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' While the binder is locked, focus is pulled back to the binder as soon as a related control
    ''' is entered.
    ''' </summary>
    Private Sub OnRelatedControlEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        If gIsLocked Then
            Me.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Mono loads the binder before its form counts as visible, when every panel reads hidden, so
    ''' the panels are laid out again once the binder shows.
    ''' </summary>
    Private Sub DataBinder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load, MyBase.VisibleChanged
        RepositionPanels()
    End Sub

    ''' <summary>
    ''' Only the first form found is kept; later reparenting does not replace it. Assigning
    ''' gContainerForm connects its Load and Closing handlers below.
    ''' </summary>
    Private Sub DataBinder_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If IsNothing(gContainerForm) Then
            Dim lForm As Form
            lForm = MyBase.FindForm
            If Not (IsNothing(lForm)) Then
                gContainerForm = lForm
            End If
        End If
    End Sub

    ''' <summary>
    ''' Auto-initialization runs at run time only, never in the designer.
    ''' </summary>
    Private Sub gContainerForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles gContainerForm.Load
        Try
            If Not DesignMode Then
                If Me.gAutoInitialize Then
                    Me.InitializeControl()
                End If
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub


    ''' <summary>
    ''' The close logic runs only when gPerformCloseActions is set and unsaved edits exist. A row
    ''' rejected by BeforeUpdateRowEventRaiser asks the user first. Answering Yes keeps the form
    ''' open; any other answer lets it close unsaved.
    ''' </summary>
    Private Sub gContainerForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gContainerForm.Closing
        Try
            If Not gPerformCloseActions Then Exit Sub

            If Not gIsDirty Then Exit Sub
            If Not BeforeUpdateRowEventRaiser() Then
                If ShowCloseErrorMessage() = MsgBoxResult.Yes Then
                    e.Cancel = True
                End If
                Exit Sub
            End If
            If gDislpayCloseMessage Then
                Dim lResult As DialogResult
                lResult = ShowCloseConfirmationMessaage()
                Select Case lResult
                    Case Windows.Forms.DialogResult.Yes
                        ' WriteValues copies pending control values into the row before
                        ' CommitChanges, so the last edits are saved. No closes without saving,
                        ' Cancel keeps the form open, and the other results change nothing.
                        WriteValues(CurrentRowView)
                        If Not CommitChanges() Then
                            If ShowCloseErrorMessage() = MsgBoxResult.Yes Then
                                e.Cancel = True
                            End If
                        End If
                    Case Windows.Forms.DialogResult.No

                    Case Windows.Forms.DialogResult.Cancel
                        e.Cancel = True
                    Case Windows.Forms.DialogResult.Ignore

                    Case Windows.Forms.DialogResult.Abort

                    Case Windows.Forms.DialogResult.Retry

                End Select
            Else
                ' Without the prompt, only instant-commit mode saves on close; otherwise the edits
                ' are dropped as the form closes.
                If gIsInstantCommit Then
                    WriteValues(CurrentRowView)
                    If Not CommitChanges() Then
                        If ShowCloseErrorMessage() = MsgBoxResult.Yes Then
                            e.Cancel = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The dirty flag is cleared before AfterUndo fires, so handlers see a clean binder and the
    ''' restored row.
    ''' </summary>
    Private Sub btnUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        UndoChanges()
        SetDirty(False)
        AfterUndoEventRaiser()
    End Sub

    ''' <summary>
    ''' Handler exceptions are reported here instead of reaching the click handler.
    ''' </summary>
    Private Sub AfterUndoEventRaiser()
        Try
            RaiseEvent AfterUndo(Me, CurrentRowView)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub


    ''' <summary>
    ''' Gives a single start delay, then passes repeating to tmrMove and switches itself off.
    ''' </summary>
    Private Sub tmrPreMove_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPreMove.Tick
        tmrMove.Enabled = True
        tmrPreMove.Enabled = False
    End Sub

    Private Sub tmrMove_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrMove.Tick
        Try
            ' The timer is stopped before MoveTo so a slow move cannot start a second tick.
            tmrMove.Enabled = False

            MoveTo(gNavButtonPressed, True, 0)

            ' Repeating continues only while Next or Back has focus and gEnableTimerAgain is set.
            If (btnNavNext.Focused Or btnNavBack.Focused) And gEnableTimerAgain Then
                tmrMove.Enabled = True
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the binder stops both timers and blocks tmrMove from restarting itself.
    ''' </summary>
    Private Sub DataBinder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        gEnableTimerAgain = False
        tmrMove.Enabled = False
        tmrPreMove.Enabled = False
    End Sub

    Public Delegate Sub AfterCommitEventHandler(ByVal sender As Object)
    Public Delegate Sub AfterDeleteRowEventHandler(ByVal Row As DataRow)
    Public Delegate Sub AfterInitializeEventHandler(ByVal sender As Object)
    Public Delegate Sub AfterInsertRowEventHandler()
    Public Delegate Sub AfterLoadDataEventHandler(ByVal sender As Object)
    Public Delegate Sub AfterUndoEventHandler(ByVal sender As Object, ByVal RowAfterUndo As DataRowView)
    Public Delegate Sub AfterUpdateColumnEventHandler(ByVal e As DataColumnPostEventArgs)
    Public Delegate Sub AfterUpdateRowEventHandler(ByVal Row As DataRowView)

    Public Enum AutoFillEnum
        No = 0
        OnInitialize = 1
        Instant = 2
    End Enum

    ''' <summary>
    ''' A ByRef Cancel lets any handler veto the operation.
    ''' </summary>
    Public Delegate Sub BeforeCommitEventHandler(ByRef Cancel As Boolean)
    Public Delegate Sub BeforeDeleteRowEventHandler(ByVal Row As DataRowView, ByRef Cancel As Boolean)
    Public Delegate Sub BeforeFetchRowEventHandler(ByRef pKeyValue As Object)

    Private Structure BeforeFilterState
        Public DeletionAllowed As Boolean
        Public AdditionAllowed As Boolean
        Public Position As Integer
    End Structure

    Public Delegate Sub BeforeInitializeEventHandler(ByVal sender As Object)
    Public Delegate Sub BeforeInsertRowEventHandler(ByVal Row As DataRowView, ByRef Cancel As Boolean)
    Public Delegate Sub BeforeLoadDataEventHandler(ByVal sender As Object)
    ''' <summary>
    ''' The arguments are passed ByRef so the validating handler above can read back the handler's
    ''' changes.
    ''' </summary>
    Public Delegate Sub BeforeUpdateColumnEventHandler(ByRef e As DataColumnPreEventArgs)
    Public Delegate Sub BeforeUpdateRowEventHandler(ByVal Row As DataRowView, ByRef Cancel As Boolean)
    Public Delegate Sub CurrentEventHandler(ByVal CurrentRow As DataRowView)
    Public Delegate Sub DataExceptionOccuredEventHandler(ByVal DataException As Exception, ByVal DataOperation As DataOperationsEnum, ByRef ShowDefaultMessage As Boolean)
    Friend Delegate Sub FormLoadEventHandler(ByVal sender As Object)

    Public Enum IndexOrderEnum
        Ascending = 1
        Descending = 2
    End Enum

    ''' <summary>
    ''' Each value is a separate power of two.
    ''' </summary>
    Public Enum MoveToEnum
        MT_FIRST = 1
        MT_NEXT = 2
        MT_PREVIOUS = 4
        MT_LAST = 8
        MT_RECORD = 16
    End Enum

    Public Delegate Sub NavigatingEventHandler(ByVal sender As Object)

    ''' <summary>
    ''' Numbered 0 through 7 in order.
    ''' </summary>
    Private Enum PanelsEnum
        PNL1_Navigation = 0
        PNL2_AddNew = 1
        PNL3_Delete = 2
        PNL4_Undo = 3
        PNL5_UndoAll = 4
        PNL6_Commit = 5
        PNL7_Search = 6
        PNL8_Position = 7
    End Enum

    Public Enum PositionChangingReason
        Insertion = 1
        Deletion = 2
        Moving = 4
    End Enum

    Public Enum RelatedControlType
        ctGUID = 1
        ctDataGrid = 2
        ctScalar = 4
    End Enum

    ''' <summary>
    ''' Filter and KeyValue are ByRef so a handler can hand back a filter and a key.
    ''' </summary>
    Public Delegate Sub SearchRequestedEventHandler(ByVal sender As Object, ByRef Filter As String, ByRef KeyValue As Guid)
End Class
