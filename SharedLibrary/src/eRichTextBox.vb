' A rich-text input control implementing IEControl that tracks edits, filters keystrokes, builds
' query criteria from its text, and shows named parameters inline. Entering the control saves the
' current text as the baseline. Validating compares the text with that baseline, and if it differs
' it raises BeforeUpdate through BeforeUpdateControlEventRaiser. A cancelled update leaves the
' control stuck and keeps it dirty. Validated then raises AfterUpdate and clears that state. When
' IsParameterized is on, Value stores parameters as @Name@ but the box shows them as -Text-, and
' OnTextChanged recolours the -Text- spans after every text change.
Imports System.ComponentModel

Public Class eRichTextBox
    Implements IEControl

    Public Event BeforeUpdate As IEControl.BeforeUpdateEventHandler Implements IEControl.BeforeUpdate
    Public Event AfterUpdate As IEControl.AfterUpdateEventHandler Implements IEControl.AfterUpdate
    Public Event Changed As IEControl.ChangedEventHandler Implements IEControl.Changed
    ''' <summary>
    ''' Declared for IEControl consumers alongside the interface events; it carries the operator as
    ''' a ComparisonOperatorWithWildCardsEnum.
    ''' </summary>
    Public Event CriteriaOperatorChanged(ByVal sender As Object, ByVal CriteriaOperator As ComparisonOperatorWithWildCardsEnum)
    Public Event ValueChanged As IEControl.ValueChangedEventHandler Implements IEControl.ValueChanged

    Public Enum DisplayCalendarDropDownButtonEnum
        Never = 0
        Always = 1
        WhenFocus = 2
    End Enum

    ''' <summary>
    ''' Chooses which characters eRichTextBox_KeyPress accepts; Any applies no style filter, so only
    ''' the extra allowed and disallowed lists act.
    ''' </summary>
    Public Enum TextStyleEnum
        Any = 0
        Numeric = 1
        Integers = 2
    End Enum

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' When False, text changes do not raise Changed, which lets callers load text without
    ''' notifying listeners.
    ''' </summary>
    Private gRaiseChangedEvent As Boolean = True
    Private gKeyDownPreviously As Boolean
    Private gMouseDownPreviously As Boolean
    Private gCriteriaColumnName As String
    ''' <summary>
    ''' The column type GetCriteria passes to AssembleCondition; while it is numeric, a LikeThis or
    ''' NotLikeThis comparison also requests string conversion.
    ''' </summary>
    Private gCriteriaColumnDataType As DataTypeEnum = DataTypeEnum.dtNumeric
    ''' <summary>
    ''' Default operator used by GetCriteria when the typed text does not start with its own
    ''' operator.
    ''' </summary>
    Private gCriteriaOperator As ComparisonOperatorWithWildCardsEnum = ComparisonOperatorWithWildCardsEnum.LikeThisStarted
    ''' <summary>
    ''' Snapshot of Text taken on Enter; Escape, UndoAll, IsDirty and the BeforeUpdate event args
    ''' all compare against or restore it.
    ''' </summary>
    Private gOriginalValue As String
    Private gSelectAllOnEnter As Boolean
    Private gUndoOnEscape As Boolean = True
    Private gBeepOnInvalidChar As Boolean
    Private gBoundColumnName As String
    Private gTextStyle As TextStyleEnum = TextStyleEnum.Any
    Private gExtraAllowedChars As String
    Private gExtraDisAllowedChars As String
    Private gTreatEnterAsTab As Boolean
    Private gRequired As Boolean
    Private gCriteriaConvertion As DataTypeConvertionEnum = DataTypeConvertionEnum.tcNone
    Private gQueryManager As QueryManager
    Private gCriteriaType As CriteriaTypeEnum = CriteriaTypeEnum.ctWhere
    ''' <summary>
    ''' Set by Validating when BeforeUpdate was not cancelled; Validated raises AfterUpdate only
    ''' while it is True and then resets it.
    ''' </summary>
    Private gBeforeUpdateEventPassed As Boolean
    Private gInvalidationNotification As IEControl.InvalidationNotification = IEControl.InvalidationNotification.None
    Private gStuckWhenInvalid As Boolean
    ''' <summary>
    ''' True after a cancelled update; it keeps IsDirty True and stops Enter from overwriting the
    ''' baseline, so the pre-edit text is not lost while the user is held in the control.
    ''' </summary>
    Private gStucked As Boolean
    ''' <summary>
    ''' Keeps the invalidation message box from reappearing on each failed validation; it is reset
    ''' only when the icon tip comes back empty.
    ''' </summary>
    Private gInvalidationMessageBoxDisplayed As Boolean
    Private gDataBinder As DataBinder
    Private gCriteriaExtra As String


    ''' <summary>
    ''' DataBinder and BoundColumnName are stored here for IEControl consumers; this class itself
    ''' only hands the binder to ManageControlRegisteration.
    ''' </summary>
    <DefaultValue(GetType(System.Object), "")> _
     Property DataBinder() As DataBinder Implements IEControl.DataBinder
        Get
            Return gDataBinder
        End Get
        Set(ByVal Value As DataBinder)
            ' Runs before the field is overwritten so ManageControlRegisteration receives both the
            ' previous binder and the new one.
            ManageControlRegisteration(Me, gDataBinder, Value)
            gDataBinder = Value
        End Set
    End Property

    <DefaultValue(GetType(System.Object), "")> _
     Property BoundColumnName() As String Implements IEControl.BoundColumnName
        Get
            Return gBoundColumnName
        End Get
        Set(ByVal Value As String)
            gBoundColumnName = Value
        End Set
    End Property

    <DefaultValue(False), Description("The Textbox will activates the next control in the tab order when ENTER pressed")> _
    Property TreatEnterAsTab() As Boolean
        Get
            Return gTreatEnterAsTab
        End Get
        Set(ByVal Value As Boolean)
            gTreatEnterAsTab = Value
        End Set
    End Property

    <DefaultValue(False)> Property SelectAllOnEnter() As Boolean
        Get
            Return gSelectAllOnEnter
        End Get
        Set(ByVal Value As Boolean)
            gSelectAllOnEnter = Value
        End Set
    End Property


#Region "Parameter"

#Region "Declarations"
    Public Parameters() As Parameter
    Private gParameterFont As Font
    Private gTextChangedByMe As Boolean
    Private gParameterColor As Color = Color.Blue
    Private gIsParameterized As Boolean

    Public Structure Parameter
        Dim Name As String
        Dim Text As String

        Public Enum ParameterFormatsEnum
            Database = 1
            Form = 2
        End Enum

        ''' <summary>
        ''' FormatParameter and UnFormatParameter use the literal characters "@" and "-" rather than
        ''' these constants, so changing a constant alone does not change the formats they produce.
        ''' </summary>
        Public Const IDCharInDatabase As Char = "@"
        Public Const IDCharInForm As Char = "-"

        Public Sub New(ByVal pName As String, ByVal pText As String)
            Name = pName
            Text = pText
        End Sub
    End Structure
#End Region

#Region "Settings"

    Property ParameterColor() As Color
        Get
            Return gParameterColor
        End Get
        Set(ByVal Value As Color)
            gParameterColor = Value
        End Set
    End Property

    Public Property IsParameterized() As Boolean
        Get
            Return gIsParameterized
        End Get
        Set(ByVal Value As Boolean)
            gIsParameterized = Value
        End Set
    End Property

    ''' <summary>
    ''' Falls back to the control's own Font while no parameter font is set, so DetectParameters
    ''' always has a font to apply.
    ''' </summary>
    Public Property ParameterFont() As Font
        Get
            If Not IsNothing(gParameterFont) Then
                Return gParameterFont
            Else
                Return Font
            End If
        End Get
        Set(ByVal Value As Font)
            gParameterFont = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Public so code outside the control can raise Changed the same way a text change does.
    ''' </summary>
    Public Sub EventChangedRaiser()
        RaiseEvent Changed(Me)
    End Sub

#End Region

#Region "Properties"

    <DefaultValue(TextStyleEnum.Any)> Public Property TextStyle() As TextStyleEnum
        Get
            Return gTextStyle
        End Get
        Set(ByVal Value As TextStyleEnum)
            gTextStyle = Value
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property UndoOnEscape() As Boolean
        Get
            Return gUndoOnEscape
        End Get
        Set(ByVal Value As Boolean)
            gUndoOnEscape = Value
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property Required() As Boolean
        Get
            Return gRequired
        End Get
        Set(ByVal Value As Boolean)
            gRequired = Value
        End Set
    End Property

    <DefaultValue(False)> _
     Public Property BeepOnInvalidChar() As Boolean
        Get
            Return gBeepOnInvalidChar
        End Get
        Set(ByVal Value As Boolean)
            gBeepOnInvalidChar = Value
        End Set
    End Property

    <DefaultValue(GetType(System.Object), "")> _
     Property ExtraAllowedChars() As String
        Get
            Return gExtraAllowedChars
        End Get
        Set(ByVal Value As String)
            gExtraAllowedChars = Value
        End Set
    End Property

    <DefaultValue(GetType(System.Object), "")> _
     Public Property ExtraDisAllowedChars() As String
        Get
            Return gExtraDisAllowedChars
        End Get
        Set(ByVal Value As String)
            gExtraDisAllowedChars = Value
        End Set
    End Property

    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public Property RaiseChangedEvent() As Boolean Implements IEControl.RaiseChangedEvent
        Get
            Return gRaiseChangedEvent
        End Get
        Set(ByVal Value As Boolean)
            gRaiseChangedEvent = Value
        End Set
    End Property

    <DefaultValue(DataTypeConvertionEnum.tcNone)> Property CriteriaConvertion() As DataTypeConvertionEnum
        Get
            Return gCriteriaConvertion
        End Get
        Set(ByVal Value As DataTypeConvertionEnum)
            gCriteriaConvertion = Value
        End Set
    End Property

    ''' <summary>
    ''' All reads and writes go through GetValue and SetValue, so parameterized text is converted
    ''' between its stored and displayed forms.
    ''' </summary>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public Property Value() As Object Implements IEControl.Value
        Get
            Return GetValue()
        End Get
        Set(ByVal Value As Object)
            SetValue(Value)
        End Set
    End Property

    <DefaultValue(IEControl.InvalidationNotification.None)> Public Property InvalidationNotification() As IEControl.InvalidationNotification
        Get
            Return gInvalidationNotification
        End Get
        Set(ByVal Value As IEControl.InvalidationNotification)
            gInvalidationNotification = Value
        End Set
    End Property

    ''' <summary>
    ''' Passed into BeforeUpdate's event args as the stuck flag, and only while IsValid reports
    ''' something other than Valid.
    ''' </summary>
    <DefaultValue(False)> Public Property StuckWhenInvalid() As Boolean
        Get
            Return gStuckWhenInvalid
        End Get
        Set(ByVal Value As Boolean)
            gStuckWhenInvalid = Value
        End Set
    End Property

#Region "Criteria"
    <DefaultValue(GetType(System.Object), "")> _
     Property CriteriaExtra() As String
        Get
            Return gCriteriaExtra
        End Get
        Set(ByVal Value As String)
            gCriteriaExtra = Value
        End Set
    End Property

    <DefaultValue(GetType(System.Object), "")> _
    Public Property CriteriaColumnName() As String Implements IEControl.CriteriaColumnName
        Get
            Return gCriteriaColumnName
        End Get
        Set(ByVal Value As String)
            gCriteriaColumnName = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this does not raise CriteriaOperatorChanged; only the backing field changes.
    ''' </summary>
    Public Property CriteriaOperator() As ComparisonOperatorWithWildCardsEnum Implements IEControl.CriteriaOperator
        Get
            Return gCriteriaOperator
        End Get
        Set(ByVal Value As ComparisonOperatorWithWildCardsEnum)
            gCriteriaOperator = Value
        End Set
    End Property

    Public Property CriteriaColumnDataType() As DataTypeEnum Implements IEControl.CriteriaColumnDataType
        Get
            Return gCriteriaColumnDataType
        End Get
        Set(ByVal Value As DataTypeEnum)
            gCriteriaColumnDataType = Value
        End Set
    End Property

#Region "Settings"
    <DefaultValue(GetType(System.Object), "")> _
     Property QueryManager() As QueryManager Implements IEControl.QueryManager
        Get
            Return gQueryManager
        End Get
        Set(ByVal Value As QueryManager)
            gQueryManager = Value
        End Set
    End Property

    Public Property CriteriaType() As CriteriaTypeEnum Implements IEControl.CriteriaType
        Get
            Return gCriteriaType
        End Get
        Set(ByVal Value As CriteriaTypeEnum)
            gCriteriaType = Value
        End Set
    End Property
#End Region

#End Region

#End Region

#Region "Control's Events"

#Region "KeyDown"
    ''' <summary>
    ''' Handles Escape to restore the baseline and Enter to act as Tab; a failure is reported
    ''' through ErrorMessage instead of being thrown out of the key handler.
    ''' </summary>
    Private Sub eRichTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            gKeyDownPreviously = True

            Select Case e.KeyCode

                Case Keys.Escape
                    ' Restores the text saved on Enter, then reselects everything when
                    ' SelectAllOnEnter is on so the next keystroke replaces it.
                    If gUndoOnEscape = True Then
                        Me.Text = gOriginalValue
                        ManageSelection()
                    End If

                Case Keys.Enter
                    ' Skipped for multiline boxes so Enter can still insert line breaks there.
                    If gTreatEnterAsTab = True And Multiline = False Then
                        Dim gMessage As New Message
                        ' A synthetic Tab key-down for this window is sent through
                        ' PreProcessMessage so the form's normal Tab handling moves focus to the
                        ' next control.
                        gMessage = Message.Create(Me.Handle, WM_KeyDown, New IntPtr(Windows.Forms.Keys.Tab), New IntPtr(0))
                        PreProcessMessage(gMessage)
                    End If
            End Select
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region

#Region "MouseDown"
    Private Sub eRichTextBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Try
            ' Runs on every left click, not only the first one, so with SelectAllOnEnter each
            ' click reselects all the text.
            If e.Button = MouseButtons.Left And gSelectAllOnEnter Then
                ManageSelection()
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
#End Region

#Region "Enter"
    Private Sub eRichTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        Try
            ' While the control is stuck after a cancelled update, re-entering keeps the earlier
            ' baseline so IsDirty and Escape still refer to the text from before the edit.
            If Not gStucked Then
                SetInputLanguage()
                gOriginalValue = Me.Text
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the keyboard layout to match the control's direction: RightToLeft.Yes picks
    ''' SLConstants.ArabicInputLanguage, and any other setting picks the Latin layout.
    ''' </summary>
    Private Sub SetInputLanguage()
        If Me.RightToLeft = RightToLeft.Yes Then
            InputLanguage.CurrentInputLanguage = SLConstants.ArabicInputLanguage
        Else
            InputLanguage.CurrentInputLanguage = SLConstants.LatinInputLanguage
        End If
    End Sub
#End Region

#Region "Leave"
    Private Sub eRichTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        ManageSelection()
    End Sub
#End Region

#Region "KeyPress"
    ''' <summary>
    ''' Filters typed characters in three passes: the style check, then the extra allowed list, then
    ''' the extra disallowed list. A character that appears in both lists is therefore rejected.
    ''' </summary>
    Private Sub eRichTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim gBadCharPressed As Boolean
        Select Case gTextStyle
            Case TextStyleEnum.Numeric
                ' Accepts characters for which Char.IsNumber is true, which includes non-ASCII
                ' digits, plus backspace (code 8) and ".", "-" and "+". For example "a" is
                ' rejected and "7" passes.
                If Not (Char.IsNumber(e.KeyChar) Or Asc(e.KeyChar) = 8 Or InStr(".-+", e.KeyChar) > 0) Then
                    e.Handled = True
                    gBadCharPressed = True
                End If
            Case TextStyleEnum.Integers
                ' Same test as Numeric without the "." character, so "3.5" cannot be typed, but
                ' sign characters are still allowed anywhere in the text.
                If Not (Char.IsNumber(e.KeyChar) Or Asc(e.KeyChar) = 8 Or InStr("-+", e.KeyChar) > 0) Then
                    e.Handled = True
                    gBadCharPressed = True
                End If
        End Select

        ' InStr returns 0 when the list is Nothing or empty, so an unset list has no effect here
        ' or in the next check.
        If InStr(gExtraAllowedChars, e.KeyChar) <> 0 Then
            e.Handled = False
        End If

        If InStr(gExtraDisAllowedChars, e.KeyChar) <> 0 Then
            e.Handled = True
        End If

        ' The beep depends only on the style check, so it sounds even for a character that the
        ' extra allowed list lets through.
        If gBadCharPressed And gBeepOnInvalidChar Then
            Beep()
        End If
    End Sub
#End Region

#Region "TextChanged"
    Private Sub eRichTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        ' Runs when the base OnTextChanged fires, which happens before DetectParameters recolours
        ' the text in the override below.
        If gRaiseChangedEvent Then
            EventChangedRaiser()
        End If
    End Sub

#End Region

#Region "Validating"
    Private Sub eRichTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        ' Unchanged text skips BeforeUpdate entirely, so gBeforeUpdateEventPassed stays False and
        ' Validated raises nothing.
        If IsDirty() Then
            Dim gCancelUpdate As Boolean = BeforeUpdateControlEventRaiser()
            ' Cancelling keeps focus in the control and marks it stuck, so IsDirty stays True on
            ' the next attempt even if the text has been reverted.
            e.Cancel = gCancelUpdate

            If e.Cancel Then
                gStucked = True
            End If
            gBeforeUpdateEventPassed = Not gCancelUpdate
        End If
    End Sub
#End Region

#Region "Validated"
    ''' <summary>
    ''' Clears the stuck state only after a successful update, which ends the hold set in
    ''' Validating.
    ''' </summary>
    Private Sub eRichTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
        If gBeforeUpdateEventPassed Then
            AfterUpdateControlEventRaiser()
            gBeforeUpdateEventPassed = False
            gStucked = False
        End If
    End Sub
#End Region

#End Region

#Region "Functions"

#Region "Criteria"

    ''' <summary>
    ''' Builds the control's condition for a query. It returns Nothing when the text is empty
    ''' (unless the operator is Empty), when the whole text converts to an operator by itself, or
    ''' when an exception is caught.
    ''' </summary>
    Public Function GetCriteria(ByVal pCriteriaTarget As ConditionTargetEnum) As String Implements IEControl.GetCriteria
        Try
            If Text <> "" AndAlso CComparisonOperator(Text, TriState.UseDefault) = ComparisonOperatorEnum.None Then
                Dim gDataTypeConvertion As DataTypeConvertionEnum = DataTypeConvertionEnum.tcNone
                ' A leading operator typed by the user overrides gCriteriaOperator and drops its
                ' wildcard, so the typed value is compared literally.
                Dim gStartedCriteriaOperator As ComparisonOperatorEnum = GetStartedCriteriaOperator(Text)
                Dim gWildCard As WildcardsEnum = GetWildCard(gCriteriaOperator)
                Dim gComparisonOperator As ComparisonOperatorEnum = CComparisonOperator(gCriteriaOperator)
                If gStartedCriteriaOperator <> ComparisonOperatorEnum.None Then
                    gComparisonOperator = gStartedCriteriaOperator
                    gWildCard = WildcardsEnum.None
                End If

                ' Numeric columns compared with LikeThis or NotLikeThis are assembled with string
                ' conversion so that a pattern match can run on them.
                If gCriteriaColumnDataType = DataTypeEnum.dtNumeric AndAlso _
                 IsValueIn(gComparisonOperator, ComparisonOperatorEnum.LikeThis, ComparisonOperatorEnum.NotLikeThis) Then
                    gDataTypeConvertion = DataTypeConvertionEnum.tcString
                End If

                Dim gCriteriaValue As String
                If gStartedCriteriaOperator <> ComparisonOperatorEnum.None Then
                    ' Removes the typed operator by the length of its string form. For example,
                    ' with ">=5" and ">=" recognised, the value becomes "5".
                    gCriteriaValue = Text.Substring(OperatorToString(gStartedCriteriaOperator).Length)
                Else
                    gCriteriaValue = Text
                End If

                Dim gCriteria As String = AssembleCondition(gCriteriaColumnName, gCriteriaValue, gComparisonOperator, gWildCard, gDataTypeConvertion, pCriteriaTarget, gCriteriaColumnDataType)
                If gCriteriaExtra <> "" Then
                    ' The extra text is appended after a space and the result is wrapped in
                    ' parentheses. For example, condition C and extra "OR X IS NULL" give "(C OR X
                    ' IS NULL)".
                    gCriteria = "(" & gCriteria & " " & gCriteriaExtra & ")"
                End If

                Return gCriteria
            ElseIf Text = "" And gCriteriaOperator = ComparisonOperatorWithWildCardsEnum.Empty Then
                Return AssembleCondition(gCriteriaColumnName, Nothing, ComparisonOperatorEnum.Empty, WildcardsEnum.None, DataTypeConvertionEnum.tcNone, ConditionTargetEnum.ctMDB, DataTypeEnum.None)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Maps a menu position to an operator; GetCriteriaImageIndex holds the reverse mapping, so the
    ''' two tables must keep the same 0–12 order. Any other index returns the enum's zero value.
    ''' </summary>
    Private Function GetCriteriaOperator(ByVal pMenuItemIndex As Integer) As ComparisonOperatorWithWildCardsEnum
        Select Case pMenuItemIndex
            Case 0
                Return ComparisonOperatorWithWildCardsEnum.EqualTo
            Case 1
                Return ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
            Case 2
                Return ComparisonOperatorWithWildCardsEnum.GreatorThan
            Case 3
                Return ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
            Case 4
                Return ComparisonOperatorWithWildCardsEnum.LessThan
            Case 5
                Return ComparisonOperatorWithWildCardsEnum.LikeThisEnded
            Case 6
                Return ComparisonOperatorWithWildCardsEnum.LikeThisStarted
            Case 7
                Return ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
            Case 8
                Return ComparisonOperatorWithWildCardsEnum.NotEqualTo
            Case 9
                Return ComparisonOperatorWithWildCardsEnum.NotLikeThisEnded
            Case 10
                Return ComparisonOperatorWithWildCardsEnum.NotLikeThisStarted
            Case 11
                Return ComparisonOperatorWithWildCardsEnum.NotLikeThisSurrounded
            Case 12
                Return ComparisonOperatorWithWildCardsEnum.Empty
        End Select
    End Function

    ''' <summary>
    ''' Detects an operator at the start of the text, preferring a two-character match over a
    ''' one-character one; for example "&lt;&gt;" beats "&lt;" when both convert. The text must be
    ''' non-empty, because Substring(0, 1) throws on "", and GetCriteria only calls this with
    ''' non-empty text.
    ''' </summary>
    Protected Function GetStartedCriteriaOperator(ByVal pText As String) As ComparisonOperatorEnum
        Try
            Dim gStartedCriteriaOperator As ComparisonOperatorEnum = CComparisonOperator(pText.Substring(0, 1), TriState.UseDefault)

            ' The two-character check is tried only if the first character alone is an operator,
            ' so a two-character operator whose first character is not one is never detected.
            If gStartedCriteriaOperator <> ComparisonOperatorEnum.None AndAlso pText.Length > 1 Then
                Dim gTmpCriteriaOperator As ComparisonOperatorEnum = CComparisonOperator(pText.Substring(0, 2), TriState.UseDefault)
                If gTmpCriteriaOperator <> ComparisonOperatorEnum.None Then
                    Return gTmpCriteriaOperator
                Else
                    Return gStartedCriteriaOperator
                End If
            Else
                Return gStartedCriteriaOperator
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

#End Region

#Region "Parameters"

    ''' <summary>
    ''' Reverse lookup from display Text to Name. It returns the first match, or Nothing when no
    ''' parameter matches, and DetectParameters relies on that result comparing equal to "".
    ''' </summary>
    Public Function GetParameterName(ByVal pParameterText As String) As String
        For i As Integer = 0 To UBound(Parameters)
            If Parameters(i).Text = pParameterText Then
                Return Parameters(i).Name
            End If
        Next
    End Function

    Public Function GetParameterText(ByVal pName As String) As String
        For i As Integer = 0 To UBound(Parameters)
            If Parameters(i).Name = pName Then
                Return Parameters(i).Text
            End If
        Next
    End Function

    Public Shared Function FormatParameter(ByVal pParameter As String, ByVal pFormat As Parameter.ParameterFormatsEnum) As String
        If pParameter <> "" Then
            Dim gCurrentIDChar As Char
            If pFormat = Parameter.ParameterFormatsEnum.Form Then
                gCurrentIDChar = "-"
            Else
                gCurrentIDChar = "@"
            End If

            Return gCurrentIDChar & pParameter & gCurrentIDChar
        End If
    End Function

    ''' <summary>
    ''' Inserts the parameter's -Text- form in place of the current selection and puts the caret
    ''' right after it; redrawing is suspended meanwhile so the insertion and the recolouring it
    ''' triggers do not flicker.
    ''' </summary>
    Public Sub InsertParameter(ByVal pParameterText As String)
        Try
            SetRedraw(Me, False)
            Dim gStartPoint As Integer = Me.SelectionStart
            Dim gInsertedText As String = FormatParameter(pParameterText, Parameter.ParameterFormatsEnum.Form)
            ' When the character at the caret is already "-", one more "-" goes in front of the
            ' inserted text. For example, inserting "A" before "-B-" yields "--A--B-".
            If Me.Text <> "" AndAlso gStartPoint < Me.TextLength AndAlso Me.Text.Chars(gStartPoint) = "-"c Then
                gInsertedText = "-" & gInsertedText
            End If
            Me.SelectedText = gInsertedText
            Me.SelectionStart = gInsertedText.Length + gStartPoint
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            SetRedraw(Me, True)
            Me.Invalidate()
        End Try
    End Sub

    ''' <summary>
    ''' Trim removes every leading and trailing delimiter, so "-Amount-" and "--Amount-" both become
    ''' "Amount".
    ''' </summary>
    Public Function UnFormatParameter(ByVal pParameter As String, ByVal pCurrentForm As Parameter.ParameterFormatsEnum) As String
        If pParameter <> "" Then
            Dim gCurrentIDChar As Char
            If pCurrentForm = Parameter.ParameterFormatsEnum.Form Then
                gCurrentIDChar = "-"
            Else
                gCurrentIDChar = "@"
            End If

            Return pParameter.Trim(gCurrentIDChar)
        End If
    End Function

    Public Sub ReadParameterizedText(ByVal pParameterizedText As String)
        Try
            If pParameterizedText = "" Then Exit Sub
            Dim gText As String = pParameterizedText
            For i As Integer = 0 To UBound(Parameters)
                gText = gText.Replace(FormatParameter(Parameters(i).Name, Parameter.ParameterFormatsEnum.Database), FormatParameter(Parameters(i).Text, Parameter.ParameterFormatsEnum.Form))
            Next
            Me.Text = gText
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Recolours the whole text. It first resets every character to ForeColor, then walks pairs of
    ''' "-" delimiters and styles each span whose inner text is a known parameter Text, and finally
    ''' restores the caret with no selection.
    ''' </summary>
    Public Sub DetectParameters()
        Try
            Dim gString As String = Me.Text
            Dim gStringLen As Integer = gString.Length - 1
            Dim gSelectionStart As Integer = Me.SelectionStart
            Dim gCurrentParameter As String

            SetRedraw(Me, False)
            Me.SelectAll()

            Me.SelectionColor = Me.ForeColor
            Dim gStartOfParameter, gEndOfParameter As Integer

            ' Stops once a closing delimiter reaches the last character; for empty text gStringLen
            ' is -1, so the loop never runs.
            While gEndOfParameter < gStringLen
                ' The search restarts at the previous closing "-", so that dash can open the next
                ' pair. In "-A-x-B-", the spans checked are "-A-", "-x-" and "-B-", and "-x-" is
                ' styled only if "x" is a parameter Text.
                gStartOfParameter = gString.IndexOf("-"c, gEndOfParameter)
                If gStartOfParameter <= -1 Then Exit While

                gEndOfParameter = gString.IndexOf("-"c, gStartOfParameter + 1)
                If gEndOfParameter <= -1 Then Exit While

                gCurrentParameter = UnFormatParameter(gString.Substring(gStartOfParameter, gEndOfParameter - gStartOfParameter + 1), Parameter.ParameterFormatsEnum.Form)

                If GetParameterName(gCurrentParameter) <> "" Then
                    Me.SelectionStart = gStartOfParameter
                    Me.SelectionLength = gEndOfParameter - gStartOfParameter + 1
                    Me.SelectionColor = gParameterColor
                    Me.SelectionFont = ParameterFont
                End If
            End While
            Me.SelectionStart = gSelectionStart
            Me.SelectionLength = 0
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            SetRedraw(Me, True)
            Me.Refresh()
        End Try
    End Sub

    Public Function FillOutParameters(ByVal pText As String, ByVal pParameterValuesRow As DataRow) As String
        Try
            If pText <> "" And Not IsNothing(pParameterValuesRow) Then
                For i As Integer = 0 To UBound(Parameters)
                    pText = pText.Replace(FormatParameter(Parameters(i).Name, Parameter.ParameterFormatsEnum.Database), _
                     nvString(pParameterValuesRow(Parameters(i).Name), "...................."))
                Next
            End If
            Return pText
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Uses this control's Parameters and an empty fallback for the shared overload below.
    ''' </summary>
    Public Sub FillOutParameters(ByVal pDataTable As DataTable, ByVal pParameterizedColumnName As String)
        FillOutParameters(pDataTable, pParameterizedColumnName, Parameters, "")
    End Sub
    ''' <summary>
    ''' Rewrites pParameterizedColumnName in place for every row, taking each parameter's value from
    ''' the same row's column named after the parameter; rows whose text is empty are left alone.
    ''' </summary>
    Public Shared Sub FillOutParameters(ByVal pDataTable As DataTable, ByVal pParameterizedColumnName As String, ByVal pParameters() As Parameter, ByVal pEmptyParameterValue As String)
        Try
            Dim gUBound As Integer = UBound(pParameters)
            For Each dr As DataRow In pDataTable.Rows
                Dim gString As String = nvString(dr(pParameterizedColumnName), "")
                If gString <> "" Then
                    Dim i As Integer
                    For i = 0 To gUBound
                        gString = gString.Replace(FormatParameter(pParameters(i).Name, Parameter.ParameterFormatsEnum.Database), _
                         nvString(dr(pParameters(i).Name), pEmptyParameterValue))
                    Next
                    dr(pParameterizedColumnName) = gString
                End If
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Public Function FormatParameterizedText() As String
        Try
            Dim gString As String = Me.Text

            If gString = "" Then Return Nothing

            For i As Integer = 0 To UBound(Parameters)
                gString = gString.Replace(FormatParameter(Me.Parameters(i).Text, Parameter.ParameterFormatsEnum.Form), _
                 FormatParameter(Me.Parameters(i).Name, Parameter.ParameterFormatsEnum.Database))
            Next
            Return gString
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
#End Region

#Region "Internal"
    ''' <summary>
    ''' Dirty means the text differs from the Enter snapshot or the control is stuck; otherwise, and
    ''' on any exception, the function returns False.
    ''' </summary>
    Public Function IsDirty() As Boolean Implements IEControl.IsDirty
        Try
            If Me.Text <> gOriginalValue Or gStucked Then
                Return True
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' The only rule checked is Required with empty text, which gives NullViolation; everything
    ''' else is Valid.
    ''' </summary>
    Public Function IsValid() As InvalidationTypeEnum Implements IEControl.IsValid
        Try
            If Me.Text = "" And gRequired = True Then
                Return InvalidationTypeEnum.NullViolation
            Else
                Return InvalidationTypeEnum.Valid
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Raises ValueChanged after Text is set, so Changed from the text change fires first.
    ''' </summary>
    Private Sub SetValue(ByVal pValue As Object)
        Try
            If gIsParameterized Then
                ReadParameterizedText(nvString(pValue, ""))
            Else
                Me.Text = nvString(pValue, "")
            End If

            RaiseEvent ValueChanged(Me)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Function GetValue() As Object
        If gIsParameterized Then
            Return FormatParameterizedText()
        Else
            Return Me.Text
        End If
    End Function

    ''' <summary>
    ''' Returns the text to the value captured on the last Enter.
    ''' </summary>
    Public Sub UndoAll()
        Text = gOriginalValue
    End Sub

    ''' <summary>
    ''' Reads the current margins and overwrites only the sides that are passed; the default -1
    ''' keeps the existing value for that side before both are written back.
    ''' </summary>
    Private Sub SetMargins(Optional ByVal pLeftMargin As Integer = -1, Optional ByVal pRightMargin As Integer = -1)
        Try
            Dim lMargins As DWORD = SendMessageByvalrDWORD(Handle.ToInt32, EM_GETMARGINS, 0, 0)

            If pRightMargin > -1 Then
                lMargins.LowWord = pRightMargin
            End If

            If pLeftMargin > -1 Then
                lMargins.HighWord = pLeftMargin
            End If

            SendMessageByval(Handle.ToInt32, EM_SETMARGINS, EC_LEFTMARGIN Or EC_RIGHTMARGIN, lMargins)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of GetCriteriaOperator. An operator not listed here returns 0, the same index
    ''' EqualTo gets.
    ''' </summary>
    Private Function GetCriteriaImageIndex(ByVal pCriteriaOperator As ComparisonOperatorWithWildCardsEnum) As Integer
        Select Case pCriteriaOperator
            Case ComparisonOperatorWithWildCardsEnum.EqualTo
                Return 0
            Case ComparisonOperatorWithWildCardsEnum.GreatorOrEqualTo
                Return 1
            Case ComparisonOperatorWithWildCardsEnum.GreatorThan
                Return 2
            Case ComparisonOperatorWithWildCardsEnum.LessOrEqualTo
                Return 3
            Case ComparisonOperatorWithWildCardsEnum.LessThan
                Return 4
            Case ComparisonOperatorWithWildCardsEnum.LikeThisEnded
                Return 5
            Case ComparisonOperatorWithWildCardsEnum.LikeThisStarted
                Return 6
            Case ComparisonOperatorWithWildCardsEnum.LikeThisSurrounded
                Return 7
            Case ComparisonOperatorWithWildCardsEnum.NotEqualTo
                Return 8
            Case ComparisonOperatorWithWildCardsEnum.NotLikeThisEnded
                Return 9
            Case ComparisonOperatorWithWildCardsEnum.NotLikeThisStarted
                Return 10
            Case ComparisonOperatorWithWildCardsEnum.NotLikeThisSurrounded
                Return 11
            Case ComparisonOperatorWithWildCardsEnum.Empty
                Return 12
        End Select
    End Function

    Private Sub ManageSelection()
        If gSelectAllOnEnter Then
            Me.SelectAll()
        End If
    End Sub

    Function ShowInvalidationMessage() As DialogResult Implements IEControl.ShowInvalidationMessage
    End Function

#End Region

#Region "Control's Events"

    ''' <summary>
    ''' Returns True to cancel the update. It validates, lets BeforeUpdate handlers adjust the event
    ''' args, and then shows an icon or message as the resulting InvalidationNotification asks. An
    ''' exception returns False, so validation goes ahead.
    ''' </summary>
    Private Function BeforeUpdateControlEventRaiser() As Boolean
        Try
            Dim gInvalidationType As InvalidationTypeEnum = IsValid()
            Dim gDisplayInvalidationIcon As Boolean

            gDisplayInvalidationIcon = gInvalidationType <> InvalidationTypeEnum.Valid AndAlso _
             (gInvalidationNotification = IEControl.InvalidationNotification.DisplayErrorIcon Or _
             gInvalidationNotification = IEControl.InvalidationNotification.DisplayIconAndMessage)
            Dim gEventArgs As New IEControl.BeforeUpdateControlEventArgs(GetValue(), gOriginalValue, gInvalidationType, gStuckWhenInvalid And gInvalidationType <> InvalidationTypeEnum.Valid, Me.gInvalidationNotification)
            RaiseEvent BeforeUpdate(Me, gEventArgs)

            ' Handlers may supply their own tip; if they leave it empty, the default tip for the
            ' invalidation type is used.
            If gEventArgs.IconTip = "" Then
                gEventArgs.IconTip = GetProperInvalidationTip(gEventArgs.InvalidationType)
            End If

            If gEventArgs.IconTip <> "" And (gEventArgs.InvalidationNotification = IEControl.InvalidationNotification.DisplayErrorIcon Or gEventArgs.InvalidationNotification = IEControl.InvalidationNotification.DisplayIconAndMessage) Then
                ShowControlError(Me, gEventArgs.IconTip)
            ElseIf gEventArgs.IconTip = "" Then
                ClearControlError(Me)
                gInvalidationMessageBoxDisplayed = False
            End If

            ' Shown at most once per run of failed validations. For Arabic it is right-aligned
            ' with right-to-left reading.
            If Not gInvalidationMessageBoxDisplayed And gEventArgs.InvalidationType <> InvalidationTypeEnum.Valid And (gEventArgs.InvalidationNotification = IEControl.InvalidationNotification.DisplayMessageBox Or gEventArgs.InvalidationNotification = IEControl.InvalidationNotification.DisplayIconAndMessage) Then
                MsgBox(GetProperInvalidationTip(gEventArgs.InvalidationType), MsgBoxStyle.Information Or CInt(IIf(SLConstants.IsArabic, MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, 0)), SLConstants.ApplicationTitle.ToString())
                gInvalidationMessageBoxDisplayed = True
            End If

            ' Only a Cancel flag that ends up True on the event args stops the update; falling
            ' through returns False.
            If gEventArgs.Cancel = True Then
                Return True
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Sub AfterUpdateControlEventRaiser()
        Dim gEventArgs As New IEControl.AfterUpdateControlEventArgs(GetValue())
        RaiseEvent AfterUpdate(Me)
    End Sub

    ''' <summary>
    ''' The base call runs first so TextChanged and Changed fire before the parameter spans are
    ''' recoloured.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        If gIsParameterized Then DetectParameters()
    End Sub


#End Region

#End Region

End Class
