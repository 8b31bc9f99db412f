' Turns a group of option buttons into a single bound integer: the value is the OptionValue of the
' first checked eRadioButton among the direct child controls, or Integer.MinValue when none is
' checked. Setting Value checks the child whose OptionValue matches, or clears all of them for a
' null input, and raises ValueChanged. Focus and validation events drive the edit cycle. Enter
' saves the original value for IsDirty, Validating raises BeforeUpdate and may cancel, and
' Validated raises AfterUpdate only after a Validating that was not cancelled. GetCriteria turns
' the selection into an equality condition on CriteriaColumnName unless it equals NoCriteriaValue.
Imports System.ComponentModel
Imports SharedLibraryData
Imports SharedLibraryShared
Imports System.Drawing

Public Class eGroupBox
    Inherits System.Windows.Forms.GroupBox
    Implements IEControl
    Implements ICaptionSupport

#Region " Events      "

    Public Event AfterUpdate As IEControl.AfterUpdateEventHandler Implements IEControl.AfterUpdate
    Public Event BeforeUpdate As IEControl.BeforeUpdateEventHandler Implements IEControl.BeforeUpdate
    Public Event Changed As IEControl.ChangedEventHandler Implements IEControl.Changed
    Public Event CriteriaRequested(ByVal sender As IEControl, ByRef Criteria As String)
    Public Event ValueChanged As IEControl.ValueChangedEventHandler Implements IEControl.ValueChanged

#End Region

#Region " Attributes  "

    Private gBoundColumnName As String
    ''' <summary>
    ''' Gates the Changed event raised from the children's CheckedChanged handlers; True by default.
    ''' </summary>
    Private gRaiseChangedEvent As Boolean = True
    ''' <summary>
    ''' Value saved on Enter; IsDirty compares against it and BeforeUpdate receives it as the
    ''' original value. It is 0 until the first Enter.
    ''' </summary>
    Private gOriginalValue As Integer
    Private gCriteriaColumnName As String
    Private gCriteriaOperator As ComparisonOperatorWithWildCardsEnum = ComparisonOperatorWithWildCardsEnum.EqualTo
    Private gCriteriaColumnDataType As DataTypeEnum = DataTypeEnum.dtNumeric
    Private gQueryManager As QueryManager
    Private gCriteriaType As CriteriaTypeEnum = CriteriaTypeEnum.ctWhere
    Private gRequired As Boolean
    ''' <summary>
    ''' Set by a Validating that was not cancelled and cleared by Validated, so AfterUpdate only
    ''' follows a BeforeUpdate that was not cancelled.
    ''' </summary>
    Private gBeforeUpdateEventRaised As Boolean
    ''' <summary>
    ''' Passed unchanged into the BeforeUpdate event arguments; nothing in this class sets it.
    ''' </summary>
    Private gStuckWhenInvalid As Boolean
    Private gInvalidationNotification As IEControl.InvalidationNotification = IEControl.InvalidationNotification.DisplayErrorIcon
    Private gDataBinder As DataBinder
    ''' <summary>
    ''' Option value that suppresses criteria: with the default of 100, checking an option whose
    ''' OptionValue is 100 makes GetCriteria return Nothing.
    ''' </summary>
    Private gNoCriteriaValue As Integer = 100
    ''' <summary>
    ''' Appended after the generated condition, inside parentheses.
    ''' </summary>
    Private gCriteriaExtra As String
    Private gCaption As DualStrings

#End Region

#Region " Constructor "

    Public Sub New()

        MyBase.New()

        ' Matches the DefaultValue declared on the FlatStyle property below, so the designer
        ' treats System as the unchanged default.
        MyBase.FlatStyle = FlatStyle.System

    End Sub

#End Region

#Region " Properties  "
    <DefaultValue(GetType(Object), "")> _
    Public Property DataBinder() As DataBinder Implements IEControl.DataBinder
        Get
            Return gDataBinder
        End Get
        Set(ByVal Value As DataBinder)

            'Make sure the databinder knows about this control
            ManageControlRegisteration(Me, gDataBinder, Value)

            gDataBinder = Value

        End Set
    End Property


    <DefaultValue(GetType(Object), "")> _
    Public Property BoundColumnName() As String Implements IEControl.BoundColumnName
        Get
            Return gBoundColumnName
        End Get
        Set(ByVal Value As String)
            gBoundColumnName = Value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Private Property RaiseChangedEvent() As Boolean Implements IEControl.RaiseChangedEvent
        Get
            Return gRaiseChangedEvent
        End Get
        Set(ByVal Value As Boolean)
            gRaiseChangedEvent = Value
        End Set
    End Property

    <DefaultValue(GetType(Object), "")> _
    Public Property CriteriaColumnName() As String Implements IEControl.CriteriaColumnName
        Get
            Return gCriteriaColumnName
        End Get
        Set(ByVal Value As String)
            gCriteriaColumnName = Value
        End Set
    End Property

    'The criteria operator: =, >, Like, between, etc...
    Public Property CriteriaOperator() As ComparisonOperatorWithWildCardsEnum Implements IEControl.CriteriaOperator
        Get
            Return gCriteriaOperator
        End Get
        Set(ByVal Value As ComparisonOperatorWithWildCardsEnum)
            gCriteriaOperator = Value
        End Set
    End Property

    'Make sure DataType is set to numeric at design time
    Public Property CriteriaColumnDataType() As DataTypeEnum Implements IEControl.CriteriaColumnDataType
        Get
            Return gCriteriaColumnDataType
        End Get
        Set(ByVal Value As DataTypeEnum)
            gCriteriaColumnDataType = Value
        End Set
    End Property

    <DefaultValue(GetType(Object), "")> _
    Public Property QueryManager() As QueryManager Implements IEControl.QueryManager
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

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Browsable(False)> Public Property Value() As Object Implements IEControl.Value
        Get
            Return GetValue()
        End Get
        Set(ByVal Val As Object)
            SetValue(Val)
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

    <Description("If the option button that has this value is checked, the GetCriteria function will return Nothing")> _
    Public Property NoCriteriaValue() As Integer
        Get
            Return gNoCriteriaValue
        End Get
        Set(ByVal Value As Integer)
            gNoCriteriaValue = Value
        End Set
    End Property

    <DefaultValue(GetType(Object), "")> _
    Public Property CriteriaExtra() As String
        Get
            Return gCriteriaExtra
        End Get
        Set(ByVal Value As String)
            gCriteriaExtra = Value
        End Set
    End Property

#End Region

#Region " Methods     "

#Region " Private     "

    ''' <summary>
    ''' Hooks or unhooks OnChildCheckedChanged on every RadioButton currently in Controls, not only
    ''' eRadioButton children; buttons added later are not covered until this runs again.
    ''' </summary>
    Private Sub EnableEventHandlersOnChildrenControls(ByVal pEnable As Boolean)

        Dim lControl As Control

        For Each lControl In Controls
            If TypeOf lControl Is RadioButton Then
                If pEnable Then
                    AddHandler CType(lControl, RadioButton).CheckedChanged, AddressOf Me.OnChildCheckedChanged
                Else
                    RemoveHandler CType(lControl, RadioButton).CheckedChanged, AddressOf Me.OnChildCheckedChanged
                End If
            End If
        Next lControl

    End Sub

    ''' <summary>
    ''' Scans the children in Controls order and returns the first checked eRadioButton's
    ''' OptionValue. Integer.MinValue is the no-selection marker that IsValid tests and that
    ''' GetCriteria compares against NoCriteriaValue.
    ''' </summary>
    Private Function GetValue() As Integer

        Dim lControl As Control

        For Each lControl In Controls
            If TypeOf lControl Is eRadioButton Then
                If CType(lControl, eRadioButton).Checked Then
                    Return CType(lControl, eRadioButton).OptionValue
                End If
            End If
        Next lControl
        Return Integer.MinValue

    End Function

    Private Sub SetValue(ByVal pValue As Object)

        Dim lControl As Control
        Dim lvalue As Integer

        Try

            ' Numeric input, including numeric strings, is converted with CInt; for example, "3"
            ' becomes 3 and checks the option whose OptionValue is 3. CInt uses banker's rounding,
            ' so 2.5 selects option 2. A non-numeric or unmatched value changes no check state but
            ' still reaches the final ValueChanged.
            If Not IsNull(pValue) Then
                If IsNumeric(pValue) Then
                    pValue = CInt(pValue)
                    For Each lControl In Controls
                        If TypeOf lControl Is eRadioButton Then
                            lvalue = CType(lControl, eRadioButton).OptionValue
                            ' pValue is now a boxed Integer, so Integer.Equals(Object) compares by
                            ' value; without the CInt above, a boxed Double such as 3.0 would
                            ' never match.
                            If lvalue.Equals(pValue) Then
                                CType(lControl, eRadioButton).Checked = True
                                ' ValueChanged is raised here before returning, so the raise
                                ' below is not reached for a matched option.
                                RaiseEvent ValueChanged(Me)
                                Return
                            End If
                        End If
                    Next lControl
                End If
            Else
                ' A null input clears every option, after which GetValue returns Integer.MinValue.
                For Each lControl In Controls
                    If TypeOf lControl Is eRadioButton Then
                        CType(lControl, eRadioButton).Checked = False
                    End If
                Next lControl
            End If

            RaiseEvent ValueChanged(Me)

        Catch ex As Exception

            SharedLibraryShared.ErrorMessage(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Builds an equality condition from the selected value. For example, a condition C with
    ''' CriteriaExtra "OR X IS NULL" becomes "(C OR X IS NULL)". CriteriaOperator and
    ''' CriteriaColumnDataType are not consulted here.
    ''' </summary>
    Public Function GetCriteria(ByVal pCriteriaTarget As ConditionTargetEnum) As String Implements IEControl.GetCriteria

        Dim lValue As Integer
        Dim lCriteria As String

        lValue = GetValue()

        ' With no selection the value is Integer.MinValue, which differs from NoCriteriaValue
        ' unless that is set to Integer.MinValue, so a condition is still built. When the two
        ' values match, the function ends without a Return and yields Nothing.
        If lValue <> gNoCriteriaValue Then
            lCriteria = AssembleCondition(gCriteriaColumnName, lValue, ComparisonOperatorEnum.EqualTo, WildcardsEnum.None, DataTypeConvertionEnum.tcNone, pCriteriaTarget, DataTypeEnum.None)
            ' In VB a String that is Nothing compares equal to "", so an unset CriteriaExtra also
            ' skips the wrapping.
            If lCriteria = "" Or gCriteriaExtra = "" Then
            Else
                lCriteria = "(" & lCriteria & " " & gCriteriaExtra & ")"
            End If
            ' Criteria is passed ByRef, so a handler can replace the text before it is returned.
            RaiseEvent CriteriaRequested(Me, lCriteria)
            Return lCriteria
        End If

    End Function

    ''' <summary>
    ''' Returns True to cancel validation when a BeforeUpdate handler set Cancel; otherwise it falls
    ''' through and returns False.
    ''' </summary>
    Private Function BeforeUpdateControlEventRaiser() As Boolean

        Dim lEventArgs As IEControl.BeforeUpdateControlEventArgs
        Dim lCurrentValidationState As InvalidationTypeEnum = IsValid()
        Dim lValidityFlag As Boolean = lCurrentValidationState <> InvalidationTypeEnum.Valid

        lEventArgs = New IEControl.BeforeUpdateControlEventArgs(GetValue, gOriginalValue, lCurrentValidationState, gStuckWhenInvalid, gInvalidationNotification)
        RaiseEvent BeforeUpdate(Me, lEventArgs)

        ' Handlers may change InvalidationType and InvalidationNotification in the arguments, and
        ' the tip and the icon decision use the values as they stand after the event.
        lEventArgs.IconTip = GetProperInvalidationTip(lEventArgs.InvalidationType)

        If lEventArgs.InvalidationNotification = IEControl.InvalidationNotification.DisplayErrorIcon Or lEventArgs.InvalidationNotification = IEControl.InvalidationNotification.DisplayIconAndMessage Then
            SharedLibrarySharedComponents.ShowControlError(Me, lEventArgs.IconTip)
        End If

        If lEventArgs.Cancel Then
            Return True
        End If

    End Function

    ''' <summary>
    ''' Raises AfterUpdate with only the control as its argument.
    ''' </summary>
    Private Sub AfterUpdateControlEventRaiser()

        Dim lEventArgs As IEControl.AfterUpdateControlEventArgs

        lEventArgs = New IEControl.AfterUpdateControlEventArgs(GetValue)
        RaiseEvent AfterUpdate(Me)

    End Sub

    Public Function ShowInvalidationMessage() As System.Windows.Forms.DialogResult Implements IEControl.ShowInvalidationMessage

    End Function

#End Region

#Region " Public      "

    ''' <summary>
    ''' True when the selection differs from the value saved on the last Enter; for example,
    ''' entering with option 2 checked and then choosing 5 gives True. Otherwise it falls through
    ''' and returns False.
    ''' </summary>
    Public Function IsDirty() As Boolean Implements IEControl.IsDirty

        If GetValue() <> gOriginalValue Then
            Return True
        End If

    End Function

    ''' <summary>
    ''' Only a Required group with nothing checked is invalid; any checked option passes.
    ''' </summary>
    Public Function IsValid() As InvalidationTypeEnum Implements IEControl.IsValid

        If GetValue() = Integer.MinValue AndAlso gRequired Then
            Return InvalidationTypeEnum.NullViolation
        End If
        Return InvalidationTypeEnum.Valid

    End Function

#End Region

#Region " Event Handlers  "

    Private Sub OnChildCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Raised for every checked-state change of a child unless RaiseChangedEvent was set False.
        ' Switching between two options fires CheckedChanged on both buttons, so Changed is raised
        ' twice.
        If gRaiseChangedEvent Then
            RaiseEvent Changed(Me)
        End If

    End Sub

    Private Sub eGroupBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter

        ' Saves the selection at the start of an edit, for IsDirty and the BeforeUpdate arguments.
        gOriginalValue = GetValue()

    End Sub

    Private Sub eGroupBox_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged

        ' Removing before adding leaves each button with one subscription even when the parent
        ' changes several times; RemoveHandler for a handler that is not attached has no effect.
        EnableEventHandlersOnChildrenControls(False)
        EnableEventHandlersOnChildrenControls(True)

    End Sub

    Private Sub eGroupBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating

        ' WinForms raises Validating before Validated, and the flag set here links the two
        ' handlers.
        e.Cancel = BeforeUpdateControlEventRaiser()
        If Not e.Cancel Then
            gBeforeUpdateEventRaised = True
        End If

    End Sub

    Private Sub eGroupBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated

        If gBeforeUpdateEventRaised Then
            AfterUpdateControlEventRaiser()
            gBeforeUpdateEventRaised = False
        End If

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Hidden from the property grid and from designer serialization; the Caption property is what
    ''' sets this text.
    ''' </summary>
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning Caption also replaces Text with the DualStrings' ToString result, so a Nothing
    ''' caption fails on that call.
    ''' </summary>
    Public Property Caption() As DualStrings Implements ICaptionSupport.Caption
        Get
            Return gCaption
        End Get
        Set(ByVal Value As DualStrings)
            gCaption = Value
            Me.Text = gCaption.ToString
        End Set
    End Property

    ''' <summary>
    ''' Redeclares the base property so that it can carry a DefaultValue of System, which matches
    ''' what the constructor sets.
    ''' </summary>
    <DefaultValue(GetType(FlatStyle), "System")> _
    Public Overloads Property FlatStyle() As FlatStyle
        Get
            Return MyBase.FlatStyle
        End Get
        Set(ByVal value As FlatStyle)
            MyBase.FlatStyle = value
        End Set
    End Property
End Class
