' Extends a Windows Forms combo box so that one Value property works whether the list comes from a
' bound DataTable, plain items, ValueItem entries, or, when the list is empty, a lookup table or a
' database lookup. The list is loaded from the RowSource SQL either when RowSource is set or on
' drop-down, optionally filtered by the typed text. Enter snapshots the value and text, and
' Validating compares against that snapshot through IsDirty and IsValid before raising
' BeforeUpdate. Validated then raises AfterUpdate only if BeforeUpdate was not cancelled. A
' non-empty ColumnWidths switches to owner drawing of multi-column rows. An optional criteria
' button opens an owner-drawn menu of comparison operators, which GetCriteria combines with the
' value to build a filter condition.
Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization

Partial Public Class eComboBox
    Implements IEControl

#Region " Declarations "
    ''' <summary>
    ''' Raised at the end of SetValue each time an assignment completes without an exception,
    ''' including clears and re-assignments of the same value.
    ''' </summary>
    Public Event ValueChanged As IEControl.ValueChangedEventHandler Implements IEControl.ValueChanged

    ''' <summary>
    ''' Raised from SelectionChangeCommitted when gRaiseChangedEvent is set, and from KeyDown when
    ''' Delete clears the value; the Delete path does not check gRaiseChangedEvent.
    ''' </summary>
    Public Event Changed As IEControl.ChangedEventHandler Implements IEControl.Changed

    ''' <summary>
    ''' Raised by BeforeUpdateControlEventRaiser during Validating; handlers may change the
    ''' arguments' Cancel and IconTip, and both are read back after the event returns.
    ''' </summary>
    Public Event BeforeUpdate As IEControl.BeforeUpdateEventHandler Implements IEControl.BeforeUpdate

    ''' <summary>
    ''' Raised from Validated only when the preceding BeforeUpdate pass was not cancelled.
    ''' </summary>
    Public Event AfterUpdate As IEControl.AfterUpdateEventHandler Implements IEControl.AfterUpdate
    ' This event is raised when the Criteria Operator of the control gets changed
    Public Event CriteriaOperatorChanged(ByVal sender As Object)

    ''' <summary>
    ''' Raised on Leave when RaiseNotInList is set, the style is editable, the list has items, and
    ''' the typed text has no exact match among them.
    ''' </summary>
    Public Event NotInList(ByVal sender As Object)

    ''' <summary>
    ''' CriteriaValue is ByRef, so a handler can rewrite the typed filter text before
    ''' ManageInstantFetching builds its condition; returning "*" or "%" loads the whole row source.
    ''' </summary>
    Public Event PreFetch(ByVal sender As Object, ByRef CriteriaValue As String)

    ''' <summary>
    ''' Criteria is ByRef and raised at the end of GetCriteria, so a handler can replace or supply
    ''' the condition that GetCriteria returns, even when the control built none.
    ''' </summary>
    Public Event CriteriaRequested(ByVal sender As Object, ByRef Criteria As String)


    ''' <summary>
    ''' Always keeps the drop-down arrow visible; WhenFocus covers the arrow with
    ''' lblComboButtonHider whenever the control does not have focus.
    ''' </summary>
    Public Enum DisplayComboButtonEnum
        Always = 1
        WhenFocus = 2
    End Enum

    ''' <summary>
    ''' Read by the RowSource setter (OnLoad), by FillList (to lock layout in the two drop-down
    ''' modes) and by ManageInstantFetching (the two drop-down modes).
    ''' </summary>
    Public Enum AutoFillEnum
        ''' <summary>The list is not filled by the control; the consumer fills it.</summary>
        No = 0
        ''' <summary>The list is filled from the RowSource property as soon as it is set.</summary>
        OnLoad = 1
        ''' <summary>The list is filled in the DropDown event against the typed text. The PreFetch
        ''' event lets the consumer adjust the CriteriaValue used as filter.</summary>
        OnDropDownWithFilter = 2
        ''' <summary>The list is filled from the RowSource in the DropDown event when it is empty.</summary>
        OnDropDownNoFilter = 3
    End Enum

    Private Shared gBackGroundBrush As New SolidBrush(Color.LightGray)
    ''' <summary>
    ''' Shared by all instances and never disposed per instance; used to draw the vertical
    ''' separators between columns in both the edit portion and the list.
    ''' </summary>
    Private Shared gDividerLinePen As New Pen(Color.LightGray)

    ''' <summary>
    ''' Returned from OnCriteriaMenuItemMeasureItem, so every operator item in the criteria menu is
    ''' 30 by 20 pixels.
    ''' </summary>
    Private Const cQueryMenuItemWidth As Integer = 30
    Private Const cQueryMenuItemHeight As Integer = 20
    ''' <summary>
    ''' Fill colours for criteria menu items, chosen in OnCriteriaMenuItemDrawItem by the item's
    ''' Selected state.
    ''' </summary>
    Private Shared gCriteriaMenuNormalItemBrush As New SolidBrush(Color.FromKnownColor(KnownColor.Control))
    Private Shared gCriteriaMenuSelectedItemBrush As New SolidBrush(Color.FromKnownColor(KnownColor.ControlDark))

    ''' <summary>
    ''' Used as layout offsets rather than for images: with Width 150, Resize puts the hider at Left
    ''' 132, ResizeInnerTextBox starts the shrunk edit box at x 18, and the unshrunk edit box gets
    ''' width 131.
    ''' </summary>
    Private Const cLargeQueryMenuImageWidth As Integer = 19
    Private Const cLargeQueryMenuImageHeight As Integer = 18

#End Region

#Region " Private Class Members "

    ''' <summary>
    ''' Set once by Initializer during construction from GetTextBox; it is 0 when the style was
    ''' DropDownList at that moment. SetText, GetText, SetMargins and ResizeInnerTextBox all act on
    ''' this handle.
    ''' </summary>
    Private ghTextBox As Integer 'the handle of the textbox inside.

    ''' <summary>
    ''' FillList and ManageInstantFetching set this to False while the DataSource is replaced and
    ''' back to True afterwards; it gates Changed in SelectionChangeCommitted.
    ''' </summary>
    Private gRaiseChangedEvent As Boolean = True 'raise change control event indicator

    ''' <summary>
    ''' With the default OnLoad, assigning RowSource at run time queries the database immediately.
    ''' </summary>
    Private gAutoFill As AutoFillEnum = AutoFillEnum.OnLoad

    Private gAutoComplete As Boolean = True
    Private gTreatEnterAsTab As Boolean

    ''' <summary>
    ''' KeyDown sets this before KeyPress runs, so Back and Delete turn auto-complete off for that
    ''' keystroke and any other key turns it back on.
    ''' </summary>
    Private gFindingAllowed As Boolean 'finding is allowed when typing characters if and only if delete key has not been pressed last.

    Private gOriginalText As Object

    ''' <summary>
    ''' When True, FillList inserts a blank row at position 0 of a non-empty table, and Empty clears
    ''' by selecting that row instead of index -1.
    ''' </summary>
    Private gAddEmptyRow As Boolean
    Private gEmptyRowText As String

    ' Original value at the time of entering the control.
    Private gOriginalValue As Object
    ' Original string value at the time of entering the control.
    Private gOriginalStringValue As String
    Private gMultiColumns As Boolean = False

    ''' <summary>
    ''' Trimmed text of ColumnWidths, a semicolon-separated list of pixel widths matched to table
    ''' columns by ordinal position; a width of 0 skips that column when drawing.
    ''' </summary>
    Private gColumnWidthsString As String
    ''' <summary>
    ''' Parsed from gColumnWidthsString by InitializeColumnWidths, lazily from InitializeDrawing;
    ''' the last entry may be widened to fill the drop-down.
    ''' </summary>
    Private gColumnWidths() As String

    'Drawing Mitigators.
    Private gDefaultBrush As SolidBrush
    ''' <summary>
    ''' Colour-inverted copy of ForeColor, built in InitializeDrawing and used for the text of
    ''' selected items.
    ''' </summary>
    Private gSelectionBrush As SolidBrush
    ''' <summary>
    ''' gX and the fields below are scratch state for DrawFirstItem and DrawListItem; each drawn
    ''' item resets them, so they carry no meaning between calls.
    ''' </summary>
    Private gX As Integer
    Private gCurrentColumnWidth As Integer
    ''' <summary>
    ''' Count of entries in gColumnWidths; it stays 0 until InitializeColumnWidths runs, and at 0
    ''' the drawing loops draw nothing for list items.
    ''' </summary>
    Private gVisibleColumnsNo As Integer
    Private gCurrentBrush As SolidBrush
    Private gListItemFormat As New StringFormat
    Private gListItemRect As Drawing.RectangleF

    Private gBoundColumnName As String 'the name of the column which the combo box is bound to.
    ''' <summary>
    ''' Because this one counter serves the width parsing and both drawing loops, those loops must
    ''' not call one another while iterating.
    ''' </summary>
    Private gI As Integer 'this variable serves as a universal counter in many areas.

    ' This property holds the name of the column used as filter in the fetching.
    Private gFetchingCriteriaColumn As String

    ''' <summary>
    ''' Default True; Leave checks it before testing the typed text against the list.
    ''' </summary>
    Private gRaiseNotInList As Boolean = True

    ''' <summary>
    ''' Column placed on the left side of the condition that GetCriteria assembles.
    ''' </summary>
    Private gCriteriaColumnName As String

    Private gCriteriaConvertion As SharedLibraryData.DataTypeConvertionEnum = SharedLibraryData.DataTypeConvertionEnum.tcNone

    Private gCriteriaOperator As SharedLibraryData.ComparisonOperatorWithWildCardsEnum = SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo

    ''' <summary>
    ''' With the default dtGUID no conversion is requested; only for dtNumeric with a like or
    ''' not-like operator does GetCriteria ask AssembleCondition for string conversion.
    ''' </summary>
    Private gCriteriaColumnDataType As SharedLibraryShared.DataTypeEnum = SharedLibraryShared.DataTypeEnum.dtGUID

    ''' <summary>
    ''' When True, GetCriteria compares against the raw edit text from GetText instead of Value.
    ''' </summary>
    Private gCriteriaUsesText As Boolean

    ''' <summary>
    ''' Images for the criteria button and menu, indexed by GetCriteriaImageIndex; while this is
    ''' Nothing, the button's MouseUp does not open the menu.
    ''' </summary>
    Private gCriteriaImageList As ImageList

    Private gDisplayCriteriaMenu As Boolean

    ''' <summary>
    ''' SQL select statement that FillList loads; ManageInstantFetching temporarily replaces it with
    ''' a filtered copy and restores it afterwards.
    ''' </summary>
    Private gRowSource As String

    Private gDisplayComboButton As DisplayComboButtonEnum = DisplayComboButtonEnum.Always

    Private gRequired As Boolean

    Private gLimitToList As Boolean = True

    Private gQueryManager As QueryManager

    Private gCriteriaType As SharedLibraryData.CriteriaTypeEnum = SharedLibraryData.CriteriaTypeEnum.ctWhere

    ''' <summary>
    ''' When the list is empty, SetValue searches this table for the value's display text before it
    ''' falls back to a database lookup through RowSource.
    ''' </summary>
    Private gLookupDataTable As DataTable


    ''' <summary>
    ''' Also what GetValue returns for an empty DropDownList, and what the DropDown handler
    ''' reselects after a refill.
    ''' </summary>
    Private gValue As Object 'internal value, on the case of AutoFill mode "No"
    ''' <summary>
    ''' Written by Validating as "BeforeUpdate not cancelled", then read and reset by Validated so
    ''' AfterUpdate runs at most once per validation.
    ''' </summary>
    Private gBeforeUpdateEventPassed As Boolean

    ''' <summary>
    ''' Combined with an invalid IsValid result and passed into the BeforeUpdate arguments built in
    ''' BeforeUpdateControlEventRaiser.
    ''' </summary>
    Private gStuckWhenInvalid As Boolean

    Private gInvalidationNotification As IEControl.InvalidationNotification = IEControl.InvalidationNotification.None
    ''' <summary>
    ''' When True, the edit portion shows only the display text even though the list draws several
    ''' columns.
    ''' </summary>
    Private gDisplayOnlyOneColumn As Boolean

    ''' <summary>
    ''' Row resolved for the current value when the list is empty; DrawFirstItem draws from it, and
    ''' GetValue for an editable style returns gValue only while Text still equals this row's
    ''' display column.
    ''' </summary>
    Private gValueDataRow As DataRow

    ''' <summary>
    ''' Used only for lists without a DataSource: value = SelectedIndex + offset, so with the
    ''' default 1 the first item has value 1, and SetValue(3) selects index 2.
    ''' </summary>
    Private gItemsIndexOffset As Integer = 1

    Private gDataBinder As DataBinder

    ''' <summary>
    ''' For lists without a DataSource: True makes GetValue return the selected ValueItem's Value;
    ''' False makes it return the item's position plus ItemsIndexOffset.
    ''' </summary>
    Private gItemsHaveValue As Boolean

    ''' <summary>
    ''' Set by SizeChanged once InitializeDrawing succeeds; after that the brushes are not rebuilt,
    ''' so a later ForeColor change does not reach them.
    ''' </summary>
    Private gDrawingInitialized As Boolean
    ''' <summary>
    ''' Toggled on each left MouseUp of the criteria button, so a second click while the menu is
    ''' open does not reopen it; OnCriteriaMenuItemClick clears it.
    ''' </summary>
    Private gIsCriteriaMenuVisisble As Boolean
#End Region

#Region " Class Properties "

    <DefaultValue(CStr(Nothing))> _
    Public Property DataBinder() As DataBinder Implements IEControl.DataBinder
        Set(ByVal Value As DataBinder)
            ' Called before the field is overwritten, so the registration helper receives both the
            ' previous binder and the new one.
            SharedLibraryShared.ManageControlRegisteration(Me, gDataBinder, Value)
            gDataBinder = Value
        End Set
        Get
            DataBinder = gDataBinder
        End Get
    End Property

    <Description("The column name that the combo is bound to, and that included in the DataBinder MasterSelectStatment"), _
    DefaultValue(CStr(Nothing))> _
    Public Property BoundColumnName() As String Implements IEControl.BoundColumnName
        Get
            BoundColumnName = gBoundColumnName
        End Get
        Set(ByVal Value As String)
            gBoundColumnName = Value
        End Set
    End Property

    <DefaultValue(GetType(AutoFillEnum), "OnLoad")> _
    Public Property AutoFill() As AutoFillEnum
        Get
            AutoFill = gAutoFill
        End Get
        Set(ByVal Value As AutoFillEnum)
            gAutoFill = Value
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property Required() As Boolean
        Get
            Required = gRequired
        End Get
        Set(ByVal Value As Boolean)
            gRequired = Value
        End Set
    End Property

    <DefaultValue(CStr(Nothing))> _
    Public Property EmptyRowText() As String
        Get
            EmptyRowText = gEmptyRowText
        End Get
        Set(ByVal Value As String)
            gEmptyRowText = Value
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property AddEmptyRow() As Boolean
        Get
            AddEmptyRow = gAddEmptyRow
        End Get
        Set(ByVal Value As Boolean)
            gAddEmptyRow = Value
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property AutoComplete() As Boolean
        Get
            AutoComplete = gAutoComplete
        End Get
        Set(ByVal Value As Boolean)
            gAutoComplete = Value
        End Set
    End Property

    <DefaultValue(CStr(Nothing))> _
    <RefreshProperties(RefreshProperties.Repaint)> _
    Public Property ColumnWidths() As String
        Get
            ColumnWidths = gColumnWidthsString
        End Get
        Set(ByVal Value As String)
            ' A non-empty value switches to OwnerDrawFixed so that the DrawItem handler draws the
            ' columns; an empty value returns to normal drawing.
            gColumnWidthsString = Trim(Value)
            If Value = "" Then
                DrawMode = System.Windows.Forms.DrawMode.Normal
            Else
                DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            End If
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property DisplayCriteriaMenu() As Boolean
        Get
            DisplayCriteriaMenu = gDisplayCriteriaMenu
        End Get
        Set(ByVal Value As Boolean)
            Try
                gDisplayCriteriaMenu = Value
                ' Showing the button places it, shrinks the inner edit box, sets the operator icon
                ' and attaches the owner-draw handlers to each menu item, in that order.
                If gDisplayCriteriaMenu Then
                    SetCriteriaButtonLocation()
                    SetCriteriaButtonIcon(gCriteriaOperator)
                    AddEventHandlesOnCriteriaMenu()
                    btnCriteriaMenu.Visible = True
                Else
                    ' Hiding the button gives the inner edit box its full width back.
                    btnCriteriaMenu.Visible = False
                    ResizeInnerTextBox(False)
                End If
            Catch ex As Exception
                SharedLibraryShared.ErrorMessage(ex, True)
            End Try
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property DisplayOnlyOneColumn() As Boolean
        Get
            DisplayOnlyOneColumn = gDisplayOnlyOneColumn
        End Get
        Set(ByVal Value As Boolean)
            gDisplayOnlyOneColumn = Value
        End Set
    End Property

    <DefaultValue(CStr(Nothing))> _
    Public Property RowSource() As String
        Get
            RowSource = gRowSource
        End Get
        Set(ByVal Value As String)
            gRowSource = Value
            ' Filling happens only at run time, only for a non-empty statement, and only in OnLoad
            ' mode; the drop-down modes wait for ManageInstantFetching.
            If Not Me.DesignMode And (gRowSource <> "") Then
                If gAutoFill = AutoFillEnum.OnLoad Then
                    gRaiseChangedEvent = False
                    FillList()
                    gRaiseChangedEvent = True
                End If
            End If
        End Set
    End Property

    <DefaultValue(GetType(DisplayComboButtonEnum), "Always")> _
    Public Property DisplayComboButton() As DisplayComboButtonEnum
        Get
            DisplayComboButton = gDisplayComboButton
        End Get
        Set(ByVal Value As DisplayComboButtonEnum)
            gDisplayComboButton = Value
            ' Applied immediately, so switching to WhenFocus on an unfocused control covers the
            ' arrow at once.
            SetDisplayComboButton()
        End Set
    End Property

    ''' <summary>
    ''' Shows the arrow for Always and otherwise follows the current focus; used when
    ''' DisplayComboButton changes.
    ''' </summary>
    Private Sub SetDisplayComboButton()
        Try
            If gDisplayComboButton = DisplayComboButtonEnum.Always Then
                ShowComboButton(True)
            Else
                ShowComboButton(Me.Focused)
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    <DefaultValue(False)> _
    Public Property TreatEnterAsTab() As Boolean
        Get
            TreatEnterAsTab = gTreatEnterAsTab
        End Get
        Set(ByVal Value As Boolean)
            gTreatEnterAsTab = Value
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property LimitToList() As Boolean
        Get
            LimitToList = gLimitToList
        End Get
        Set(ByVal Value As Boolean)
            gLimitToList = Value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> _
    Public Property RaiseChangedEvent() As Boolean Implements IEControl.RaiseChangedEvent
        Get
            RaiseChangedEvent = gRaiseChangedEvent
        End Get
        Set(ByVal Value As Boolean)
            gRaiseChangedEvent = Value
        End Set
    End Property

    <DefaultValue(CStr(Nothing))> _
    Public Property FetchingCriteriaColumn() As String
        Get
            FetchingCriteriaColumn = gFetchingCriteriaColumn
        End Get
        Set(ByVal Value As String)
            gFetchingCriteriaColumn = Value
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property RaiseNotInList() As Boolean
        Get
            RaiseNotInList = gRaiseNotInList
        End Get
        Set(ByVal Value As Boolean)
            gRaiseNotInList = Value
        End Set
    End Property


    <DefaultValue(GetType(SharedLibraryData.ComparisonOperatorWithWildCardsEnum), "EqualTo")> _
    Public Property CriteriaOperator() As SharedLibraryData.ComparisonOperatorWithWildCardsEnum Implements IEControl.CriteriaOperator
        Get
            Return gCriteriaOperator
        End Get
        Set(ByVal Value As SharedLibraryData.ComparisonOperatorWithWildCardsEnum)
            Dim lOriginalLikeType As SharedLibraryData.ComparisonOperatorWithWildCardsEnum
            ' The previous operator is kept so CriteriaOperatorChanged fires only on a real
            ' change, while the button icon is refreshed on every assignment.
            lOriginalLikeType = gCriteriaOperator
            gCriteriaOperator = Value
            If gCriteriaOperator <> lOriginalLikeType Then
                RaiseEvent CriteriaOperatorChanged(Me)
            End If
            btnCriteriaMenu.ImageIndex = GetCriteriaImageIndex(gCriteriaOperator)
        End Set
    End Property

    <DefaultValue(GetType(SharedLibraryShared.DataTypeEnum), "dtGUID")> _
    Public Property CriteriaColumnDataType() As SharedLibraryShared.DataTypeEnum Implements IEControl.CriteriaColumnDataType
        Get
            CriteriaColumnDataType = gCriteriaColumnDataType
        End Get
        Set(ByVal Value As SharedLibraryShared.DataTypeEnum)
            gCriteriaColumnDataType = Value
        End Set
    End Property

    <DefaultValue(CStr(Nothing))> _
    Public Property CriteriaColumnName() As String Implements IEControl.CriteriaColumnName
        Get
            CriteriaColumnName = gCriteriaColumnName
        End Get
        Set(ByVal Value As String)
            gCriteriaColumnName = Value
        End Set
    End Property

    <DefaultValue(CStr(Nothing))> _
    Public Property QueryManager() As QueryManager Implements IEControl.QueryManager
        Get
            QueryManager = gQueryManager
        End Get
        Set(ByVal Value As QueryManager)
            gQueryManager = Value
        End Set
    End Property

    <DefaultValue(GetType(SharedLibraryData.CriteriaTypeEnum), "ctWhere")> _
    Public Property CriteriaType() As SharedLibraryData.CriteriaTypeEnum Implements IEControl.CriteriaType
        Get
            Return gCriteriaType
        End Get
        Set(ByVal Value As SharedLibraryData.CriteriaTypeEnum)
            gCriteriaType = Value
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property CriteriaUsesText() As Boolean
        Get
            Return gCriteriaUsesText
        End Get
        Set(ByVal Value As Boolean)
            gCriteriaUsesText = Value
        End Set
    End Property

    <DefaultValue(GetType(IEControl.InvalidationNotification), "None")> _
    Public Property InvalidationNotification() As IEControl.InvalidationNotification
        Get
            Return gInvalidationNotification
        End Get
        Set(ByVal Value As IEControl.InvalidationNotification)
            gInvalidationNotification = Value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public Property LookupDataTable() As DataTable
        Get
            Return gLookupDataTable
        End Get
        Set(ByVal Value As DataTable)
            gLookupDataTable = Value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public Property Value() As Object Implements IEControl.Value
        Get
            ' Value hides which of the four sources is in use; see GetValue and SetValue for how
            ' each list mode is read and written.
            Value = GetValue()
        End Get
        Set(ByVal Value As Object)
            SetValue(Value)
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property StuckWhenInvalid() As Boolean
        Get
            Return gStuckWhenInvalid
        End Get
        Set(ByVal Value As Boolean)
            gStuckWhenInvalid = Value
        End Set
    End Property

    <DefaultValue(1)> _
    Public Property ItemsIndexOffset() As Integer
        Get
            Return gItemsIndexOffset
        End Get
        Set(ByVal Value As Integer)
            ' No range check is made; a value larger than the selected value makes SetValue
            ' compute a negative index.
            gItemsIndexOffset = Value
        End Set
    End Property


    <DefaultValue(False)> _
    Public Property ItemsHaveValue() As Boolean
        Get
            ItemsHaveValue = gItemsHaveValue
        End Get
        Set(ByVal Value As Boolean)
            gItemsHaveValue = Value
        End Set
    End Property

#End Region

#Region " IsDirty "

    ''' <summary>Used to determine when a control has been altered from
    ''' its original contents.</summary>
    Public Function IsDirty() As Boolean Implements IEControl.IsDirty
        Try
            ' The control counts as dirty unless enn over the current and original values returns
            ' True and the text also equals the snapshot taken on Enter; otherwise the result
            ' stays False.
            If Not (SharedLibraryShared.enn(GetValue(), gOriginalValue, False) And Me.Text = gOriginalStringValue) Then
                IsDirty = True
                Exit Function
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

#End Region


#Region " Components Declrations "

    ''' <summary>
    ''' InitializeComponent must run before Initializer, because Initializer reads btnCriteriaMenu
    ''' and the window handle of the control.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Required by the control designer.
        InitializeComponent()
        Initializer()
    End Sub

#End Region

#Region " TextChanged "

    Private Sub eComboBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        'NOTE : be aware that textchanged event also fires when the value is set by code,
        ' so the Changed event is raised only from SelectionChangeCommitted.
        If gRaiseChangedEvent Then
        End If
    End Sub

#End Region

#Region " ParentChanged "

    Private Sub eComboBox_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ParentChanged

    End Sub

#End Region

#Region " lblComboButtonHider_MouseDown "

    Private Sub lblComboButtonHider_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblComboButtonHider.MouseDown
        ' Used to simulate the hiding of the standard combo box button.
        ' When that button is not needed, the control pops up this
        ' label to cover it.
        ' HACK: It grabbed a MouseDown event so that the click
        '       would be registered if the user clicks very quickly.
        Try
            If e.Button = MouseButtons.Left Then
                ' Focus is taken first so that Enter runs and shows the arrow before the list is
                ' opened.
                Me.Focus()
                ShowComboButton(True)
                Me.DroppedDown = True
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " Control Enter "

    ''' <summary>
    ''' Snapshots the value and text used by IsDirty, by BeforeUpdate's original value, and by
    ''' Escape in KeyDown to restore the value.
    ''' </summary>
    Private Sub eComboBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        Try
            SetInputLanguage()
            ' show the hidden button of the combo
            If gDisplayComboButton = DisplayComboButtonEnum.WhenFocus Then
                ShowComboButton(True)
            End If
            gOriginalValue = GetValue()
            gOriginalStringValue = Me.Text
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the keyboard layout to the SLConstants input language that matches RightToLeft each
    ''' time the control is entered.
    ''' </summary>
    Private Sub SetInputLanguage()
        If Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes Then
            InputLanguage.CurrentInputLanguage = SLConstants.ArabicInputLanguage
        Else
            InputLanguage.CurrentInputLanguage = SLConstants.LatinInputLanguage
        End If
    End Sub

#End Region

#Region " Control KeyPress "

    ''' <summary>
    ''' Besides switching auto-complete on and off, Escape resets SelectedValue to the value
    ''' captured on Enter, and Enter can be turned into Tab.
    ''' </summary>
    Private Sub eComboBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim lMessage As New Message
        Try
            Select Case e.KeyCode
                Case Keys.Back
                    ' Indicate that user pressed backspace, we have to disable the autocomplete
                    ' feature at this time.
                    gFindingAllowed = False
                Case Keys.Delete
                    ' Indicate that user pressed delete, we have to disable the autocomplete
                    ' feature at this time, clear the combo box and raise the changed event
                    gFindingAllowed = False
                    ' Delete clears the value only when the control is not Required and is a
                    ' DropDownList; in editable styles Delete just edits the text.
                    If Not gRequired And Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                        SetValue(Nothing)
                        RaiseEvent Changed(Me)
                    End If
                Case Else
                    ' Indicate that user pressed normal key, we have to enable the autocomplete
                    ' feature at this time
                    gFindingAllowed = True
            End Select

            ' Treat the Escape key as reset to the original value.
            If e.KeyCode = Keys.Escape Then Me.SelectedValue = gOriginalValue

            ' A WM_KEYDOWN message for Tab is built for this handle and passed through
            ' PreProcessMessage, so the form's Tab handling moves focus as if Tab had been
            ' pressed.
            If e.KeyCode = Keys.Enter And gTreatEnterAsTab Then
                'Indicate that the user chose to treat Enter key as the Tab key.
                ' WM_KEYDOWN with VK_TAB
                lMessage = Message.Create(Me.Handle, SharedLibraryAPI.WM_KeyDown, New IntPtr(Windows.Forms.Keys.Tab), New IntPtr(0))
                Me.PreProcessMessage(lMessage)
            End If

        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Auto-complete for editable styles: the typed prefix is looked up with FindString and the
    ''' completed tail is selected.
    ''' </summary>
    Private Sub eComboBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim lText As String
        Dim lFind As Integer

        Try
            ' The prefix is read from Text when the key arrives, before FindString is called.
            lText = Me.Text
            If Not Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                If gAutoComplete Then
                    If gFindingAllowed Then
                        lFind = Me.FindString(lText)
                        If lFind <> -1 Then
                            Me.SelectedIndex = lFind
                            ' Selects from the end of the prefix to the end of the item text:
                            ' typing "ab" that matches "abcde" selects 3 characters from position
                            ' 2, so the next key overwrites "cde".
                            Me.Select(lText.Length, (Me.Text.Length - lText.Length))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try

    End Sub

#End Region

#Region " Control Leave "

    Private Sub eComboBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        Try
            ' hide the visible button of the combo
            If gDisplayComboButton = DisplayComboButtonEnum.WhenFocus Then
                ShowComboButton(False)
            End If
            ' Items.Count > 0 makes an empty list never raise NotInList, even when text has been
            ' typed.
            If gRaiseNotInList And Not Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                ' the notinlist event occurs only if list has items
                If Me.Items.Count > 0 Then
                    ' and if the entered text doesn't exactly match one of the list items..
                    If Me.FindStringExact(Me.Text) = -1 Then
                        ' raise the notinlist event.
                        RaiseEvent NotInList(Me)
                    End If
                End If
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " Control Resize "


    Private Sub eComboBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' Keeps the hider over the arrow: with Width 150 in left-to-right layout it sits at
            ' Left 132, Top 2, 16 wide and Height - 4 high; in right-to-left it sits at Left 3.
            If gDisplayComboButton = DisplayComboButtonEnum.WhenFocus Then
                With lblComboButtonHider
                    .BackColor = Me.BackColor
                    If Me.RightToLeft = System.Windows.Forms.RightToLeft.No Then
                        .Left = (Me.Width - cLargeQueryMenuImageHeight)
                    Else
                        .Left = 3
                    End If
                    .Top = 2
                    .Width = 16
                    .Height = Me.Height - 4
                End With
            End If
            ' The criteria button moves with the right edge in right-to-left layout, so it is
            ' repositioned on every resize.
            If gDisplayCriteriaMenu Then
                SetCriteriaButtonLocation()
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " Control DropDown "


    Private Sub eComboBox_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DropDown
        ' ManageInstantFetching refills the list, which changes the text of the combo.
        ' This code keeps the original value of the combo as long as the user
        ' has not selected an item.

        Dim lOriginalText As String
        Dim lValue As Object
        Dim lRetValue As Boolean
        ' The text is captured before the refill, because replacing the DataSource changes what
        ' the combo shows.
        lOriginalText = Me.Text
        Try
            lRetValue = ManageInstantFetching()
            ' Only when ManageInstantFetching really refilled the list is the selection set back
            ' to gValue, or to -1 when gValue is void.
            If lRetValue Then
                lValue = gValue
                If SharedLibraryData.IsVoid(lValue) Then
                    Me.SelectedIndex = -1
                Else
                    Me.SelectedValue = lValue
                End If
                ' In DropDown style the typed filter text is put back over whatever the refill
                ' selected.
                If Me.DropDownStyle = ComboBoxStyle.DropDown Then Me.Text = lOriginalText
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try

    End Sub

#End Region

#Region " InitializeDrawing "

    ''' <summary>
    ''' Returns False when no column widths are set, so SizeChanged retries on the next size change.
    ''' </summary>
    Private Function InitializeDrawing() As Boolean
        Try
            If gColumnWidthsString = "" Then
                Exit Function
            Else
                gDefaultBrush = New SolidBrush(Me.ForeColor)
                ' Inverts each channel of ForeColor: a black ForeColor (0,0,0) gives a white
                ' (255,255,255) selection brush.
                gSelectionBrush = New SolidBrush(Drawing.Color.FromArgb((255 - Me.ForeColor.R), (255 - Me.ForeColor.G), (255 - Me.ForeColor.B)))
                ' Widths are parsed only once; a later ColumnWidths change does not reparse them
                ' here.
                If Not IsArray(gColumnWidths) Then InitializeColumnWidths()
                InitializeDrawing = True
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region " SelectionChangeCommitted "

    ''' <summary>
    ''' SelectionChangeCommitted fires only for user selections, so programmatic SetValue calls
    ''' never raise Changed here.
    ''' </summary>
    Private Sub eComboBox_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SelectionChangeCommitted
        ' The Changed event is raised here, so that it follows the selections of the user only.
        If gRaiseChangedEvent Then
            RaiseEvent Changed(Me)
        End If
    End Sub

#End Region

#Region " ValueMemberChanged "

    Private Sub eComboBox_ValueMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ValueMemberChanged
        ' A numeric DisplayMember or ValueMember is turned into a column name as soon as
        ' ValueMember changes.
        ManageColumnsOrder()
    End Sub

#End Region

#Region " btnCriteriaMenu_MouseUp "

    Private Sub btnCriteriaMenu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCriteriaMenu.MouseUp
        ' The menu opens only for a left click and only when an image list exists to draw its
        ' items.
        If e.Button = MouseButtons.Left And Not IsNothing(gCriteriaImageList) Then
            If Not gIsCriteriaMenuVisisble Then
                ' The menu is placed just under the button: the x offset is chosen by IIFs from
                ' the button's border style among -3, -1 and 0, and with a FixedSingle border and
                ' a button 20 high the y is 19.
                cmCriteriaMenu.Show(btnCriteriaMenu, New Point(CInt(SharedLibraryShared.IIFs(btnCriteriaMenu.BorderStyle, BorderStyle.Fixed3D, BorderStyle.FixedSingle, BorderStyle.None, -3, -1, 0)), (btnCriteriaMenu.Height - CInt(IIf(btnCriteriaMenu.BorderStyle = BorderStyle.FixedSingle, 1, 0)))))
            End If
            gIsCriteriaMenuVisisble = Not gIsCriteriaMenuVisisble
        End If
    End Sub

#End Region

#Region " Control Validating "

    Private Sub eComboBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        Dim lCancelFlag As Boolean
        Try
            ' BeforeUpdate also runs when the value is void, so a Required control left empty is
            ' caught even if the user never changed it.
            If IsDirty() Or SharedLibraryData.IsVoid(GetValue()) Then
                lCancelFlag = BeforeUpdateControlEventRaiser()
                e.Cancel = lCancelFlag
                ' Stores whether validation passed, for Validated to read.
                gBeforeUpdateEventPassed = Not lCancelFlag
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " Control Validated "

    Private Sub eComboBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
        ' raise the after update event only if the before update event has passed
        If gBeforeUpdateEventPassed Then
            AfterUpdateControlEventRaiser()
            gBeforeUpdateEventPassed = False
        End If
    End Sub


#End Region

#Region " DrawItem "

    Private Sub eComboBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MyBase.DrawItem
        ' The ComboBoxEdit state marks the edit portion; every other call draws a drop-down list
        ' row.
        If (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.ComboBoxEdit Then
            ' draw the text portion of the control
            DrawFirstItem(e)
        Else
            ' Draw list item and calculate positions.
            DrawListItem(e)
        End If
    End Sub

#End Region

#Region " SizeChanged "

    Private Sub eComboBox_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

        ' Drawing setup runs on size changes until it succeeds once, because it needs ColumnWidths
        ' and the parsed widths.
        If Not gDrawingInitialized Then gDrawingInitialized = InitializeDrawing()
    End Sub

#End Region

#Region " DrawFirstItem "

    ''' <summary>
    ''' Draws the edit portion in the same column layout as the list rows; with an empty list the
    ''' text comes from gValueDataRow, the row SetValue resolved for the value.
    ''' </summary>
    Private Sub DrawFirstItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' index = -1 is the text in editing part
        If e.Index = -1 Then Exit Sub
        Try
            gX = 0
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                gCurrentBrush = gSelectionBrush
            Else
                gCurrentBrush = gDefaultBrush
            End If
            ' Draw the background of the item.
            e.DrawBackground()

            If Me.RightToLeft = System.Windows.Forms.RightToLeft.No Then
                gListItemFormat.LineAlignment = StringAlignment.Near
                ' Multi-column drawing is used only when DisplayOnlyOneColumn is off and widths
                ' have been parsed; otherwise the whole bounds receive a single string.
                If Not gDisplayOnlyOneColumn And (gVisibleColumnsNo > 0) Then
                    For gI = 0 To (gVisibleColumnsNo - 1)
                        ' Left to right, each column begins one pixel past gX and gX then advances
                        ' by width - 1: widths 50;80 give rectangles at X 1 and 50, with a
                        ' separator at x 49.
                        gCurrentColumnWidth = CInt(gColumnWidths(gI))
                        If gCurrentColumnWidth Then
                            gListItemRect.X = (gX + 1)
                            gListItemRect.Y = e.Bounds.Y
                            gListItemRect.Width = gCurrentColumnWidth
                            gListItemRect.Height = e.Bounds.Height
                            gX = gX + gCurrentColumnWidth - 1
                            ' Items at e.Index are read as DataRowView, and column gI of the row
                            ' is drawn, so widths match columns by position.
                            If Me.Items.Count > 0 Then
                                e.Graphics.DrawString(SharedLibraryData.nz(CType(Items.Item(e.Index), DataRowView).Item(gI), "").ToString(), e.Font, CType(gCurrentBrush, Brush), gListItemRect, gListItemFormat)
                            ElseIf Not IsNothing(gValueDataRow) Then
                                e.Graphics.DrawString(SharedLibraryData.nz(gValueDataRow.Item(gI)).ToString(), e.Font, CType(gCurrentBrush, Brush), gListItemRect, gListItemFormat)
                            End If
                            ' draw vertical list separator line.
                            If gI <> (gVisibleColumnsNo - 1) AndAlso Not IsNothing(GetValue()) Then e.Graphics.DrawLine(gDividerLinePen, gX, e.Bounds.Y, gX, e.Bounds.Bottom)
                        End If
                    Next
                Else
                    ' Single-column drawing uses Text while the list has items and the display
                    ' column of gValueDataRow while it is empty.
                    gListItemRect.X = e.Bounds.X
                    gListItemRect.Y = e.Bounds.Y
                    gListItemRect.Width = e.Bounds.Width
                    gListItemRect.Height = e.Bounds.Height
                    If Me.Items.Count > 0 Then
                        e.Graphics.DrawString(Me.Text, e.Font, CType(gCurrentBrush, Brush), gListItemRect, gListItemFormat)
                    ElseIf Not IsNothing(gValueDataRow) Then
                        e.Graphics.DrawString(gValueDataRow.Item(Me.DisplayMember).ToString(), e.Font, CType(gCurrentBrush, Brush), gListItemRect, gListItemFormat)
                    End If
                End If
            Else
                gListItemFormat.Alignment = StringAlignment.Far
                If Not gDisplayOnlyOneColumn And (gVisibleColumnsNo > 0) Then
                    ' Right to left, columns run leftwards from the last client pixel: with client
                    ' width 200 and widths 50;80 the rectangles start at X 149 and 68, with a
                    ' separator at x 148.
                    gX = Me.ClientRectangle.Width - 1
                    For gI = 0 To (gVisibleColumnsNo - 1)
                        gCurrentColumnWidth = CInt(gColumnWidths(gI))
                        If gCurrentColumnWidth > 0 Then
                            gListItemRect.X = (gX - gCurrentColumnWidth)
                            gListItemRect.Y = e.Bounds.Y
                            gListItemRect.Width = gCurrentColumnWidth
                            gListItemRect.Height = e.Bounds.Height
                            gX = gX - (gCurrentColumnWidth + 1)
                            If Me.Items.Count > 0 Then
                                e.Graphics.DrawString(SharedLibraryData.nz(CType(Items.Item(e.Index), DataRowView).Item(gI), "").ToString(), e.Font, CType(gCurrentBrush, Brush), gListItemRect, gListItemFormat)
                            ElseIf Not IsNothing(gValueDataRow) Then
                                e.Graphics.DrawString(SharedLibraryData.nz(gValueDataRow.Item(gI), "").ToString(), e.Font, CType(gCurrentBrush, Brush), gListItemRect, gListItemFormat)
                            End If
                            ' draw vertical list separator line.
                            If gI <> (gVisibleColumnsNo - 1) AndAlso Not IsNothing(GetValue()) Then e.Graphics.DrawLine(gDividerLinePen, gX, e.Bounds.Y, gX, e.Bounds.Bottom)
                        End If
                    Next
                Else
                    gListItemRect.X = e.Bounds.X
                    gListItemRect.Y = e.Bounds.Y
                    gListItemRect.Width = e.Bounds.Width
                    gListItemRect.Height = e.Bounds.Height
                    If Me.Items.Count > 0 Then
                        e.Graphics.DrawString(Me.Text, e.Font, CType(gCurrentBrush, Brush), gListItemRect, gListItemFormat)
                    ElseIf Not IsNothing(gValueDataRow) Then
                        e.Graphics.DrawString(SharedLibraryData.nz(gValueDataRow.Item(Me.DisplayMember)).ToString, e.Font, CType(gCurrentBrush, Brush), gListItemRect, gListItemFormat)
                    End If
                End If
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " DrawListItem "

    ''' <summary>
    ''' Draws one drop-down row with the same column arithmetic as DrawFirstItem, always from the
    ''' DataRowView at e.Index.
    ''' </summary>
    Private Sub DrawListItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' index = -1 is the text in editing part
        If e.Index = -1 Then Exit Sub
        Try
            gX = 0

            ' Draw appropriate background and set
            ' appropriate brush (based on selection state)
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                gCurrentBrush = gSelectionBrush
            Else
                gCurrentBrush = gDefaultBrush
            End If
            ' Draw the background of the item.
            e.DrawBackground()
            If Me.RightToLeft = System.Windows.Forms.RightToLeft.No Then
                gListItemFormat.LineAlignment = StringAlignment.Near
                ' With gVisibleColumnsNo at 0 the loop draws nothing beyond the background.
                For gI = 0 To gVisibleColumnsNo - 1
                    gCurrentColumnWidth = CInt(gColumnWidths(gI))
                    If gCurrentColumnWidth Then
                        gListItemRect.X = (gX + 1)
                        gListItemRect.Y = e.Bounds.Y
                        gListItemRect.Width = gCurrentColumnWidth
                        gListItemRect.Height = e.Bounds.Height
                        e.Graphics.DrawString(SharedLibraryData.nz(CType(Items.Item(e.Index), DataRowView).Item(gI), "").ToString(), e.Font, CType(gCurrentBrush, Brush), gListItemRect, gListItemFormat)
                        gX = gX + gCurrentColumnWidth - 1
                        ' draw vertical list separator line.
                        If gI <> (gVisibleColumnsNo - 1) Then e.Graphics.DrawLine(gDividerLinePen, gX, e.Bounds.Y, gX, e.Bounds.Bottom)
                    End If
                Next
            Else
                gListItemFormat.Alignment = StringAlignment.Far
                ' Right to left here starts from the row's bounds width rather than the client
                ' width: bounds width 200 and a first width of 50 give X 150 and a separator at x
                ' 149.
                gX = e.Bounds.Width
                For gI = 0 To (gVisibleColumnsNo - 1)
                    gCurrentColumnWidth = CInt(gColumnWidths(gI))
                    If (gCurrentColumnWidth > 0) Then
                        gListItemRect.X = (gX - gCurrentColumnWidth)
                        gListItemRect.Y = e.Bounds.Y
                        gListItemRect.Width = gCurrentColumnWidth
                        gListItemRect.Height = e.Bounds.Height
                        e.Graphics.DrawString(SharedLibraryData.nz(CType(Items.Item(e.Index), DataRowView).Item(gI), "").ToString(), e.Font, CType(gCurrentBrush, Brush), gListItemRect, gListItemFormat)
                        gX = gX - (gCurrentColumnWidth + 1)
                        ' draw vertical list separator line.
                        If gI <> (gVisibleColumnsNo - 1) Then e.Graphics.DrawLine(gDividerLinePen, gX, e.Bounds.Y, gX, e.Bounds.Bottom)
                    End If
                Next
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " ShowComboButton "

    ''' <summary>
    ''' The arrow is shown by hiding the label that covers it, and hidden by showing that label.
    ''' </summary>
    Private Sub ShowComboButton(ByVal pShow As Boolean)
        lblComboButtonHider.Visible = Not pShow
    End Sub

#End Region

#Region " PopulateCombo "

    ''' <summary>
    ''' Loads RowSource through DlookupTable, adds the optional blank row, and binds the result; a
    ''' Nothing table leaves the current DataSource in place.
    ''' </summary>
    Public Sub FillList()
        Dim lDataTable As DataTable
        Try
            lDataTable = SharedLibraryData.DlookupTable(gRowSource)
            gRaiseChangedEvent = False
            ManageAddingEmptyRow(lDataTable)
            ' Layout is locked in the drop-down modes so the list is not redrawn while its
            ' DataSource is replaced during the DropDown event.
            If gAutoFill = AutoFillEnum.OnDropDownNoFilter Or gAutoFill = AutoFillEnum.OnDropDownWithFilter Then
                SharedLibraryShared.LockLayout(Me)
            End If
            If Not IsNothing(lDataTable) Then
                Me.DataSource = lDataTable
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        Finally
            gRaiseChangedEvent = True
            If gAutoFill = AutoFillEnum.OnDropDownNoFilter Or gAutoFill = AutoFillEnum.OnDropDownWithFilter Then
                SharedLibraryShared.UnLockLayout()
            End If
        End Try
    End Sub

#End Region

#Region " ManageColumnsOrder "

    ''' <summary>
    ''' Set before ValueMember is reassigned; that assignment raises ValueMemberChanged again, and
    ''' the flag makes the nested call return at once.
    ''' </summary>
    Private gColumnsMappingModified As Boolean
    Private Sub ManageColumnsOrder()
        Try
            If (IsNothing(Me.DataSource)) Or gColumnsMappingModified Then Exit Sub
            ' A numeric member is treated as a column ordinal: ValueMember "0" becomes the name of
            ' the table's first column.
            If IsNumeric(Me.DisplayMember) Then
                Me.DisplayMember = (CType(Me.DataSource, DataTable)).Columns(CInt(Me.DisplayMember)).ColumnName
            End If
            If IsNumeric(Me.ValueMember) Then
                gColumnsMappingModified = True
                Me.ValueMember = (CType(Me.DataSource, DataTable)).Columns(CInt(Me.ValueMember)).ColumnName
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " SetMargins "

    ''' <summary>
    ''' Packs the right margin into the low word and the left margin into the high word, then sends
    ''' EM_SETMARGINS for both margins to the inner edit window.
    ''' </summary>
    Private Sub SetMargins(ByVal pLeftMargin As Integer, ByVal pRightMargin As Integer)
        Dim lParams As SharedLibraryShared.DWORD
        Try
            lParams.LowWord = CShort(pRightMargin)
            lParams.HighWord = CShort(pLeftMargin)
            ' EM_SETMARGINS, EC_LEFTMARGIN Or EC_RIGHTMARGIN
            SharedLibraryAPI.SendMessageByval(ghTextBox, SharedLibraryAPI.EM_SETMARGINS, SharedLibraryAPI.EC_LEFTMARGIN Or SharedLibraryAPI.EC_RIGHTMARGIN, lParams)
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region "GetCriteriaImageIndex"
    ''' <summary>
    ''' Image positions follow the same order as the menu items in GetCriteriaOperator, so a menu
    ''' item's index is also its image index; keep the two tables aligned. Unlisted operators give
    ''' 0.
    ''' </summary>
    Private Function GetCriteriaImageIndex(ByVal pCriteriaOperator As SharedLibraryData.ComparisonOperatorWithWildCardsEnum) As Integer
        Select Case pCriteriaOperator
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
                Return 0
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
                Return 1
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorThan
                Return 2
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
                Return 3
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessThan
                Return 4
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisEnded
                Return 5
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisStarted
                Return 6
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
                Return 7
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotEqualTo
                Return 8
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotLikeThisEnded
                Return 9
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotLikeThisStarted
                Return 10
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotLikeThisSurrounded
                Return 11
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.Empty
                Return 12
        End Select
    End Function
#End Region

#Region "SetCriteriaButtonIcon"
    ''' <summary>
    ''' Refreshes the button icon for the given operator; used when the criteria menu is switched
    ''' on.
    ''' </summary>
    Private Sub SetCriteriaButtonIcon(ByVal pCriteriaOperator As SharedLibraryData.ComparisonOperatorWithWildCardsEnum)
        btnCriteriaMenu.ImageIndex = GetCriteriaImageIndex(pCriteriaOperator)
    End Sub
#End Region

#Region " SetValueMenuLocation "

    ''' <summary>
    ''' Places a 16-pixel button at the left (x 2) in left-to-right layout or flush with the right
    ''' client edge otherwise: client width 150 gives Left 134. The inner edit box is shrunk first
    ''' to make room.
    ''' </summary>
    Private Sub SetCriteriaButtonLocation()
        With btnCriteriaMenu
            Me.SuspendLayout()
            ResizeInnerTextBox(True)
            If Me.RightToLeft = RightToLeft.No Then
                .Cursor = Cursors.Default
                .Parent = Me
                .Left = 2
                .Top = 2
                .Width = 16
                .Height = Me.Height - 4
                .BringToFront()
            ElseIf Me.RightToLeft = RightToLeft.Yes Then
                .Cursor = Cursors.Default
                .Parent = Me
                .Top = 2
                .Width = 16
                .Left = Me.ClientRectangle.Width - .Width
                .Height = Me.Height - 4
                .BringToFront()
            End If
            ' Layout was suspended while the button moved; ResumeLayout(False) restarts it without
            ' forcing an immediate layout pass.
            Me.ResumeLayout(False)
        End With
    End Sub

#End Region

#Region " ResizeInnerTextBox "
    ''' <summary>
    ''' Resizes the inner edit window: shrunk, it starts at x 18 with width Width - 35 (or Width -
    ''' 34 right to left); full, it starts at x 3 (or 2) with width Width - 19. Height 24 gives
    ''' Height - 6 = 18 in every case.
    ''' </summary>
    Private Sub ResizeInnerTextBox(ByVal pShrink As Boolean)
        If pShrink Then
            If Me.RightToLeft = RightToLeft.No Then
                SharedLibraryAPI.SetWindowPos(ghTextBox, 0, cLargeQueryMenuImageHeight, 3, Me.Width - 35, Me.Height - 6, 0)
            ElseIf Me.RightToLeft = RightToLeft.Yes Then
                SharedLibraryAPI.SetWindowPos(ghTextBox, 0, cLargeQueryMenuImageHeight, 3, Me.Width - 34, Me.Height - 6, 0)
            End If
        Else
            If Me.RightToLeft = RightToLeft.No Then
                SharedLibraryAPI.SetWindowPos(ghTextBox, 0, 3, 3, Me.Width - cLargeQueryMenuImageWidth, Me.Height - 6, 0)
            ElseIf Me.RightToLeft = RightToLeft.Yes Then
                SharedLibraryAPI.SetWindowPos(ghTextBox, 0, 2, 3, Me.Width - cLargeQueryMenuImageWidth, Me.Height - 6, 0)
            End If
        End If
    End Sub
#End Region

#Region " AddEmptyRow "

    ''' <summary>
    ''' A table with no rows gets no blank row, so an empty result stays empty.
    ''' </summary>
    Public Sub fAddEmptyRow(ByVal pDataTable As DataTable)
        ' Instead of adding an empty row into the database, we add it at the
        ' UI level. This makes all comboboxes cascade-proof.
        Dim lNewRow As DataRow
        Try
            If pDataTable.Rows.Count > 0 Then
                lNewRow = pDataTable.NewRow()
                pDataTable.Rows.InsertAt(lNewRow, 0)
                ' AcceptChanges leaves the inserted row Unchanged, so it is not seen as a pending
                ' insert.
                lNewRow.AcceptChanges()
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " GetSelectedValue "

    Public Function GetSelectedValue() As Object
        Dim lIndex As Integer
        Try

            ' lIndex works as a flag here: 0 means return SelectedValue as it is, and 1 means an
            ' editable combo with no selected value must be matched by its text.
            If (Me.DropDownStyle = ComboBoxStyle.DropDownList) OrElse Not SharedLibraryData.IsVoid(Me.SelectedValue) Then
                lIndex = 0
            Else
                lIndex = 1
            End If
            ' Integer And Boolean: 1 And True is non-zero, so the text search runs only for the
            ' flag 1 with a non-empty list.
            If (lIndex And Me.Items.Count > 0) Then
                ' select the item that exactly matches the edit text
                lIndex = Me.FindStringExact(Me.Text)
                If lIndex <> -1 Then
                    ' Matching changes SelectedIndex as a side effect, so reading the value can
                    ' move the selection to the item whose text was typed.
                    Me.SelectedIndex = lIndex
                    Return Me.SelectedValue
                Else
                    Return Nothing
                End If
            Else
                Return Me.SelectedValue
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region " SetValue "

    ''' <summary>
    ''' Writes pValue through whichever mode is active: SelectedValue for a bound list, an index for
    ''' plain items, or text resolved by lookup for an empty list; then it redraws and raises
    ''' ValueChanged.
    ''' </summary>
    Private Sub SetValue(ByVal pValue As Object)
        ' Setting the value of the combo depends on how its list is filled.
        Dim lOriginalValue As Object
        Dim lDataRow As DataRow
        Try
            lOriginalValue = gValue
            ' When IsNull reports pValue, or pValue is Nothing, the control is cleared through
            ' Empty instead.
            If Not SharedLibraryData.IsNull(pValue) Then
                gValue = pValue
                If Not IsNothing(pValue) Then

                    If Me.Items.Count > 0 Then

                        If Not IsNothing(Me.DataSource) Then
                            Me.SelectedValue = gValue
                            ' A value not found in the bound list leaves SelectedIndex at -1, and
                            ' the edit text is then blanked explicitly.
                            If Me.SelectedIndex = -1 Then
                                SetText("")
                            End If
                        Else
                            ' the value is the position of the item in the list,
                            ' shifted by the ItemsIndexOffset property.
                            Me.SelectedIndex = (CInt(SharedLibraryData.nv(gValue, 0)) - gItemsIndexOffset)
                        End If
                    Else
                        ' For an empty list, gLookupDataTable is tried first. A row found there
                        ' replaces gValue with the row's own value, and the text becomes its
                        ' display column.
                        If Not IsNothing(gLookupDataTable) Then
                            lDataRow = SharedLibraryData.SearchDataTable(gLookupDataTable, Me.ValueMember, pValue)
                            gValueDataRow = lDataRow
                            If Not IsNothing(lDataRow) Then
                                gValue = SharedLibraryData.nz(lDataRow.Item(Me.ValueMember), Nothing)
                                Me.Text = SharedLibraryData.nvString(lDataRow.Item(Me.DisplayMember), "")
                            Else
                                Me.Text = ""
                            End If
                        ElseIf gRowSource <> "" And Not SharedLibraryData.IsVoid(pValue) Then

                            lDataRow = SharedLibraryData.DLookUpRow(GetLookupStatment(pValue))
                            gValueDataRow = lDataRow
                            If Not IsNothing(lDataRow) Then
                                Me.Text = SharedLibraryData.nz(lDataRow.Item(Me.DisplayMember), "").ToString()
                            Else
                                Me.Text = ""
                            End If
                        End If
                    End If
                Else
                    Empty()
                End If
            Else
                Empty()
            End If
            ' Invalidation is needed because owner drawing of the edit portion reads
            ' gValueDataRow, which may just have changed.
            Me.Invalidate(False)
            RaiseEvent ValueChanged(Me)
        Catch ex As Exception
            ' Setting SelectedIndex past the end raises ArgumentOutOfRangeException: SetValue(10)
            ' on 3 plain items with offset 1 lands here. With AddEmptyRow, index 1 is selected; no
            ' ValueChanged is raised.
            If TypeOf ex Is ArgumentOutOfRangeException Then
                If gAddEmptyRow Then Me.SelectedIndex = 1
            Else
                SharedLibraryShared.ErrorMessage(ex, True)
            End If
        End Try
    End Sub

#End Region

#Region " Empty "

    ''' <summary>
    ''' Clears selection, text, gValue and gValueDataRow together so GetValue and drawing agree on
    ''' an empty value.
    ''' </summary>
    Private Sub Empty()
        Dim lItems As Integer

        lItems = Items.Count
        If gAddEmptyRow Then
            If lItems > 0 Then
                SelectedIndex = 0
            End If
        Else
            ' Selecting 0 and then -1 makes the combo refresh its text portion before it is
            ' blanked.
            If lItems > 0 Then
                'update the text part of the combo
                SelectedIndex = 0
                SelectedIndex = -1
            End If
        End If
        SetText("")
        gValue = Nothing
        gValueDataRow = Nothing
    End Sub

#End Region

#Region " GetValue "

    ''' <summary>
    ''' Reads the value from whichever source the list mode uses; exceptions are reported and
    ''' Nothing is returned.
    ''' </summary>
    Private Function GetValue() As Object
        ' Returns the value of the combo according to how its list is filled.
        Try
            If Me.Items.Count > 0 Then
                If Not IsNothing(Me.DataSource) Then
                    ' Bound list: the value comes through GetSelectedValue, which may select the
                    ' item matching the typed text.
                    Return SharedLibraryData.nz(GetSelectedValue(), Nothing)
                Else
                    If Not gItemsHaveValue Then
                        'NOTE : indexes have 0 for the first item.
                        If Me.Text <> "" Then
                            ' Plain items: position plus offset, so index 2 with offset 1 gives 3;
                            ' empty text gives Nothing even if an index is selected.
                            Return (Me.SelectedIndex + gItemsIndexOffset)
                        Else
                            Return Nothing
                        End If
                    Else
                        If Not (Me.SelectedItem Is Nothing) Then
                            Return CType(Me.SelectedItem, ValueItem).Value
                        Else
                            Return Nothing
                        End If
                    End If
                End If
            Else
                If Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                    Return gValue
                Else
                    ' For an empty editable list, gValue counts only while Text still equals the
                    ' resolved row's display column, so typing different text makes the value
                    ' Nothing.
                    If Not IsNothing(gValueDataRow) AndAlso Me.Text = CStr(gValueDataRow.Item(Me.DisplayMember)) Then
                        Return gValue
                    Else
                        Return Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region " GetLookupStatment "

    ''' <summary>
    ''' Builds the single-row lookup for SetValue: the value condition is added to the WHERE clause
    ''' of RowSource, and any ORDER BY tail is kept. An empty RowSource returns Nothing.
    ''' </summary>
    Private Function GetLookupStatment(ByVal pLookupValue As Object) As String

        Dim lCondition As String
        Dim lOrderString As String
        If gRowSource <> "" Then
            Try

                Dim lOrderStringPos As Integer
                ' Case-insensitive, 1-based position of the first "ORDER BY": in "SELECT a FROM t
                ' ORDER BY a" it is 17.
                lOrderStringPos = InStr(gRowSource, "ORDER BY", CompareMethod.Text)
                Dim lSelectString As String

                If lOrderStringPos > 0 Then
                    ' For that example the order part starts at index 16 ("ORDER BY a"), and the
                    ' select part keeps the first 15 characters, "SELECT a FROM t", dropping the
                    ' space before ORDER.
                    lOrderString = gRowSource.Substring(lOrderStringPos - 1)
                    lSelectString = gRowSource.Substring(0, lOrderStringPos - 2)
                Else
                    lSelectString = gRowSource
                End If

                ' The condition is ValueMember equal to the value, with no wildcards or
                ' conversion, aimed at ctMDB.
                lCondition = SharedLibraryData.AssembleCondition(Me.ValueMember, pLookupValue, _
                                                            SharedLibraryData.ComparisonOperatorEnum.EqualTo, SharedLibraryData.WildcardsEnum.None, _
                                                            SharedLibraryData.DataTypeConvertionEnum.tcNone, SharedLibraryData.ConditionTargetEnum.ctMDB, _
                                                            SharedLibraryShared.DataTypeEnum.None)

                GetLookupStatment = SharedLibraryData.UpdateSqlClause(lSelectString, lCondition, SharedLibraryData.SqlClauseEnum.scWhere) & " " & lOrderString

            Catch ex As Exception
                SharedLibraryShared.ErrorMessage(ex, True)
            End Try
        End If

    End Function

#End Region

#Region " IsSelItemInList "

    ''' <summary>
    ''' Returns True when the text matches an item exactly or the list is empty; an error is
    ''' reported and the result stays False.
    ''' </summary>
    Public Function IsSelItemInList() As Boolean
        Try
            If Me.FindStringExact(Me.Text) = -1 And Me.Items.Count > 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region " InitializeColumnWidths "

    ''' <summary>
    ''' Splits the widths string on ";", counts the columns and totals their widths; a non-numeric
    ''' entry makes CInt throw, which is reported, and the remaining steps are skipped.
    ''' </summary>
    Public Sub InitializeColumnWidths()
        Dim lTotalWidth As Integer
        Try

            If gColumnWidthsString = "" Then Exit Sub
            gColumnWidths = gColumnWidthsString.Split(CChar(";"))
            gVisibleColumnsNo = UBound(gColumnWidths) + 1
            For gI = 0 To (gVisibleColumnsNo - 1)
                lTotalWidth += CInt(gColumnWidths(gI))
            Next
            ' Widening applies only when the last width is non-zero. The total includes that
            ' width, so "50;80" with DropDownWidth 250 gives max(80, 120) = 120, while
            ' DropDownWidth 200 keeps 80.
            If CInt(gColumnWidths((gVisibleColumnsNo - 1))) Then
                ' if the last column is visible then widen it to span
                ' over the rest of the drop down area.
                gColumnWidths(gVisibleColumnsNo - 1) = CStr(Math.Max(CInt(gColumnWidths((gVisibleColumnsNo - 1))), (DropDownWidth - lTotalWidth)))
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " Validation Routines "

    ''' <summary>
    ''' Checked in order: empty and Required gives NullViolation; typed text in an editable
    ''' LimitToList combo gives NotInList when nothing matches or the list is empty; an exception is
    ''' reported and treated as Valid.
    ''' </summary>
    Public Function IsValid() As SharedLibraryData.InvalidationTypeEnum Implements IEControl.IsValid
        Try
            If Me.Text = "" And gRequired Then
                Return SharedLibraryData.InvalidationTypeEnum.NullViolation
            ElseIf Me.Text <> "" And Not Me.DropDownStyle = ComboBoxStyle.DropDownList And gLimitToList Then
                ' If the combo is not a dropDown list, and the entered text is not empty and does not match
                ' any of the items in the list, then the value is not in the list.
                If (SharedLibraryData.IsVoid(GetSelectedValue()) And Not (Items.Count = 0)) Or _
                (Items.Count = 0 And Me.Text <> "") Then
                    Return SharedLibraryData.InvalidationTypeEnum.NotInList
                End If
            Else
                Return SharedLibraryData.InvalidationTypeEnum.Valid
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Return SharedLibraryData.InvalidationTypeEnum.Valid
        End Try
    End Function

#End Region

#Region " SetSelectedValue "

    ''' <summary>
    ''' Sets SelectedValue directly, without updating gValue or raising ValueChanged, unlike the
    ''' Value property.
    ''' </summary>
    Public Sub SetSelectedValue(ByVal pValue As Object)
        Me.SelectedValue = pValue
    End Sub

#End Region

#Region " FindValueByText "

    ''' <summary>
    ''' Items are read as DataRowView and the ValueMember column is returned. An exact match is the
    ''' default; passing False matches the first item that starts with pText.
    ''' </summary>
    Public Function FindValueByText(ByVal pText As String, Optional ByVal pFindExact As Boolean = True) As Object
        Dim lIndex As Integer
        If pFindExact Then
            lIndex = Me.FindStringExact(pText)
        Else
            lIndex = Me.FindString(pText)
        End If
        If lIndex > -1 Then
            Return SharedLibraryData.nz(CType(Me.Items.Item(lIndex), DataRowView).Item(Me.ValueMember), Nothing)
        Else
            Return Nothing
        End If
    End Function

#End Region

#Region " AddEventHandlesOnCriteriaMenu "

    ''' <summary>
    ''' Attaches the measure, draw and click handlers to every item of the criteria menu; it runs
    ''' each time DisplayCriteriaMenu is set to True.
    ''' </summary>
    Private Sub AddEventHandlesOnCriteriaMenu()
        Dim lItem As MenuItem

        For Each lItem In cmCriteriaMenu.MenuItems
            AddHandler lItem.MeasureItem, AddressOf OnCriteriaMenuItemMeasureItem
            AddHandler lItem.DrawItem, AddressOf OnCriteriaMenuItemDrawItem
            AddHandler lItem.Click, AddressOf OnCriteriaMenuItemClick
        Next
    End Sub

#End Region

#Region " GetCriteria "

    ''' <summary>
    ''' Builds a filter condition for CriteriaColumnName from the operator and the value (or the
    ''' text). With no value, or no selected item, the condition stays Nothing, and
    ''' CriteriaRequested can still supply one.
    ''' </summary>
    Public Function GetCriteria(ByVal pCriteriaTarget As SharedLibraryData.ConditionTargetEnum) As String Implements IEControl.GetCriteria
        Dim lCriteria As String
        Dim lDataTypeConvertion As SharedLibraryData.DataTypeConvertionEnum
        Try
            ' A value resolved for an empty list still leaves SelectedIndex at -1, so such a combo
            ' builds no condition here.
            If Not SharedLibraryData.IsVoid(Value) And (Me.SelectedIndex <> -1) Then
                If gCriteriaColumnDataType = SharedLibraryShared.DataTypeEnum.dtNumeric Then
                    ' A like or not-like test on a numeric column asks for string conversion, so
                    ' the wildcard comparison applies to text.
                    If SharedLibraryShared.IsValueIn(SharedLibraryData.CComparisonOperator(gCriteriaOperator), SharedLibraryData.ComparisonOperatorEnum.LikeThis, SharedLibraryData.ComparisonOperatorEnum.NotLikeThis) Then
                        lDataTypeConvertion = SharedLibraryData.DataTypeConvertionEnum.tcString
                    End If
                End If
                ' The wildcard operator is split in two: CComparisonOperator gives the plain
                ' operator, and GetWildCard gives where the wildcards go.
                lCriteria = SharedLibraryData.AssembleCondition(gCriteriaColumnName, IIf(Not gCriteriaUsesText, Value, Me.GetText()), SharedLibraryData.CComparisonOperator(gCriteriaOperator), SharedLibraryData.GetWildCard(gCriteriaOperator), _
                                                lDataTypeConvertion, pCriteriaTarget, gCriteriaColumnDataType)
            End If
            RaiseEvent CriteriaRequested(Me, lCriteria)
            Return lCriteria

        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)

        End Try

    End Function

#End Region

#Region " OnCriteriaMenuItemDrawItem "

    ''' <summary>
    ''' Fills the item's background by selection state, then draws the image whose index equals the
    ''' menu item's index at x 10, one pixel below the item's top.
    ''' </summary>
    Private Sub OnCriteriaMenuItemDrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim lItem As MenuItem
        Dim lIndex As Integer
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            e.Graphics.FillRectangle(CType(gCriteriaMenuSelectedItemBrush, Brush), e.Bounds)
        Else
            e.Graphics.FillRectangle(CType(gCriteriaMenuNormalItemBrush, Brush), e.Bounds)
        End If

        lItem = CType(sender, MenuItem)
        lIndex = lItem.Index
        e.Graphics.DrawImage(gCriteriaImageList.Images(lIndex), 10, (e.Bounds.Top + 1))

    End Sub

#End Region

#Region " OnCriteriaMenuItemClick "

    ''' <summary>
    ''' Maps the clicked item's index to an operator. Assigning through the property raises
    ''' CriteriaOperatorChanged and updates the icon, and the menu flag is cleared so the next click
    ''' opens it again.
    ''' </summary>
    Private Sub OnCriteriaMenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lItemLikeType As SharedLibraryData.ComparisonOperatorWithWildCardsEnum
        Dim lMenuItem As MenuItem

        lMenuItem = CType(sender, MenuItem)
        lItemLikeType = GetCriteriaOperator(lMenuItem.Index)
        Me.CriteriaOperator = lItemLikeType
        gIsCriteriaMenuVisisble = False
    End Sub

#End Region

#Region " OnCriteriaMenuItemMeasureItem "

    Private Sub OnCriteriaMenuItemMeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        e.ItemHeight = cQueryMenuItemHeight
        e.ItemWidth = cQueryMenuItemWidth
    End Sub

#End Region

#Region " GetCriteriaOperator "

    ''' <summary>
    ''' Inverse of GetCriteriaImageIndex for indexes 0 to 12; any other index returns the enum's
    ''' default value.
    ''' </summary>
    Private Function GetCriteriaOperator(ByVal pMenuItemIndex As Integer) As SharedLibraryData.ComparisonOperatorWithWildCardsEnum
        Select Case pMenuItemIndex
            Case 0
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
            Case 1
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
            Case 2
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorThan
            Case 3
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
            Case 4
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessThan
            Case 5
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisEnded
            Case 6
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisStarted
            Case 7
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
            Case 8
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotEqualTo
            Case 9
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotLikeThisEnded
            Case 10
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotLikeThisStarted
            Case 11
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotLikeThisSurrounded
            Case 12
                Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.Empty
        End Select
    End Function

#End Region

#Region " SetText "

    ''' <summary>
    ''' Editable styles write straight to the inner edit window with SetWindowText; DropDownList,
    ''' which has no edit window, sets Text instead.
    ''' </summary>
    Protected Sub SetText(ByVal pText As String)
        If Me.DropDownStyle <> ComboBoxStyle.DropDownList Then
            SharedLibraryAPI.SetWindowText(ghTextBox, pText)
        Else
            Me.Text = pText
        End If
    End Sub

#End Region

#Region " BeforeUpdateControlEventRaiser "

    ''' <summary>
    ''' Validates the control, raises BeforeUpdate with the current and original values, shows or
    ''' clears the error indicator from the resulting tip, and returns the handlers' Cancel choice.
    ''' </summary>
    Private Function BeforeUpdateControlEventRaiser() As Boolean
        Dim lArgs As IEControl.BeforeUpdateControlEventArgs
        Dim lCancel As Boolean

        Dim lInvalidationType As SharedLibraryData.InvalidationTypeEnum
        lInvalidationType = IsValid()
        lCancel = (lInvalidationType <> SharedLibraryData.InvalidationTypeEnum.Valid)
        lArgs = New IEControl.BeforeUpdateControlEventArgs(GetValue(), gOriginalValue, _
                                lInvalidationType, _
                                ((gStuckWhenInvalid) And (lInvalidationType <> SharedLibraryData.InvalidationTypeEnum.Valid)), _
                                gInvalidationNotification)

        RaiseEvent BeforeUpdate(Me, lArgs)
        ' Handlers may supply their own tip; otherwise a default tip for the invalidation type is
        ' used, and it can be empty.
        If lArgs.IconTip = "" Then
            lArgs.IconTip = SharedLibraryData.GetProperInvalidationTip(lArgs.InvalidationType)
        End If

        ' And binds tighter than Or: the error is shown when a tip exists with DisplayErrorIcon,
        ' or whenever the mode is DisplayIconAndMessage.
        If (lArgs.IconTip <> "" And lArgs.InvalidationNotification = IEControl.InvalidationNotification.DisplayErrorIcon Or _
                lArgs.InvalidationNotification = IEControl.InvalidationNotification.DisplayIconAndMessage) Then
            SharedLibrarySharedComponents.ShowControlError(Me, lArgs.IconTip)
        ElseIf lArgs.IconTip = "" Then
            SharedLibrarySharedComponents.ClearControlError(Me)
        End If
        ' Cancel comes from the arguments after the event, so handlers can override the value set
        ' when they were built.
        Return lArgs.Cancel
    End Function

#End Region

#Region " AfterUpdateControlEventRaiser "
    Private Sub AfterUpdateControlEventRaiser()
        Dim lArgs As IEControl.AfterUpdateControlEventArgs
        lArgs = New IEControl.AfterUpdateControlEventArgs(GetValue())
        ' AfterUpdate is raised with the sender only.
        RaiseEvent AfterUpdate(Me)
    End Sub

#End Region

#Region " Show InvalidationMessage "
    Public Function ShowInvalidationMessage() As System.Windows.Forms.DialogResult Implements IEControl.ShowInvalidationMessage

    End Function
#End Region

#Region " ManageAddingEmptyRow "
    ''' <summary>
    ''' Blank-row insertion is skipped when AddEmptyRow is off or the table is Nothing.
    ''' </summary>
    Private Sub ManageAddingEmptyRow(ByVal pDataTable As DataTable)
        If gAddEmptyRow Then
            If Not IsNothing(pDataTable) Then
                fAddEmptyRow(pDataTable)
            End If
        End If

    End Sub
#End Region

#Region " GetText "

    ''' <summary>
    ''' Editable styles read the inner edit window directly: the buffer is sized to the reported
    ''' length, and the maximum passed includes room for the terminator.
    ''' </summary>
    Protected Function GetText() As String
        If Me.DropDownStyle <> ComboBoxStyle.DropDownList Then
            Dim lLength As Integer
            Dim lText As String

            lLength = SharedLibraryAPI.GetWindowTextLength(ghTextBox)
            lText = New String(" "c, lLength)
            SharedLibraryAPI.GetWindowText(ghTextBox, lText, lLength + 1)
            ' A lone null character in the buffer is returned as an empty string.
            If lText = ControlChars.NullChar Then lText = ""
            Return lText
        Else
            Return Me.Text
        End If
    End Function

#End Region

#Region " GetTextBox "

    ''' <summary>
    ''' Finds the first child window of class "EDIT" under the combo's handle; for DropDownList the
    ''' function returns its default of 0.
    ''' </summary>
    Private Function GetTextBox() As Integer
        Dim lTextBoxHandle As Integer

        If Me.DropDownStyle <> ComboBoxStyle.DropDownList Then
            ' the edit part of the combo is taken as its first child window of class "EDIT".
            Try
                lTextBoxHandle = SharedLibraryAPI.FindWindowEx(Me.Handle.ToInt32, 0, "EDIT", "")
            Catch ex As Exception
                SharedLibraryShared.ErrorMessage(ex, True)
            End Try
            Return lTextBoxHandle
        End If
    End Function

#End Region

#Region " Initializer "

    ''' <summary>
    ''' Captures the inner edit handle and gives the criteria button the operator image list.
    ''' </summary>
    Private Sub Initializer()
        ghTextBox = GetTextBox()
        btnCriteriaMenu.ImageList = gCriteriaImageList
    End Sub

#End Region

#Region " ManageInstantFetching "

    ''' <summary>
    ''' Returns True only when it refilled the list. In OnDropDownNoFilter the list is filled once,
    ''' while still empty; in OnDropDownWithFilter it is refilled on every drop-down with non-empty
    ''' text. Other cases return False.
    ''' </summary>
    Public Function ManageInstantFetching() As Boolean
        ' Fills the list in the DropDown event according to the AutoFill option.
        Try

            Dim lText As String
            lText = Me.Text
            Me.Cursor = Cursors.WaitCursor
            If gAutoFill = AutoFillEnum.OnDropDownNoFilter And Me.Items.Count = 0 Then
                ' the list is filled once, when it is still empty.
                gRaiseChangedEvent = False
                FillList()
                gRaiseChangedEvent = True
                Return True
            ElseIf (gAutoFill = AutoFillEnum.OnDropDownWithFilter) And (lText <> "") Then
                Dim lCondition As String

                ' let the consumer adjust the typed text used as filter.
                RaiseEvent PreFetch(Me, lText)
                ' Any text other than "*" or "%" becomes a starts-with LIKE condition on
                ' FetchingCriteriaColumn or, when that is empty, DisplayMember, added to the WHERE
                ' clause of RowSource.
                If Not (lText = "*" Or lText = "%") Then
                    Dim lCriteriaColumn As String
                    Dim lCriteria As String
                    lCriteriaColumn = CStr(IIf((gFetchingCriteriaColumn <> ""), gFetchingCriteriaColumn, Me.DisplayMember))
                    lCriteria = SharedLibraryData.AssembleCondition(lCriteriaColumn, lText, SharedLibraryData.ComparisonOperatorEnum.LikeThis, SharedLibraryData.WildcardsEnum.Started, _
                    SharedLibraryData.DataTypeConvertionEnum.tcNone, SharedLibraryData.ConditionTargetEnum.ctMDB, SharedLibraryShared.DataTypeEnum.None)
                    lCondition = SharedLibraryData.UpdateSqlClause(gRowSource, lCriteria, SharedLibraryData.SqlClauseEnum.scWhere)
                Else
                    'filling of the whole row source without condition
                    lCondition = gRowSource
                End If
                gRaiseChangedEvent = False

                ' FillList reads gRowSource, so the filtered statement is swapped in for the call;
                ' the Finally block puts the original back even if FillList throws.
                Dim lRowSource As String = gRowSource
                gRowSource = lCondition
                Try
                    FillList()
                Finally
                    gRowSource = lRowSource
                End Try

                gRaiseChangedEvent = True
                Return True
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        Finally
            ' The wait cursor set at the start is always reset, including on early returns and
            ' errors.
            Me.Cursor = Cursors.Default
        End Try

    End Function

#End Region

#Region " IsTextListed "

    ''' <summary>
    ''' True when the text matches an item exactly or the list is empty; otherwise the default
    ''' False.
    ''' </summary>
    Public Function IsTextListed(ByVal pText As String) As Boolean
        If Me.FindStringExact(pText) <> -1 Or Me.Items.Count = 0 Then
            Return True
        End If
    End Function

#End Region

#Region "OnBindingContextChanged"
    Protected Overrides Sub OnBindingContextChanged(ByVal e As System.EventArgs)
        Dim lTemp As Integer
        ' The selected index is saved around the base handling and put back afterwards, so a
        ' binding context change does not move the selection.
        lTemp = Me.SelectedIndex
        MyBase.OnBindingContextChanged(e)
        Me.SelectedIndex = lTemp
    End Sub
#End Region

#Region " ValueItem <<Nested Class>>"

    ''' <summary>
    ''' Item for lists without a DataSource: a value plus a two-language caption whose text is what
    ''' the combo displays; the converter lets the designer serialize it.
    ''' </summary>
    <TypeConverter(GetType(ValueItemConverter))> _
    Public Class ValueItem
        Private gValue As Object
        Private gCaption As SharedLibraryShared.DualStrings

        Public Sub New()
        End Sub

        ''' <summary>
        ''' This constructor is the one ValueItemConverter's InstanceDescriptor refers to, so its
        ''' parameter list must keep matching (Object, DualStrings).
        ''' </summary>
        Public Sub New(ByVal pValue As Object, ByVal pCaption As SharedLibraryShared.DualStrings)
            gValue = pValue
            gCaption = pCaption
        End Sub

        Public Sub New(ByVal pValue As Object, ByVal pArabicCaption As String, ByVal pEnglishCaption As String)
            gValue = pValue
            gCaption = New SharedLibraryShared.DualStrings(pArabicCaption, pEnglishCaption)
        End Sub

        Public Sub New(ByVal pValue As Object, ByVal pCaption As String)
            gValue = pValue
            gCaption = New SharedLibraryShared.DualStrings(pCaption)
        End Sub

        <TypeConverter(GetType(SharedLibraryShared.SLObjectConverter))> _
        Public Property Value() As Object
            Get
                Return gValue
            End Get
            Set(ByVal Value As Object)
                gValue = Value
            End Set
        End Property

        Public Property Caption() As SharedLibraryShared.DualStrings
            Get
                Return gCaption
            End Get
            Set(ByVal Value As SharedLibraryShared.DualStrings)
                gCaption = Value
            End Set
        End Property

        ''' <summary>
        ''' Displays the caption; at design time an empty caption falls back to Object.ToString, the
        ''' type name, so the item is not blank in the designer.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim lCaption As String
            lCaption = gCaption.ToString()
            If lCaption = Nothing AndAlso SLConstants.DesignTime Then
                Return MyBase.ToString()
            End If
            Return lCaption
        End Function
    End Class

#End Region

#Region " ValueItemConverter <<Nested Class>>"

    ''' <summary>
    ''' Lets the designer serialize ValueItem through its (Object, DualStrings) constructor and show
    ''' it as text of the form value;arabic;english.
    ''' </summary>
    Public Class ValueItemConverter
        Inherits ExpandableObjectConverter

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            If destinationType Is GetType(InstanceDescriptor) OrElse destinationType Is GetType(String) Then
                Return True
            End If
            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            Dim lConstructor As System.Reflection.ConstructorInfo
            Dim lItem As ValueItem
            Dim lStringItem As ValueItem
            If destinationType Is GetType(InstanceDescriptor) Then
                ' The constructor is looked up by its exact parameter types; if it were changed or
                ' removed, lConstructor would be Nothing.
                lConstructor = GetType(ValueItem).GetConstructor(New Type() {GetType(Object), GetType(SharedLibraryShared.DualStrings)})
                lItem = CType(value, ValueItem)
                Return New InstanceDescriptor(lConstructor, New Object() {lItem.Value, lItem.Caption})
            End If
            If destinationType Is GetType(String) Then
                lStringItem = CType(value, ValueItem)
                ' The string form joins ObjectToString of the value with the Arabic and English
                ' captions, separated by ";".
                Return SharedLibraryShared.ObjectToString(lStringItem.Value) & ";" & lStringItem.Caption.ArabicString & ";" & lStringItem.Caption.EnglishString
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

#End Region

#Region " ObjectCollection <<Nested Class>>"

    ''' <summary>
    ''' Wraps the base item collection: Item is shadowed to return ValueItem, and the members ending
    ''' in 2 take and return plain Object.
    ''' </summary>
    Public Class ObjectCollection
        Inherits System.Windows.Forms.ComboBox.ObjectCollection

        Public Sub New(ByVal pOwner As eComboBox)
            MyBase.New(pOwner)
        End Sub

        Public Shadows Property Item(ByVal index As Integer) As ValueItem
            Get
                ' CType fails with InvalidCastException when the stored item is not a ValueItem;
                ' Item2 returns the stored item without casting.
                Return CType(MyBase.Item(index), ValueItem)
            End Get
            Set(ByVal Value As ValueItem)
                MyBase.Item(index) = Value
            End Set
        End Property

        Public Overloads Function Contains(ByVal pItem As ValueItem) As Boolean
            Return MyBase.Contains(pItem)
        End Function

        Public Overloads Function IndexOf(ByVal pItem As ValueItem) As Integer
            Return MyBase.IndexOf(pItem)
        End Function

        Public Overloads Sub Remove(ByVal pItem As ValueItem)
            MyBase.Remove(pItem)
        End Sub

        Public Function Add2(ByVal pItem As Object) As Integer
            Return MyBase.Add(pItem)
        End Function

        Public Sub Remove2(ByVal pItem As Object)
            MyBase.Remove(pItem)
        End Sub

        ''' <summary>
        ''' As the Default property, Item2 is what an index on the collection returns, so indexing
        ''' yields Object rather than ValueItem.
        ''' </summary>
        Default Public Shadows Property Item2(ByVal pIndex As Integer) As Object
            Get
                Return MyBase.Item(pIndex)
            End Get
            Set(ByVal value As Object)
                MyBase.Item(pIndex) = value
            End Set
        End Property

        Public Sub AddRange2(ByVal pItems() As Object)
            MyBase.AddRange(pItems)
        End Sub

        Public Function IndexOf2(ByVal pItem As Object) As Integer
            Return MyBase.IndexOf(pItem)
        End Function

        Public Sub Insert2(ByVal pIndex As Integer, ByVal pItem As Object)
            MyBase.Insert(pIndex, pItem)
        End Sub

        Public Function Contains2(ByVal pItem As Object) As Boolean
            Return MyBase.Contains(pItem)
        End Function
    End Class

#End Region

End Class
