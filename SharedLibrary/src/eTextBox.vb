' Extends a text box with keystroke filtering, an optional criteria-operator button with an
' owner-drawn menu, and an optional drop-down calendar hosted in its own borderless form.
' GetCriteria turns the typed text, the chosen operator and the column settings into a condition
' string. Text captured on Enter in gOriginalValue drives Escape undo, IsDirty and the
' BeforeUpdate arguments. On validation, Validating calls IsDirty and then
' BeforeUpdateControlEventRaiser, which may cancel and set gStucked; Validated then raises
' AfterUpdate and clears the stuck state. The flags gKeyDownPreviously and gMouseDownPreviously
' decide when a calendar pick raises Changed.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Class eTextBox
    Implements IEControl

    ''' <summary>
    ''' The criteria button, its menu and the calendar parts are not built here; they are created on
    ''' demand when DisplayCriteriaMenu or DisplayCalendarButton is set.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Constants "
    ''' <summary>
    ''' Width of each owner-drawn criteria menu item, reported in OnCriteriaMenuItemMeasureItem.
    ''' </summary>
    Private Const cQueryMenuItemWidth As Integer = 30
    ''' <summary>
    ''' Height of each owner-drawn criteria menu item, reported in OnCriteriaMenuItemMeasureItem.
    ''' </summary>
    Private Const cQueryMenuItemHeight As Integer = 20
    Private Const cLargeQueryMenuImageWidth As Integer = 19
    Private Const cLargeQueryMenuImageHeight As Integer = 18
    ''' <summary>
    ''' Size of the calendar popup form; ManageCalendarPositioning also uses these two values to
    ''' decide whether the popup fits below the box or beside the parent's edge.
    ''' </summary>
    Private Const cCalendarWidth As Integer = 255
    Private Const cCalendarHeight As Integer = 155

#End Region

#Region " Variables "
    ''' <summary>
    ''' Shared by every instance: the background for unhighlighted criteria menu items.
    ''' </summary>
    Private Shared gCriteriaMenuNormalItemBrush As New SolidBrush(System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control))
    ''' <summary>
    ''' Shared by every instance: the darker background used when an owner-drawn menu item is drawn
    ''' highlighted.
    ''' </summary>
    Private Shared gCriteriaMenuSelectedItemBrush As New SolidBrush(System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlDark))
    ''' <summary>
    ''' Borderless form that hosts mcMain; it stays Nothing until ManageCalendarGenerating runs,
    ''' which is why the key handlers test it before use.
    ''' </summary>
    Private gCalendarContainer As Form
    ''' <summary>
    ''' When False, neither TextChanged nor CalendarToText raises Changed, so code can set Text
    ''' without signalling an edit.
    ''' </summary>
    Private gRaiseChangedEvent As Boolean = True
    ''' <summary>
    ''' Set on every KeyDown and cleared only by CalendarToText; while set, any text change closes
    ''' the calendar popup and a calendar pick raises Changed.
    ''' </summary>
    Private gKeyDownPreviously As Boolean
    ''' <summary>
    ''' Set when the mouse goes down inside the calendar popup; lets CalendarToText raise Changed
    ''' for a mouse pick.
    ''' </summary>
    Private gMouseDownPreviously As Boolean
    Private gCriteriaColumnName As String
    Private gCriteriaColumnDataType As SharedLibraryShared.DataTypeEnum = SharedLibraryShared.DataTypeEnum.dtNumeric
    Private gCriteriaOperator As SharedLibraryData.ComparisonOperatorWithWildCardsEnum = SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
    ''' <summary>
    ''' Text as it was when the box last gained focus while not stuck; Escape and UndoAll restore
    ''' it, IsDirty compares against it and BeforeUpdate receives it.
    ''' </summary>
    Private gOriginalValue As String
    Private gSelectAllOnEnter As Boolean
    Private gUndoOnEscape As Boolean = True
    Private gBeepOnInvalidChar As Boolean
    Private gBoundColumnName As String
    Private gDisplayCriteriaMenu As Boolean
    ''' <summary>
    ''' Chosen by TextStyle and read in the KeyPress filter.
    ''' </summary>
    Private gTextStyle As TextStyleEnum = TextStyleEnum.Any
    ''' <summary>
    ''' Characters accepted even when TextStyle would reject them.
    ''' </summary>
    Private gExtraAllowedChars As String
    ''' <summary>
    ''' Characters always rejected; checked after ExtraAllowedChars, so a character in both lists is
    ''' rejected.
    ''' </summary>
    Private gExtraDisAllowedChars As String
    Private gTreatEnterAsTab As Boolean
    Private gRequired As Boolean
    Private gCriteriaConvertion As SharedLibraryData.DataTypeConvertionEnum = SharedLibraryData.DataTypeConvertionEnum.tcNone
    ''' <summary>
    ''' Flipped on every left release over the criteria button; the menu is shown only when it is
    ''' False, and an item click resets it.
    ''' </summary>
    Private gIsCriteriaMenuVisisble As Boolean
    ''' <summary>
    ''' Image index i is drawn for menu item i, so the image order must match the operator order
    ''' used by GetCriteriaOperator and GetCriteriaImageIndex.
    ''' </summary>
    Private gCriteriaImageList As ImageList = SharedLibrarySharedComponents.SharedLibraryResourcesManager.CriteriaImageList
    Private gQueryManager As QueryManager
    Private gCriteriaType As SharedLibraryData.CriteriaTypeEnum = SharedLibraryData.CriteriaTypeEnum.ctWhere
    Private gDisplayCalendarButton As DisplayCalendarDropDownButtonEnum = DisplayCalendarDropDownButtonEnum.Never
    ''' <summary>
    ''' Calendar coordinates of the last mouse press, hit-tested during MouseMove to see whether a
    ''' drag began on a date.
    ''' </summary>
    Private gCalendarXDown As Integer
    Private gCalendarYDown As Integer
    Private gDateFormat As SharedLibraryShared.DateTimeFormatEnum = SharedLibraryShared.DateTimeFormatEnum.ShortDate
    Private gCustomDateFormat As String
    ''' <summary>
    ''' True only after Validating ran BeforeUpdate without cancelling; Validated raises AfterUpdate
    ''' only while it is set.
    ''' </summary>
    Private gBeforeUpdateEventPassed As Boolean
    Private gInvalidationNotification As IEControl.InvalidationNotification = IEControl.InvalidationNotification.None
    ''' <summary>
    ''' Passed into the BeforeUpdate arguments only when the value is invalid.
    ''' </summary>
    Private gStuckWhenInvalid As Boolean
    ''' <summary>
    ''' Set when Validating is cancelled; while set, Enter keeps the old gOriginalValue and IsDirty
    ''' reports True, so the next validation runs again. Validated clears it.
    ''' </summary>
    Private gStucked As Boolean
    ''' <summary>
    ''' Stops the invalid-value message box from reappearing on every validation until an empty icon
    ''' tip clears the error.
    ''' </summary>
    Private gInvalidationMessageBoxDisplayed As Boolean
    Private gDataBinder As DataBinder
    Private gCriteriaExtra As String

#End Region

#Region " Events "
    Public Event CriteriaOperatorChanged(ByVal sender As Object, ByVal CriteriaOperator As SharedLibraryData.ComparisonOperatorWithWildCardsEnum)
    Public Event ValueChanged As IEControl.ValueChangedEventHandler Implements IEControl.ValueChanged
    Public Event Changed As IEControl.ChangedEventHandler Implements IEControl.Changed
    Public Event BeforeUpdate As IEControl.BeforeUpdateEventHandler Implements IEControl.BeforeUpdate
    Public Event AfterUpdate As IEControl.AfterUpdateEventHandler Implements IEControl.AfterUpdate
#End Region

#Region " Properties "
    ''' <summary>
    ''' ManageControlRegisteration receives the old binder still held in gDataBinder and the new
    ''' one, so it must run before the field is overwritten.
    ''' </summary>
    <DefaultValue(CType(Nothing, DataBinder))> Public Property DataBinder() As DataBinder Implements IEControl.DataBinder
        Get
            Return gDataBinder
        End Get
        Set(ByVal Value As DataBinder)
            SharedLibraryShared.ManageControlRegisteration(Me, gDataBinder, Value)
            gDataBinder = Value
        End Set
    End Property
    <DefaultValue(CStr(Nothing))> Public Property BoundColumnName() As String Implements IEControl.BoundColumnName
        Get
            Return gBoundColumnName
        End Get
        Set(ByVal Value As String)
            gBoundColumnName = Value
        End Set
    End Property
    <DefaultValue(False), Description("The Textbox will activates the next control in the tab order when ENTER pressed")> Public Property TreatEnterAsTab() As Boolean
        Get
            Return gTreatEnterAsTab
        End Get
        Set(ByVal Value As Boolean)
            gTreatEnterAsTab = Value
        End Set
    End Property
    <DefaultValue(False)> Public Property SelectAllOnEnter() As Boolean
        Get
            Return gSelectAllOnEnter
        End Get
        Set(ByVal Value As Boolean)
            gSelectAllOnEnter = Value
        End Set
    End Property
    <DefaultValue(GetType(eTextBox.TextStyleEnum), "Any")> Public Property TextStyle() As TextStyleEnum
        Get
            Return gTextStyle
        End Get
        Set(ByVal Value As TextStyleEnum)
            gTextStyle = Value
        End Set
    End Property
    <DefaultValue(True)> Public Property UndoOnEscape() As Boolean
        Get
            Return gUndoOnEscape
        End Get
        Set(ByVal Value As Boolean)
            gUndoOnEscape = Value
        End Set
    End Property
    <DefaultValue(False)> Public Property Required() As Boolean
        Get
            Return gRequired
        End Get
        Set(ByVal Value As Boolean)
            gRequired = Value
        End Set
    End Property
    <DefaultValue(False)> Public Property BeepOnInvalidChar() As Boolean
        Get
            Return gBeepOnInvalidChar
        End Get
        Set(ByVal Value As Boolean)
            gBeepOnInvalidChar = Value
        End Set
    End Property
    <DefaultValue(CStr(Nothing))> Public Property ExtraAllowedChars() As String
        Get
            Return gExtraAllowedChars
        End Get
        Set(ByVal Value As String)
            gExtraAllowedChars = Value
        End Set
    End Property
    <DefaultValue(CStr(Nothing))> Public Property ExtraDisAllowedChars() As String
        Get
            Return gExtraDisAllowedChars
        End Get
        Set(ByVal Value As String)
            gExtraDisAllowedChars = Value
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the designer and not serialized; intended to be switched at run time around
    ''' programmatic text changes.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property RaiseChangedEvent() As Boolean Implements IEControl.RaiseChangedEvent
        Get
            Return gRaiseChangedEvent
        End Get
        Set(ByVal Value As Boolean)
            gRaiseChangedEvent = Value
        End Set
    End Property
    <DefaultValue(False)> Public Property DisplayCriteriaMenu() As Boolean
        Get
            Return gDisplayCriteriaMenu
        End Get
        Set(ByVal Value As Boolean)
            gDisplayCriteriaMenu = Value
            ' Applying the setting at once creates or tears down the criteria button, so the
            ' change is visible without waiting for a resize or focus change.
            SetDisplayCriteriaMenu()
        End Set
    End Property
    ''' <summary>
    ''' On True, creates the button and menu, sets the image for the current operator, positions the
    ''' button (which reserves a 16-pixel margin) and wires the menu item handlers; on False, hides
    ''' the button, resets both margins and disposes the button and menu.
    ''' </summary>
    Private Sub SetDisplayCriteriaMenu()
        Try
            If gDisplayCriteriaMenu Then
                ManageCriteriaCreating()
                btnCriteria.ImageList = gCriteriaImageList
                btnCriteria.ImageIndex = GetCriteriaImageIndex(gCriteriaOperator)
                SetCriteriaButtonLocation()
                AddEventHandlesOnCriteriaMenu()
                btnCriteria.Visible = True
            Else
                ' Nothing was ever created, so there is nothing to hide or dispose.
                If IsNothing(btnCriteria) Then Exit Sub
                btnCriteria.Visible = False
                ' SetMargins sets both sides together, so this zeroes the right margin as well as
                ' the left.
                SetMargins(0, 0)
                ManageCriteriaDisposing()
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    <DefaultValue(GetType(SharedLibraryData.DataTypeConvertionEnum), "tcNone")> Public Property CriteriaConvertion() As SharedLibraryData.DataTypeConvertionEnum
        Get
            Return gCriteriaConvertion
        End Get
        Set(ByVal Value As SharedLibraryData.DataTypeConvertionEnum)
            gCriteriaConvertion = Value
        End Set
    End Property
    <DefaultValue(GetType(eTextBox.DisplayCalendarDropDownButtonEnum), "Never")> Public Property DisplayCalendarButton() As DisplayCalendarDropDownButtonEnum
        Get
            Return gDisplayCalendarButton
        End Get
        Set(ByVal Value As DisplayCalendarDropDownButtonEnum)
            gDisplayCalendarButton = Value
            ' Always builds and places the button; Never disposes the calendar, popup form and
            ' button; WhenFocus builds it and shows it only while the box has focus.
            Select Case gDisplayCalendarButton
                Case DisplayCalendarDropDownButtonEnum.Always
                    ManageCalendarGenerating()
                    SetCalendarButtonLocation()
                Case DisplayCalendarDropDownButtonEnum.Never
                    ManageCalendarDisposing()
                Case DisplayCalendarDropDownButtonEnum.WhenFocus
                    ManageCalendarGenerating()
                    ' A newly generated button starts visible. When the box lacks focus, the first
                    ' branch hides it and still positions it, reserving the 16-pixel margin; when
                    ' it has focus the two already match, and the else branch zeroes both margins.
                    If btnCalendar.Visible <> Me.Focused Then
                        btnCalendar.Visible = Me.Focused
                        SetCalendarButtonLocation()
                    Else
                        SetMargins(0, 0)
                    End If
            End Select
        End Set
    End Property
    <DefaultValue(GetType(SharedLibraryShared.DateTimeFormatEnum), "ShortDate")> Public Property DateFormat() As SharedLibraryShared.DateTimeFormatEnum
        Get
            Return gDateFormat
        End Get
        Set(ByVal Value As SharedLibraryShared.DateTimeFormatEnum)
            gDateFormat = Value
            ' Re-renders the current text immediately in the new format when it parses as a date;
            ' text that does not parse is left alone.
            If IsDate(Text) Then
                Text = FormatDate(Text)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Read only when DateFormat is Custom (see GetFormatText).
    ''' </summary>
    <DefaultValue(CStr(Nothing))> Public Property CustomDateFormat() As String
        Get
            Return gCustomDateFormat
        End Get
        Set(ByVal Value As String)
            gCustomDateFormat = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes go through GetValue and SetValue, so in calendar modes the value is a Date
    ''' or Nothing rather than the raw text.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Property Value() As Object Implements IEControl.Value
        Get
            Return GetValue()
        End Get
        Set(ByVal Value As Object)
            SetValue(Value)
        End Set
    End Property
    ''' <summary>
    ''' Decides, in BeforeUpdateControlEventRaiser, whether an invalid value gets an error icon, a
    ''' message box, both or neither.
    ''' </summary>
    <DefaultValue(GetType(IEControl.InvalidationNotification), "None")> Public Property InvalidationNotification() As IEControl.InvalidationNotification
        Get
            Return gInvalidationNotification
        End Get
        Set(ByVal Value As IEControl.InvalidationNotification)
            gInvalidationNotification = Value
        End Set
    End Property
    <DefaultValue(False)> Public Property StuckWhenInvalid() As Boolean
        Get
            Return gStuckWhenInvalid
        End Get
        Set(ByVal Value As Boolean)
            gStuckWhenInvalid = Value
        End Set
    End Property
    ''' <summary>
    ''' When non-empty, GetCriteria appends it after the built condition and wraps both in
    ''' parentheses, for example condition C with extra "OR X" becomes "(C OR X)".
    ''' </summary>
    <DefaultValue(CStr(Nothing))> Public Property CriteriaExtra() As String
        Get
            Return gCriteriaExtra
        End Get
        Set(ByVal Value As String)
            gCriteriaExtra = Value
        End Set
    End Property
    <DefaultValue(CStr(Nothing))> Public Property CriteriaColumnName() As String Implements IEControl.CriteriaColumnName
        Get
            Return gCriteriaColumnName
        End Get
        Set(ByVal Value As String)
            gCriteriaColumnName = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter raises CriteriaOperatorChanged and swaps the button image only when the operator
    ''' actually changes, so setting the same value again is silent.
    ''' </summary>
    <DefaultValue(GetType(SharedLibraryData.ComparisonOperatorWithWildCardsEnum), "LikeThisSurrounded")> Public Property CriteriaOperator() As SharedLibraryData.ComparisonOperatorWithWildCardsEnum Implements IEControl.CriteriaOperator
        Get
            Return gCriteriaOperator
        End Get
        Set(ByVal Value As SharedLibraryData.ComparisonOperatorWithWildCardsEnum)
            Dim vChanged As Boolean
            If gCriteriaOperator <> Value Then vChanged = True
            gCriteriaOperator = Value
            If vChanged Then
                RaiseEvent CriteriaOperatorChanged(Me, gCriteriaOperator)
                If Not IsNothing(btnCriteria) Then btnCriteria.ImageIndex = GetCriteriaImageIndex(gCriteriaOperator)
            End If
        End Set
    End Property
    Public Property CriteriaColumnDataType() As SharedLibraryShared.DataTypeEnum Implements IEControl.CriteriaColumnDataType
        Get
            Return gCriteriaColumnDataType
        End Get
        Set(ByVal Value As SharedLibraryShared.DataTypeEnum)
            gCriteriaColumnDataType = Value
        End Set
    End Property
    <DefaultValue(CType(Nothing, QueryManager))> Public Property QueryManager() As QueryManager Implements IEControl.QueryManager
        Get
            Return gQueryManager
        End Get
        Set(ByVal Value As QueryManager)
            gQueryManager = Value
        End Set
    End Property
    <DefaultValue(GetType(SharedLibraryData.CriteriaTypeEnum), "ctWhere")> Public Property CriteriaType() As SharedLibraryData.CriteriaTypeEnum Implements IEControl.CriteriaType
        Get
            Return gCriteriaType
        End Get
        Set(ByVal Value As SharedLibraryData.CriteriaTypeEnum)
            gCriteriaType = Value
        End Set
    End Property

#End Region

#Region " Enumerations "
    ''' <summary>
    ''' Any applies no filtering; Numeric accepts digits, backspace and the characters in ".-+";
    ''' Integers accepts the same set without the dot.
    ''' </summary>
    Public Enum TextStyleEnum
        Any
        Numeric
        Integers
    End Enum
    ''' <summary>
    ''' Never means no calendar; Always keeps the drop-down button shown; WhenFocus shows it only
    ''' between Enter and Leave.
    ''' </summary>
    Public Enum DisplayCalendarDropDownButtonEnum
        Never
        Always
        WhenFocus
    End Enum
#End Region

    Private Sub eTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Recorded before the Select, so every key press, including ones handled below, makes
            ' the next text change close the popup.
            gKeyDownPreviously = True
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Escape restores the text from entry and reapplies select-all when
                    ' SelectAllOnEnter is on.
                    If gUndoOnEscape Then Text = gOriginalValue : ManageSelection()
                    If gDisplayCalendarButton <> DisplayCalendarDropDownButtonEnum.Never Then
                        ' Escape also closes any open calendar popup before the text is restored
                        ' in date form.
                        ManageCalendarDropping(vbFalse)
                        ' FormatDate returns Nothing for a non-date, so with a calendar button and
                        ' UndoOnEscape, Escape leaves the box empty when the value on entry was not a date.
                        If gUndoOnEscape Then Text = FormatDate(gOriginalValue)
                    End If
                Case Keys.Enter
                    ' A Tab key-down message is pushed through PreProcessMessage so the form's own
                    ' Tab navigation moves focus; multiline boxes are excluded so Enter still
                    ' breaks lines there.
                    If gTreatEnterAsTab And Not Me.Multiline Then
                        Dim vMsg As Message = New Message()
                        PreProcessMessage(vMsg.Create(Handle, SharedLibraryAPI.WM_KeyDown, New IntPtr(Windows.Forms.Keys.Tab), New IntPtr(0)))
                    End If
                    ' With the popup open, Enter commits the calendar selection to the text and
                    ' closes the popup.
                    If Not IsNothing(gCalendarContainer) Then
                        If gCalendarContainer.Visible Then
                            CalendarToText()
                            ManageCalendarDropping(vbFalse)
                        End If
                    End If
                ' While the popup is open, navigation keys are posted to the calendar so they move
                ' its date, and the text selection is collapsed.
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageDown, Keys.PageUp, Keys.End, Keys.Home
                    If Not IsNothing(gCalendarContainer) Then
                        If gCalendarContainer.Visible Then
                            MyBase.Select(0, 0)
                            SharedLibraryAPI.PostMessage(mcMain.Handle.ToInt32, SharedLibraryAPI.WM_KeyDown, e.KeyCode, 0)
                        End If
                        ' Alt+Up or Alt+Down toggles the popup open or closed, as long as a
                        ' calendar has been created.
                        If e.Alt And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down) Then ManageCalendarDropping(vbUseDefault)
                    End If
                Case Keys.F4
                    ' F4 toggles the popup the same way.
                    If Not IsNothing(gCalendarContainer) Then ManageCalendarDropping(vbUseDefault)
            End Select
            ' ManageCalendarDropping gives mouse capture to the calendar when it opens; any key
            ' releases that capture again.
            If Not gDisplayCalendarButton = DisplayCalendarDropDownButtonEnum.Never And Not IsNothing(mcMain) Then mcMain.Capture = False
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Public so outside code can raise Changed on this control.
    ''' </summary>
    Public Sub EventChangedRaiser()
        RaiseEvent Changed(Me)
    End Sub
    ''' <summary>
    ''' After a drop the calendar holds mouse capture, so presses outside the popup also land here
    ''' with coordinates outside its bounds. A press strictly inside the container's client area
    ''' refocuses the text box; any other press closes the popup.
    ''' </summary>
    Private Sub mcMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mcMain.MouseDown
        If PointInRect(e.X, e.Y, gCalendarContainer.ClientRectangle) Then
            gMouseDownPreviously = True
            Me.Focus()
        Else
            ManageCalendarDropping(vbFalse)
        End If
        ' Stored for mcMain_MouseMove, which hit-tests the press point rather than the current
        ' mouse position.
        gCalendarXDown = e.X : gCalendarYDown = e.Y
    End Sub
    Private Sub eTextBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Try
            ' A left click reapplies select-all so a click does not drop the full selection made
            ' on entry.
            If e.Button = Windows.Forms.MouseButtons.Left And gSelectAllOnEnter Then ManageSelection()
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub eTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        Try
            ' While stuck after a cancelled validation, re-entry keeps gOriginalValue from before
            ' the failed edit, so undo and IsDirty still compare against it.
            If Not gStucked Then
                SetInputLanguage()
                If gDisplayCalendarButton = DisplayCalendarDropDownButtonEnum.WhenFocus Then btnCalendar.Show()
                gOriginalValue = Text
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Picks the input language from the reading direction: right-to-left boxes switch to
    ''' SLConstants.ArabicInputLanguage, others to SLConstants.LatinInputLanguage.
    ''' </summary>
    Private Sub SetInputLanguage()
        If Me.RightToLeft = Windows.Forms.RightToLeft.Yes Then
            InputLanguage.CurrentInputLanguage = SLConstants.ArabicInputLanguage
        Else
            InputLanguage.CurrentInputLanguage = SLConstants.LatinInputLanguage
        End If
    End Sub
    Private Sub eTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Try
            ' Leaving also reapplies select-all when SelectAllOnEnter is on.
            ManageSelection()
            If gDisplayCalendarButton = DisplayCalendarDropDownButtonEnum.WhenFocus Then btnCalendar.Hide()
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub eTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' No filtering while Ctrl or Alt is held, so clipboard and other shortcut keys still reach
        ' the box.
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Or (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then Exit Sub
        Dim vDisAllow As Boolean
        Select Case gTextStyle
            Case TextStyleEnum.Numeric
                ' Char.IsNumber accepts any Unicode number character, not only ASCII digits, so
                ' digits from other scripts pass too. Example: with Integers, typing "." sets
                ' Handled and vDisAllow, so the character is dropped and a beep follows if
                ' BeepOnInvalidChar is on.
                If (Char.IsNumber(e.KeyChar) Or Asc(e.KeyChar) = 8 Or InStr(".-+", e.KeyChar) > 0) = False Then
                    e.Handled = True
                    vDisAllow = True
                End If
            Case TextStyleEnum.Integers
                If (Char.IsNumber(e.KeyChar) Or Asc(e.KeyChar) = 8 Or InStr("-+", e.KeyChar) > 0) = False Then
                    e.Handled = True
                    vDisAllow = True
                End If
        End Select
        ' An extra allowed character overrides a rejection by TextStyle and also cancels the beep;
        ' with Numeric and ExtraAllowedChars "/", typing "/" is accepted. InStr returns 0 for an
        ' empty or Nothing list, so an unset list has no effect.
        If InStr(gExtraAllowedChars, e.KeyChar) <> 0 Then e.Handled = False : vDisAllow = False
        ' Checked last, so it wins over both TextStyle and ExtraAllowedChars; it does not set
        ' vDisAllow, so these rejections never beep.
        If InStr(gExtraDisAllowedChars, e.KeyChar) <> 0 Then e.Handled = True
        If vDisAllow And gBeepOnInvalidChar Then Beep()
    End Sub
    ''' <summary>
    ''' Both buttons change sides with the reading direction, so they are repositioned and the
    ''' calendar button's style bit is applied again.
    ''' </summary>
    Private Sub eTextBox_RightToLeftChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.RightToLeftChanged
        If gDisplayCriteriaMenu Then SetCriteriaButtonLocation()
        If gDisplayCalendarButton <> DisplayCalendarDropDownButtonEnum.Never Then
            SetCalendarButtonBorder()
            SetCalendarButtonLocation()
        End If
    End Sub
    ''' <summary>
    ''' A border style change alters the client rectangle that both buttons are sized from.
    ''' </summary>
    Private Sub eTextBox_BorderStyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BorderStyleChanged
        If gDisplayCriteriaMenu Then SetCriteriaButtonLocation()
        If Not IsNothing(btnCalendar) Then SetCalendarButtonLocation()
    End Sub
    Private Sub btnCriteriaMenu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCriteria.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left And Not IsNothing(gCriteriaImageList) Then
            ' Opens the menu just under the button; the vertical offset is the button height, less
            ' 1 for a FixedSingle border, and the horizontal offset comes from IIFs on the
            ' button's border style.
            If Not gIsCriteriaMenuVisisble Then cmCriteriaMenu.Show(btnCriteria, New Point(CInt(SharedLibraryShared.IIFs(btnCriteria.BorderStyle, BorderStyle.Fixed3D, BorderStyle.FixedSingle, BorderStyle.None, -3, -1, 0)), btnCriteria.Height - CInt(IIf(btnCriteria.BorderStyle = BorderStyle.FixedSingle, 1, 0))))
            gIsCriteriaMenuVisisble = Not gIsCriteriaMenuVisisble
        End If
    End Sub
    Private Sub eTextBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If gDisplayCriteriaMenu Then SetCriteriaButtonLocation()
        ' Buttons are sized to the client height and the calendar button is anchored to the
        ' trailing edge, so both follow every resize.
        If Not gDisplayCalendarButton = DisplayCalendarDropDownButtonEnum.Never Then SetCalendarButtonLocation()
    End Sub
    Private Sub btnCalendar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCalendar.MouseUp
        ' Ignored at design time so clicking in the designer does not open a popup.
        If e.Button = Windows.Forms.MouseButtons.Left And Not DesignMode Then ManageCalendarDropping(vbUseDefault)
    End Sub
    Private Sub eTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        ' Typing a leading operator such as ">=" into the box switches CriteriaOperator to match,
        ' which also updates the button image.
        If gDisplayCriteriaMenu Then
            Dim vOperator As SharedLibraryData.ComparisonOperatorEnum
            vOperator = GetStartedCriteriaOperator(Text)
            If vOperator <> SharedLibraryData.ComparisonOperatorEnum.None Then CriteriaOperator = vOperator
        End If
        ' Typing after any key press closes an open popup; changes made by the calendar itself
        ' pass through here too.
        If gDisplayCalendarButton <> DisplayCalendarDropDownButtonEnum.Never And gKeyDownPreviously Then ManageCalendarDropping(vbFalse)
        If gRaiseChangedEvent Then EventChangedRaiser()
    End Sub
    Private Sub mcMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mcMain.MouseMove
        ' Dragging with the left button from a press that landed on a date commits that date and
        ' closes the popup without waiting for the release.
        If e.Button = Windows.Forms.MouseButtons.Left And IsDateSelected(e.Button, gCalendarXDown, gCalendarYDown) Then
            CalendarToText()
            ManageCalendarDropping(vbFalse)
        End If
    End Sub
    Private Sub mcMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mcMain.MouseUp
        ' Releasing on a date, including days shown from the previous or next month, commits it
        ' and closes the popup; releasing on headers or arrows keeps it open.
        If IsDateSelected(e.Button, e.X, e.Y) Then
            CalendarToText()
            ManageCalendarDropping(vbFalse)
            gMouseDownPreviously = False
        End If
    End Sub
    Private Sub eTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        ' Only dirty edits go through BeforeUpdate; in calendar modes IsDirty is always True, so
        ' every validation does.
        If IsDirty() Then
            Dim vCancel As Boolean = BeforeUpdateControlEventRaiser()
            e.Cancel = vCancel
            ' Cancelling keeps focus in the box and marks it stuck, so the next Enter keeps the
            ' original value.
            If e.Cancel Then gStucked = True
            gBeforeUpdateEventPassed = Not vCancel
        End If
    End Sub
    Private Sub eTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
        ' AfterUpdate follows only a BeforeUpdate that passed in the preceding Validating, which
        ' the flag records.
        If gBeforeUpdateEventPassed Then
            AfterUpdateControlEventRaiser()
            ' After a committed update in calendar mode, a parseable text is rewritten in the
            ' configured format.
            If Not gDisplayCalendarButton = DisplayCalendarDropDownButtonEnum.Never AndAlso IsDate(Text) Then Text = FormatDate(Text)
            gBeforeUpdateEventPassed = False : gStucked = False
        End If
    End Sub
    Private Sub OnCriteriaMenuItemMeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs)
        e.ItemHeight = cQueryMenuItemHeight
        e.ItemWidth = cQueryMenuItemWidth
    End Sub
    Private Sub OnCriteriaMenuItemDrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' The lowest bit of the draw state selects the darker brush; the item's image is then
        ' drawn over the background.
        If (e.State And 1) = 1 Then
            e.Graphics.FillRectangle(gCriteriaMenuSelectedItemBrush, e.Bounds)
        Else
            e.Graphics.FillRectangle(gCriteriaMenuNormalItemBrush, e.Bounds)
        End If
        ' The item's position in the menu doubles as its image index in gCriteriaImageList.
        Dim vIndex As Integer = CType(sender, MenuItem).Index
        ' Images are drawn 10 pixels from the left and 1 pixel below the item top, inside the 30
        ' by 20 item size.
        e.Graphics.DrawImage(gCriteriaImageList.Images(vIndex), 10, e.Bounds.Top + 1)
    End Sub
    Private Sub OnCriteriaMenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim vIndex As Integer = CType(sender, MenuItem).Index
        ' The item index maps to an operator through GetCriteriaOperator; the property setter then
        ' raises CriteriaOperatorChanged and updates the button image.
        Dim vOperator As SharedLibraryData.ComparisonOperatorWithWildCardsEnum = GetCriteriaOperator(vIndex)
        CriteriaOperator = vOperator
        gIsCriteriaMenuVisisble = False
    End Sub
    ''' <summary>
    ''' Builds a condition from the current text, gCriteriaOperator and the column settings. In
    ''' calendar modes the text must parse as a date. Empty text yields the Empty condition only
    ''' when the operator is Empty. Text that is only an operator yields nothing. Every other case
    ''' falls out of the function and returns Nothing.
    ''' </summary>
    Public Function GetCriteria(ByVal pCriteriaTarget As SharedLibraryData.ConditionTargetEnum) As String Implements IEControl.GetCriteria
        Try
            If gDisplayCalendarButton = DisplayCalendarDropDownButtonEnum.Never OrElse (gDisplayCalendarButton <> DisplayCalendarDropDownButtonEnum.Never And IsDate(Text)) Then
                ' The whole text must not itself parse as an operator, so a lone ">=" produces no
                ' condition.
                If Text <> "" AndAlso SharedLibraryData.CComparisonOperator(Text, TriState.UseDefault) = SharedLibraryData.ComparisonOperatorEnum.None Then
                    Dim vValue As String
                    Dim vCriteriaConvertion As SharedLibraryData.DataTypeConvertionEnum = SharedLibraryData.DataTypeConvertionEnum.tcNone
                    Dim vOperator As SharedLibraryData.ComparisonOperatorEnum
                    Dim vText As String
                    Dim vCriteriaOperator As SharedLibraryData.ComparisonOperatorEnum
                    Dim vWildcard As SharedLibraryData.WildcardsEnum
                    ' A typed prefix is only stripped here; the operator used comes from
                    ' gCriteriaOperator, which TextChanged has already set from that prefix when
                    ' the criteria menu is shown.
                    vCriteriaOperator = GetStartedCriteriaOperator(Text)
                    vWildcard = SharedLibraryData.GetWildCard(gCriteriaOperator)
                    vOperator = SharedLibraryData.CComparisonOperator(gCriteriaOperator)
                    ' For a numeric column with a Like or NotLike operator, the value is converted
                    ' as a string so the number can be matched by pattern.
                    If gCriteriaColumnDataType = SharedLibraryShared.DataTypeEnum.dtNumeric AndAlso SharedLibraryShared.IsValueIn(SharedLibraryData.CComparisonOperator(gCriteriaOperator), SharedLibraryData.ComparisonOperatorEnum.LikeThis, SharedLibraryData.ComparisonOperatorEnum.NotLikeThis) Then vCriteriaConvertion = SharedLibraryData.DataTypeConvertionEnum.tcString
                    If vCriteriaOperator <> SharedLibraryData.ComparisonOperatorEnum.None Then
                        ' Drops as many leading characters as OperatorToString gives for the
                        ' detected prefix, so only the value after the typed operator is passed
                        ' on.
                        vText = Text.Substring(SharedLibraryData.OperatorToString(vCriteriaOperator).Length)
                    Else
                        vText = Text
                    End If
                    vValue = SharedLibraryData.AssembleCondition(gCriteriaColumnName, vText, vOperator, vWildcard, vCriteriaConvertion, pCriteriaTarget, gCriteriaColumnDataType)
                    If gCriteriaExtra <> "" Then vValue = "(" & vValue & " " & gCriteriaExtra & ")"
                    Return vValue
                ElseIf Text = "" And gCriteriaOperator = SharedLibraryData.ComparisonOperatorWithWildCardsEnum.Empty Then
                    ' This branch always passes ctMDB as the target and no data type, whatever
                    ' pCriteriaTarget is.
                    Return SharedLibraryData.AssembleCondition(gCriteriaColumnName, Nothing, SharedLibraryData.ComparisonOperatorEnum.Empty, SharedLibraryData.WildcardsEnum.None, SharedLibraryData.DataTypeConvertionEnum.tcNone, SharedLibraryData.ConditionTargetEnum.ctMDB, SharedLibraryShared.DataTypeEnum.None)
                End If
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Maps a menu item position to its operator; the order must stay the same as in
    ''' GetCriteriaImageIndex and the AddRange call in ManageCriteriaCreating. A position outside 0
    ''' to 12 matches no case and returns the enum's default value.
    ''' </summary>
    Private Function GetCriteriaOperator(ByVal pMenuItemIndex As Integer) As SharedLibraryData.ComparisonOperatorWithWildCardsEnum
        Select Case pMenuItemIndex
            Case 0 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
            Case 1 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
            Case 2 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorThan
            Case 3 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
            Case 4 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessThan
            Case 5 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisEnded
            Case 6 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisStarted
            Case 7 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
            Case 8 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotEqualTo
            Case 9 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotLikeThisEnded
            Case 10 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotLikeThisStarted
            Case 11 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotLikeThisSurrounded
            Case 12 : Return SharedLibraryData.ComparisonOperatorWithWildCardsEnum.Empty
        End Select
    End Function
    ''' <summary>
    ''' Finds an operator typed at the start of the text, preferring a two-character one. Example:
    ''' for "&gt;=5" the first character "&gt;" is an operator and "&gt;=" also parses, so "&gt;="
    ''' is returned; for "&gt;5" the pair "&gt;5" does not parse, so "&gt;" is returned.
    ''' </summary>
    Protected Function GetStartedCriteriaOperator(ByVal pText As String) As SharedLibraryData.ComparisonOperatorEnum
        Try
            ' Empty text cannot start with an operator.
            If pText = "" Then Return SharedLibraryData.ComparisonOperatorEnum.None
            Dim vSingleCharCriteriaOperator As SharedLibraryData.ComparisonOperatorEnum = SharedLibraryData.CComparisonOperator(pText.Substring(0, 1), TriState.UseDefault)
            ' The two-character check is tried only when the first character alone is an operator
            ' and a second character exists.
            If vSingleCharCriteriaOperator <> SharedLibraryData.ComparisonOperatorEnum.None AndAlso pText.Length > 1 Then
                Dim vMultiCharCriteriaOperator As SharedLibraryData.ComparisonOperatorEnum = SharedLibraryData.CComparisonOperator(pText.Substring(0, 2), TriState.UseDefault)
                If vMultiCharCriteriaOperator <> SharedLibraryData.ComparisonOperatorEnum.None Then
                    Return vMultiCharCriteriaOperator
                Else
                    Return vSingleCharCriteriaOperator
                End If
            Else
                Return vSingleCharCriteriaOperator
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Calendar modes always count as dirty; otherwise the text must differ from gOriginalValue or
    ''' the box must be stuck. Any other path, including an exception, returns False.
    ''' </summary>
    Public Function IsDirty() As Boolean Implements IEControl.IsDirty
        Try
            If gDisplayCalendarButton <> DisplayCalendarDropDownButtonEnum.Never Then Return True
            If Text <> gOriginalValue Or gStucked Then Return True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Empty text fails only when Required is set; non-empty text fails in calendar modes when it
    ''' does not parse as a date; everything else is Valid.
    ''' </summary>
    Public Function IsValid() As SharedLibraryData.InvalidationTypeEnum Implements IEControl.IsValid
        Try
            If Text = "" And gRequired Then Return SharedLibraryData.InvalidationTypeEnum.NullViolation
            If Text <> "" And Not gDisplayCalendarButton = DisplayCalendarDropDownButtonEnum.Never AndAlso Not IsDate(Text) Then Return SharedLibraryData.InvalidationTypeEnum.DateViolation
            Return SharedLibraryData.InvalidationTypeEnum.Valid
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function
    Private Sub SetValue(ByVal pValue As Object)
        Try
            ' The value is converted with nvString before use, with "" passed as its second
            ' argument.
            Dim vValue As String = SharedLibraryData.nvString(pValue, "")
            ' In calendar modes a parseable value is stored in the configured date format; other
            ' values are stored as text unchanged.
            If gDisplayCalendarButton = DisplayCalendarDropDownButtonEnum.Never Then
                Text = vValue
            ElseIf IsDate(vValue) Then
                Text = FormatDate(vValue)
            Else
                Text = vValue
            End If
            ' ValueChanged follows every set, in addition to the Changed event that the text
            ' change itself can raise.
            RaiseEvent ValueChanged(Me)
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' In calendar modes returns a Date for parseable text and Nothing for empty or non-date text;
    ''' otherwise returns the text as a String.
    ''' </summary>
    Private Function GetValue() As Object
        Try
            If gDisplayCalendarButton <> DisplayCalendarDropDownButtonEnum.Never Then
                If Text <> "" AndAlso IsDate(Text) Then Return CDate(Text)
            Else
                Return Text
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Restores the text from when the box last gained focus without being stuck.
    ''' </summary>
    Public Sub UndoAll()
        Text = gOriginalValue
    End Sub
    ''' <summary>
    ''' Left and right mean leading and trailing: in right-to-left mode the values are swapped into
    ''' the packed word. Example: SetMargins(16, 0) in right-to-left mode reserves 16 pixels on the
    ''' physical right, where SetCriteriaButtonLocation places the criteria button.
    ''' </summary>
    Private Sub SetMargins(ByVal pLeftMargin As Integer, ByVal pRightMargin As Integer)
        Try
            Dim vPutMargins As SharedLibraryShared.DWORD
            If Me.RightToLeft = Windows.Forms.RightToLeft.Yes Then
                vPutMargins.HighWord = pLeftMargin
                vPutMargins.LowWord = pRightMargin
            Else
                vPutMargins.HighWord = pRightMargin
                vPutMargins.LowWord = pLeftMargin
            End If
            ' One message sets both margins at once, so each call replaces whatever margins
            ' earlier calls reserved.
            SharedLibraryAPI.SendMessageByval(Me.Handle.ToInt32, SharedLibraryAPI.EM_SETMARGINS, SharedLibraryAPI.EC_LEFTMARGIN Or SharedLibraryAPI.EC_RIGHTMARGIN, vPutMargins.ToInt32)
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Inverse of GetCriteriaOperator; the returned index is both the image index and the menu item
    ''' position.
    ''' </summary>
    Private Function GetCriteriaImageIndex(ByVal pCriteriaOperator As SharedLibraryData.ComparisonOperatorWithWildCardsEnum) As Integer
        Select Case pCriteriaOperator
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo : Return 0
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo : Return 1
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.GreatorThan : Return 2
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessOrEqualTo : Return 3
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LessThan : Return 4
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisEnded : Return 5
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisStarted : Return 6
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded : Return 7
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotEqualTo : Return 8
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotLikeThisEnded : Return 9
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotLikeThisStarted : Return 10
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.NotLikeThisSurrounded : Return 11
            Case SharedLibraryData.ComparisonOperatorWithWildCardsEnum.Empty : Return 12
        End Select
    End Function
    ''' <summary>
    ''' The criteria button is 16 pixels wide and client height tall, on the left edge in
    ''' left-to-right mode and on the right edge otherwise; the matching leading margin keeps typed
    ''' text from running under it.
    ''' </summary>
    Private Sub SetCriteriaButtonLocation()
        Me.SuspendLayout()
        If Me.RightToLeft = Windows.Forms.RightToLeft.No Then
            With btnCriteria
                .Left = Me.ClientRectangle.Left
                .Top = Me.ClientRectangle.Top
                .Width = 16
                .Height = Me.ClientRectangle.Height
            End With
            SetMargins(16, 0)
        Else
            With btnCriteria
                .Top = Me.ClientRectangle.Top
                .Width = 16
                .Left = Me.ClientRectangle.Width - .Width
                .Height = Me.ClientRectangle.Height
            End With
            SetMargins(16, 0)
        End If
        Me.ResumeLayout(True)
    End Sub
    ''' <summary>
    ''' The calendar button is 16 pixels wide and full client height on the trailing edge, with a
    ''' 16-pixel trailing margin; this overwrites any margin the criteria button had reserved.
    ''' </summary>
    Private Sub SetCalendarButtonLocation()
        Try
            With btnCalendar
                .Top = Me.ClientRectangle.Top
                .Width = 16
                .Height = Me.ClientRectangle.Height
            End With
            SetMargins(0, 16)
            If Me.RightToLeft = Windows.Forms.RightToLeft.No Then
                btnCalendar.Left = Me.ClientSize.Width - btnCalendar.Width
            Else
                btnCalendar.Left = 0
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Only acts when SelectAllOnEnter is set.
    ''' </summary>
    Private Sub ManageSelection()
        If gSelectAllOnEnter Then MyBase.SelectAll()
    End Sub
    ''' <summary>
    ''' Owner-drawn items show nothing without MeasureItem and DrawItem handlers, so all three
    ''' handlers are attached to each menu item.
    ''' </summary>
    Private Sub AddEventHandlesOnCriteriaMenu()
        For Each vMenuItem As MenuItem In cmCriteriaMenu.MenuItems
            AddHandler vMenuItem.MeasureItem, AddressOf OnCriteriaMenuItemMeasureItem
            AddHandler vMenuItem.DrawItem, AddressOf OnCriteriaMenuItemDrawItem
            AddHandler vMenuItem.Click, AddressOf OnCriteriaMenuItemClick
        Next
    End Sub
    ''' <summary>
    ''' TriState.UseDefault toggles the popup, other values force it open or closed. A read-only box
    ''' neither opens nor closes it.
    ''' </summary>
    Private Sub ManageCalendarDropping(Optional ByVal pDropDown As TriState = TriState.UseDefault)
        If Me.ReadOnly Then Exit Sub
        ' Makes sure the calendar, popup form and button exist before they are used.
        ManageCalendarGenerating()
        Dim vDropDown As Boolean
        If pDropDown = TriState.UseDefault Then
            vDropDown = Not gCalendarContainer.Visible
        Else
            vDropDown = CBool(pDropDown)
        End If
        If vDropDown Then
            TextToCalendar()
            ' The popup is placed in screen coordinates computed from the box's position within
            ' its parent.
            Dim vPoint As SharedLibraryAPI.POINTAPI = ManageCalendarPositioning()
            ' The popup is moved to the computed point before it is shown.
            SharedLibraryAPI.SetWindowPos(gCalendarContainer.Handle.ToInt32, -1, vPoint.x, vPoint.y, 0, 0, 1)
            gCalendarContainer.Show()
            ' Capturing the mouse routes clicks outside the popup to mcMain_MouseDown, which
            ' closes it.
            mcMain.Capture = True
            PaintCalendarBorder()
        Else
            gCalendarContainer.Hide()
        End If
        ' Focus goes back to the text box whether the popup opened or closed, so typing and key
        ' routing continue there.
        Me.Focus()
    End Sub
    ''' <summary>
    ''' Draws a one-pixel black frame on the calendar with a temporary Graphics; width and height
    ''' are reduced by 1 so the right and bottom edges fall inside the bounds. A later repaint of
    ''' the calendar is not redrawn here.
    ''' </summary>
    Private Sub PaintCalendarBorder()
        Dim vRect As Rectangle = mcMain.Bounds
        Dim vPen As Pen = New Pen(Color.Black)
        Dim vGraph As Graphics
        vGraph = mcMain.CreateGraphics()
        vRect.Width = vRect.Width - 1
        vRect.Height = vRect.Height - 1
        vGraph.DrawRectangle(vPen, vRect)
        vGraph.Dispose()
        vPen.Dispose()
    End Sub
    ''' <summary>
    ''' Non-date text leaves the calendar on whatever date it last had.
    ''' </summary>
    Private Sub TextToCalendar()
        With mcMain
            If IsDate(Text) Then
                .SetDate(CDate(Text))
            End If
        End With
    End Sub
    ''' <summary>
    ''' Parses the string and formats it with the DateTime overload.
    ''' </summary>
    Private Function FormatDate(ByVal pDate As String) As String
        If IsDate(pDate) Then Return FormatDate(CDate(pDate))
    End Function
    ''' <summary>
    ''' DateTime.ToString with a Nothing format falls back to the general date format, which is what
    ''' a Custom format without CustomDateFormat produces.
    ''' </summary>
    Private Function FormatDate(ByVal pDate As DateTime) As String
        Return pDate.ToString(GetFormatText)
    End Function
    Private Sub CalendarToText()
        ' Uses the end of the calendar's selection as the picked date.
        Text = FormatDate(mcMain.SelectionEnd)
        ' Changed is raised only when a key press or a press inside the popup preceded the pick;
        ' both flags are then cleared.
        If gRaiseChangedEvent And (gMouseDownPreviously Or gKeyDownPreviously) Then
            RaiseEvent Changed(Me)
            gMouseDownPreviously = False : gKeyDownPreviously = False
        End If
    End Sub
    ''' <summary>
    ''' Returns the popup's top-left in screen coordinates. Vertically it opens below the box unless
    ''' less than 155 pixels of primary screen remain under it, then above; for a screen 768 high
    ''' and a box bottom at 700, 68 is under 155, so it opens above.
    ''' </summary>
    Private Function ManageCalendarPositioning() As SharedLibraryAPI.POINTAPI
        Dim vParentWidth, vParentHeight, vParentLeft As Integer
        Dim vPoint As SharedLibraryAPI.POINTAPI
        With Me.Parent
            vParentWidth = .ClientSize.Width
            vParentHeight = .ClientSize.Height
            vParentLeft = .Left
        End With
        Dim vX, vY As Integer
        Dim vScreenWidth As Integer = Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Dim vScreenHeight As Integer = Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        Dim vRect As SharedLibraryAPI.RECT

        With mcMain
            SharedLibraryAPI.GetWindowRect(Me.Handle.ToInt32, vRect)
            If vScreenHeight - vRect.Bottom < cCalendarHeight Then
                vY = Me.Top - cCalendarHeight
            Else
                vY = Me.Top + Me.Height
            End If
            ' A box partly off the screen's left edge aligns the popup with that edge: vPoint is
            ' still 0,0 here, so ScreenToClient yields the parent-client x of screen x 0.
            If vRect.Left < 0 Then
                SharedLibraryAPI.ScreenToClient(Me.Parent.Handle.ToInt32, vPoint)
                vX = vPoint.x
            ElseIf vRect.Right > vScreenWidth Then
                SharedLibraryAPI.ClientToScreen(Me.Parent.Handle.ToInt32, vPoint)
                ' A box past the screen's right edge places the popup so it ends at the screen
                ' width, offset by the parent's left.
                vX = vScreenWidth - vParentLeft - cCalendarWidth
            Else
                ' A box running past its parent's client width pulls the popup in; with a parent
                ' 400 wide this gives 400 - 255 - 10 = 135. Otherwise the popup lines up with the
                ' box's left edge.
                If Me.Right > vParentWidth Then
                    vX = vParentWidth - cCalendarWidth - 10
                Else
                    vX = Me.Left
                End If
            End If
        End With

        vPoint.x = vX
        vPoint.y = vY
        ' Converts the parent-client point computed above into screen coordinates for
        ' SetWindowPos.
        SharedLibraryAPI.ClientToScreen(Me.Parent.Handle.ToInt32, vPoint)
        Return vPoint
    End Function

    ''' <summary>
    ''' Builds each piece only when it is Nothing, so repeated calls are harmless. The calendar sits
    ''' at 0,0 in a borderless form kept out of the taskbar and sized 255 by 155.
    ''' </summary>
    Private Sub ManageCalendarGenerating()
        Try
            If IsNothing(mcMain) Then
                mcMain = New MonthCalendar()
                gCalendarContainer = New Form()
                With gCalendarContainer
                    .ShowInTaskbar = False
                    .FormBorderStyle = FormBorderStyle.None
                    .Size = New Size(cCalendarWidth, cCalendarHeight)
                End With
                With mcMain
                    .Location = New Point(0, 0)
                    .Parent = gCalendarContainer
                    .Show()
                End With
            End If
            If IsNothing(btnCalendar) Then
                btnCalendar = New Label()
                With btnCalendar
                    .BackColor = SystemColors.Control
                    .Cursor = Cursors.Default
                    .Text = ""
                    .Visible = True
                    .BringToFront()
                    ' The drop-down arrow comes from the first image of DropDownImageList.
                    .Image = SharedLibrarySharedComponents.SharedLibraryResourcesManager.DropDownImageList.Images(0)
                End With
                Me.Controls.Add(Me.btnCalendar)

                ' The style bit can only be set once the button has a window handle.
                SetCalendarButtonBorder()
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the window style with GetWindowLong at index -16, ORs in a fixed bit and writes it
    ''' back; the same bit is set on the criteria button.
    ''' </summary>
    Private Sub SetCalendarButtonBorder()
        If Not IsNothing(btnCalendar) Then
            Try
                Dim vStyle As Integer = SharedLibraryAPI.GetWindowLong(btnCalendar.Handle.ToInt32, -16)
                vStyle = vStyle Or &H40000
                SharedLibraryAPI.SetWindowLong(btnCalendar.Handle.ToInt32, -16, vStyle)
            Catch ex As Exception
                SharedLibraryShared.ErrorMessage(ex, True)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Exits when the button already exists. Otherwise creates a label used as the button, sets its
    ''' style bit and adds it to the box, then builds a menu of thirteen blank owner-drawn items
    ''' whose positions 0 to 12 follow the operator order in GetCriteriaOperator.
    ''' </summary>
    Private Sub ManageCriteriaCreating()
        Dim vStyle As Integer
        Try
            If Not IsNothing(btnCriteria) Then Exit Sub
            btnCriteria = New Label()
            With btnCriteria
                .BackColor = SystemColors.Control
                .Cursor = Cursors.Default
                .Name = "btnCriteria"
                .Text = ""
                .BringToFront()
            End With
            vStyle = SharedLibraryAPI.GetWindowLong(btnCriteria.Handle.ToInt32, -16)
            vStyle = vStyle Or &H40000
            SharedLibraryAPI.SetWindowLong(btnCriteria.Handle.ToInt32, -16, vStyle)
            Me.Controls.Add(btnCriteria)

            cmCriteriaMenu = New ContextMenu()
            Me.mnuEqualTo = New MenuItem()
            Me.mnuGreatorOrEqualTo = New MenuItem()
            Me.mnuGreatorThan = New MenuItem()
            Me.mnuLessOrEqualTo = New MenuItem()
            Me.mnuLessThan = New MenuItem()
            Me.mnuLikeThisEnded = New MenuItem()
            Me.mnuLikeThisStarted = New MenuItem()
            Me.mnuLikeThisSurrounded = New MenuItem()
            Me.mnuNotEqualTo = New MenuItem()
            Me.mnuNotLikeThisEnded = New MenuItem()
            Me.mnuNotLikeThisStarted = New MenuItem()
            Me.mnuNotLikeThisSurrounded = New MenuItem()
            Me.mnuEmpty = New MenuItem()
            ' AddRange fixes each item's position, which is the index used for both the operator
            ' and the image.
            Me.cmCriteriaMenu.MenuItems.AddRange(New MenuItem() {Me.mnuEqualTo, Me.mnuGreatorOrEqualTo, Me.mnuGreatorThan, Me.mnuLessOrEqualTo, Me.mnuLessThan, Me.mnuLikeThisEnded, Me.mnuLikeThisStarted, Me.mnuLikeThisSurrounded, Me.mnuNotEqualTo, Me.mnuNotLikeThisEnded, Me.mnuNotLikeThisStarted, Me.mnuNotLikeThisSurrounded, Me.mnuEmpty})
            '
            'mnuEqualTo
            '
            With mnuEqualTo
                .Index = 0
                .OwnerDraw = True
                .RadioCheck = True
                .Text = ""
            End With
            '
            'mnuGreatorOrEqualTo
            '
            With mnuGreatorOrEqualTo
                .Index = 1
                .OwnerDraw = True
                .RadioCheck = True
                .Text = ""
            End With
            '
            'mnuGreatorThan
            '
            With mnuGreatorThan
                .Index = 2
                .OwnerDraw = True
                .RadioCheck = True
                .Text = ""
            End With
            '
            'mnuLessOrEqualTo
            '
            With mnuLessOrEqualTo
                .Index = 3
                .OwnerDraw = True
                .RadioCheck = True
                .Text = ""
            End With
            '
            'mnuLessThan
            '
            With mnuLessThan
                .Index = 4
                .OwnerDraw = True
                .RadioCheck = True
                .Text = ""
            End With
            '
            'mnuLikeThisEnded
            '
            With mnuLikeThisEnded
                .Index = 5
                .OwnerDraw = True
                .RadioCheck = True
                .Text = ""
            End With
            '
            'mnuLikeThisStarted
            '
            With mnuLikeThisStarted
                .Index = 6
                .OwnerDraw = True
                .Text = ""
            End With
            '
            'mnuLikeThisSurrounded
            '
            With mnuLikeThisSurrounded
                .Index = 7
                .OwnerDraw = True
                .Text = ""
            End With
            '
            'mnuNotEqualTo
            '
            With mnuNotEqualTo
                .Index = 8
                .OwnerDraw = True
                .RadioCheck = True
                .Text = ""
            End With
            '
            'mnuNotLikeThisEnded
            '
            With mnuNotLikeThisEnded
                .Index = 9
                .OwnerDraw = True
                .RadioCheck = True
                .Text = ""
            End With
            '
            'mnuNotLikeThisStarted
            '
            With mnuNotLikeThisStarted
                .Index = 10
                .OwnerDraw = True
                .Text = ""
            End With
            '
            'mnuNotLikeThisSurrounded
            '
            With mnuNotLikeThisSurrounded
                .Index = 11
                .OwnerDraw = True
                .Text = ""
            End With
            '
            'mnuEmpty
            '
            With mnuEmpty
                .Index = 12
                .OwnerDraw = True
                .Text = ""
            End With
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Disposes the criteria button and menu and sets both to Nothing, so SetDisplayCriteriaMenu
    ''' and ManageCriteriaCreating see them as absent and rebuild them later.
    ''' </summary>
    Private Sub ManageCriteriaDisposing()
        Try
            If IsNothing(btnCriteria) Then Exit Sub
            btnCriteria.Dispose()
            btnCriteria = Nothing
            cmCriteriaMenu.Dispose()
            cmCriteriaMenu = Nothing
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Guarded on the calendar only; the popup form and the button are disposed with it and all
    ''' three are set to Nothing so ManageCalendarGenerating rebuilds them.
    ''' </summary>
    Private Sub ManageCalendarDisposing()
        Try
            If IsNothing(mcMain) Then Exit Sub
            mcMain.Dispose() : mcMain = Nothing
            gCalendarContainer.Dispose() : gCalendarContainer = Nothing
            btnCalendar.Dispose() : btnCalendar = Nothing
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Custom uses CustomDateFormat; every other choice goes through FormatToString.
    ''' </summary>
    Private Function GetFormatText() As String
        If gDateFormat = SharedLibraryShared.DateTimeFormatEnum.Custom Then
            Return gCustomDateFormat
        Else
            Return SharedLibraryShared.FormatToString(gDateFormat)
        End If
    End Function
    ''' <summary>
    ''' Strict comparisons: a point on any edge counts as outside.
    ''' </summary>
    Private Function PointInRect(ByVal pPoint As Point, ByVal pRect As Rectangle) As Boolean
        If pPoint.X > pRect.Left And pPoint.X < pRect.Right And pPoint.Y > pRect.Top And pPoint.Y < pRect.Bottom Then Return True
    End Function
    ''' <summary>
    ''' Same strict test as the Point overload; x equal to the left edge, for example 0, is outside.
    ''' </summary>
    Private Function PointInRect(ByVal pX As Integer, ByVal pY As Integer, ByVal pRect As Rectangle) As Boolean
        If pX > pRect.Left And pX < pRect.Right And pY > pRect.Top And pY < pRect.Bottom Then Return True
    End Function
    ''' <summary>
    ''' True only for a left button over a day cell, including trailing days of the previous or next
    ''' month; titles, arrows and other areas return False.
    ''' </summary>
    Private Function IsDateSelected(ByVal pButton As MouseButtons, ByVal pX As Integer, ByVal pY As Integer) As Boolean
        If pButton = Windows.Forms.MouseButtons.Left Then
            Dim vHitTest As MonthCalendar.HitTestInfo = mcMain.HitTest(pX, pY)
            If vHitTest.HitArea = MonthCalendar.HitArea.[Date] Or vHitTest.HitArea = MonthCalendar.HitArea.NextMonthDate Or vHitTest.HitArea = MonthCalendar.HitArea.PrevMonthDate Then Return True
        End If
    End Function
    Public Function ShowInvalidationMessage() As DialogResult Implements IEControl.ShowInvalidationMessage
    End Function
    Private Function GetCriteriaOperator(ByVal pText As String) As SharedLibraryData.ComparisonOperatorEnum
        Dim vRet As SharedLibraryData.ComparisonOperatorEnum = SharedLibraryData.ComparisonOperatorEnum.None
        Select Case pText
            Case "="
                Return SharedLibraryData.ComparisonOperatorEnum.EqualTo
            Case ">"
                If Me.RightToLeft = Windows.Forms.RightToLeft.No Then
                    Return SharedLibraryData.ComparisonOperatorEnum.GreatorThan
                Else
                    Return SharedLibraryData.ComparisonOperatorEnum.LessThan
                End If
            Case "<"
                If Me.RightToLeft = Windows.Forms.RightToLeft.No Then
                    Return SharedLibraryData.ComparisonOperatorEnum.LessThan
                Else
                    Return SharedLibraryData.ComparisonOperatorEnum.GreatorThan
                End If
            Case ">="
                If Me.RightToLeft = Windows.Forms.RightToLeft.No Then
                    Return SharedLibraryData.ComparisonOperatorEnum.GreatorOrEqualTo
                Else
                    Return SharedLibraryData.ComparisonOperatorEnum.LessOrEqualTo
                End If
            Case "<="
                If Me.RightToLeft = Windows.Forms.RightToLeft.No Then
                    Return SharedLibraryData.ComparisonOperatorEnum.LessOrEqualTo
                Else
                    Return SharedLibraryData.ComparisonOperatorEnum.GreatorOrEqualTo
                End If
            Case "<>"
                Return SharedLibraryData.ComparisonOperatorEnum.NotEqualTo
        End Select
        Return vRet
    End Function
    ''' <summary>
    ''' Runs validation and raises BeforeUpdate with the value, the original value, the validation
    ''' result, the stuck flag and the notification mode. Handlers may change the tip, the mode or
    ''' Cancel. Returns True when the update must be cancelled; an exception returns False.
    ''' </summary>
    Private Function BeforeUpdateControlEventRaiser() As Boolean
        Try
            Dim vInvalidationType As SharedLibraryData.InvalidationTypeEnum = IsValid()
            Dim vAddIcon As Boolean = vInvalidationType <> SharedLibraryData.InvalidationTypeEnum.Valid AndAlso (gInvalidationNotification = IEControl.InvalidationNotification.DisplayErrorIcon Or gInvalidationNotification = IEControl.InvalidationNotification.DisplayIconAndMessage)
            Dim vEventArg As IEControl.BeforeUpdateControlEventArgs = New IEControl.BeforeUpdateControlEventArgs(GetValue(), gOriginalValue, vInvalidationType, gStuckWhenInvalid And vInvalidationType <> SharedLibraryData.InvalidationTypeEnum.Valid, gInvalidationNotification)
            RaiseEvent BeforeUpdate(Me, vEventArg)
            ' A tip left empty by the handlers is filled with the standard text for the validation
            ' result.
            If vEventArg.IconTip = "" Then vEventArg.IconTip = SharedLibraryData.GetProperInvalidationTip(vEventArg.InvalidationType)
            ' A non-empty tip shows the error icon when the mode includes an icon; an empty tip
            ' clears the icon and allows the message box to appear again.
            If vEventArg.IconTip <> "" And (vEventArg.InvalidationNotification = IEControl.InvalidationNotification.DisplayErrorIcon Or vEventArg.InvalidationNotification = IEControl.InvalidationNotification.DisplayIconAndMessage) Then
                SharedLibrarySharedComponents.ShowControlError(Me, vEventArg.IconTip)
            ElseIf vEventArg.IconTip = "" Then
                SharedLibrarySharedComponents.ClearControlError(Me)
                gInvalidationMessageBoxDisplayed = False
            End If
            ' The message box appears at most once until the error clears, and showing it always
            ' cancels the update.
            If Not gInvalidationMessageBoxDisplayed And vEventArg.InvalidationType <> SharedLibraryData.InvalidationTypeEnum.Valid And (vEventArg.InvalidationNotification = IEControl.InvalidationNotification.DisplayMessageBox Or vEventArg.InvalidationNotification = IEControl.InvalidationNotification.DisplayIconAndMessage) Then
                ' Right-to-left reading flags are added when SLConstants.IsArabic is set; the
                ' caption is the application title.
                MsgBox(SharedLibraryData.GetProperInvalidationTip(vEventArg.InvalidationType), vbExclamation Or CInt(IIf(SLConstants.IsArabic, MsgBoxStyle.MsgBoxRtlReading Or MsgBoxStyle.MsgBoxRight, 0)), SLConstants.ApplicationTitle.ToString())
                gInvalidationMessageBoxDisplayed = True
                vEventArg.Cancel = True
            End If
            If vEventArg.Cancel Then Return True
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function
    Private Sub AfterUpdateControlEventRaiser()
        Dim vEventArg As New IEControl.AfterUpdateControlEventArgs(GetValue())
        ' AfterUpdate carries only the sender.
        RaiseEvent AfterUpdate(Me)
    End Sub
    ''' <summary>
    ''' Passes straight to the base so TextChanged handlers, including eTextBox_TextChanged, still
    ''' run.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
    End Sub
End Class
