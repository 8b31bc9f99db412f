' A check box that takes part in data binding, query criteria and update validation through
' IEControl, exposing its state as Object: Nothing for Indeterminate, otherwise True or False. On
' Enter the current CheckState is saved. On Validating, if the state differs from the saved one,
' BeforeUpdate is raised with the new value, the original value and the validation result, and a
' handler can cancel it to keep focus in the box. If it is not cancelled, Validated then raises
' AfterUpdate. GetCriteria turns the state into a query condition.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Resources

Public Class eCheckBox : Inherits System.Windows.Forms.CheckBox : Implements IEControl, ICaptionSupport

    ' Events
    Public Event Changed(ByVal sender As IEControl) Implements IEControl.Changed
    Public Event ValueChanged(ByVal sender As IEControl) Implements IEControl.ValueChanged
    Public Event BeforeUpdate(ByVal sender As IEControl, ByRef e As IEControl.BeforeUpdateControlEventArgs) Implements IEControl.BeforeUpdate
    Public Event AfterUpdate(ByVal sender As IEControl) Implements IEControl.AfterUpdate

    ' Property Variables
    Private gBoundColumnName As String
    ''' <summary>
    ''' When False, changes to the check state do not raise Changed; it is set only through the
    ''' private IEControl.RaiseChangedEvent implementation.
    ''' </summary>
    Private gRaiseChangedEvent As Boolean = True
    ''' <summary>
    ''' Holds the CheckState captured on Enter, boxed as Object. Before the first Enter it is
    ''' Nothing, which CInt turns into 0 (Unchecked) and CBool into False.
    ''' </summary>
    Private gOriginalValue As Object

    ' Criteria Property Variables
    Private gCriteriaColumnName As String
    Private gCriteriaOperator As SharedLibraryData.ComparisonOperatorWithWildCardsEnum = SharedLibraryData.ComparisonOperatorWithWildCardsEnum.EqualTo
    Private gCriteriaColumnDataType As SharedLibraryShared.DataTypeEnum = SharedLibraryShared.DataTypeEnum.dtNumeric
    Private gQueryManager As QueryManager
    Private gCriteriaType As SharedLibraryData.CriteriaTypeEnum = SharedLibraryData.CriteriaTypeEnum.ctWhere

    ''' <summary>
    ''' Starts as 0, which is TriState.False, so the box is not required unless this is changed; it
    ''' is read only by IsValid.
    ''' </summary>
    Private gRequired As Microsoft.VisualBasic.TriState
    ''' <summary>
    ''' Set when Validating raised BeforeUpdate without a cancel; Validated uses it to raise
    ''' AfterUpdate once and then clears it.
    ''' </summary>
    Private gBeforeUpdateEventRaised As Boolean
    ''' <summary>
    ''' This and gInvalidationNotification are only handed to BeforeUpdate's event arguments, where
    ''' a handler may change the notification kind for that one event.
    ''' </summary>
    Private gStuckWhenInvalid As Boolean
    Private gInvalidationNotification As IEControl.InvalidationNotification = IEControl.InvalidationNotification.DisplayErrorIcon

    ' DataBinder Property Variables
    Private gDataBinder As DataBinder

    ' Caption Property Variables
    Private gCaption As SharedLibraryShared.DualStrings

    Public Sub New()
        MyBase.New()

        ' The DefaultValue on the shadowed FlatStyle property below matches this System setting.
        MyBase.FlatStyle = Windows.Forms.FlatStyle.System
    End Sub

#Region " Implementation of the IEControl interface "
#Region " DataBinder "
    <System.ComponentModel.DefaultValue(DirectCast(Nothing, String))> _
    Public Property DataBinder() As DataBinder Implements IEControl.DataBinder
        Get
            Return gDataBinder
        End Get
        Set(ByVal Value As DataBinder)
            ' Needs both the old and the new binder, so it must run before gDataBinder is
            ' overwritten.
            SharedLibraryShared.ManageControlRegisteration(Me, gDataBinder, Value)
            gDataBinder = Value
        End Set
    End Property
#End Region
#Region " BoundColumnName "
    <System.ComponentModel.DefaultValue(DirectCast(Nothing, String))> _
    Public Property BoundColumnName() As String Implements IEControl.BoundColumnName
        Get
            Return gBoundColumnName
        End Get
        Set(ByVal Value As String)
            gBoundColumnName = Value
        End Set
    End Property
#End Region

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Private Property RaiseChangedEvent() As Boolean Implements IEControl.RaiseChangedEvent
        Get
            Return Me.gRaiseChangedEvent
        End Get
        Set(ByVal Value As Boolean)
            Me.gRaiseChangedEvent = Value
        End Set
    End Property
#End Region

#Region " Criteria Properties "
#Region " CriteriaColumnName "
    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Public Property CriteriaColumnName() As String Implements IEControl.CriteriaColumnName
        Get
            Return gCriteriaColumnName
        End Get
        Set(ByVal Value As String)
            gCriteriaColumnName = Value
        End Set
    End Property
#End Region
#Region " CriteriaOperator "
    <System.ComponentModel.DefaultValue(GetType(SharedLibraryData.ComparisonOperatorWithWildCardsEnum), "EqualTo")> _
    Public Property CriteriaOperator() As SharedLibraryData.ComparisonOperatorWithWildCardsEnum Implements IEControl.CriteriaOperator
        Get
            Return gCriteriaOperator
        End Get
        Set(ByVal Value As SharedLibraryData.ComparisonOperatorWithWildCardsEnum)
            gCriteriaOperator = Value
        End Set
    End Property
#End Region
#Region " CriteriaColumnDataType "
    Public Property CriteriaColumnDataType() As SharedLibraryShared.DataTypeEnum Implements IEControl.CriteriaColumnDataType
        Get
            Return gCriteriaColumnDataType
        End Get
        Set(ByVal Value As SharedLibraryShared.DataTypeEnum)
            gCriteriaColumnDataType = Value
        End Set
    End Property
#End Region
#Region " QueryManager Implementation "
    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Public Property QueryManager() As QueryManager Implements IEControl.QueryManager
        Get
            Return gQueryManager
        End Get
        Set(ByVal Value As QueryManager)
            gQueryManager = Value
        End Set
    End Property
#End Region
#Region " CriteriaType "
    <System.ComponentModel.DefaultValue(1)> _
    Public Property CriteriaType() As SharedLibraryData.CriteriaTypeEnum Implements IEControl.CriteriaType
        Get
            Return gCriteriaType
        End Get
        Set(ByVal Value As SharedLibraryData.CriteriaTypeEnum)
            gCriteriaType = Value
        End Set
    End Property
#End Region

#End Region

#Region " Value Property "
#Region " Value "
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property Value() As Object Implements IEControl.Value
        Get
            ' Nothing for Indeterminate, else True or False, as SetValue takes them.
            Return Me.GetValue()
        End Get
        Set(ByVal Value As Object)
            SetValue(Value)
        End Set
    End Property
#End Region

#End Region

    Private Sub eCheckBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ' The CheckState values are Unchecked 0, Checked 1 and Indeterminate 2, which IsDirty
        ' compares against.
        gOriginalValue = Me.CheckState
    End Sub

    Private Sub eCheckBox_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.CheckStateChanged
        ' Skipped in design mode, so changing the state in the designer raises no Changed.
        If Not Me.DesignMode Then
            If gRaiseChangedEvent Then
                RaiseEvent Changed(Me)
            End If
        End If
    End Sub

    Private Sub eCheckBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        ' A box left unchanged raises neither BeforeUpdate nor, later, AfterUpdate.
        If Me.IsDirty() Then
            Dim lCancel As Boolean = BeforeUpdateControlEventRaiser()
            ' A cancel here keeps focus in the check box, and Validated does not run.
            e.Cancel = lCancel
            If Not lCancel Then
                gBeforeUpdateEventRaised = True
            End If
        End If
    End Sub

    Private Sub eCheckBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
        If gBeforeUpdateEventRaised Then
            AfterUpdateControlEventRaiser()
            gBeforeUpdateEventRaised = False
        End If
    End Sub

    Public Overridable Function GetCriteria(ByVal pCriteriaTarget As SharedLibraryData.ConditionTargetEnum) As String Implements IEControl.GetCriteria
        ' A three-state box in Indeterminate adds no condition, and the function then returns
        ' Nothing.
        If Not (Me.ThreeState And Me.CheckState = CheckState.Indeterminate) Then
            Dim lOperator As SharedLibraryData.ComparisonOperatorEnum
            ' Checked maps to NotEqualTo and Unchecked to EqualTo, with no wildcards and no type
            ' conversion. The CriteriaOperator property is not used here.
            If Me.CheckState = Windows.Forms.CheckState.Checked Then
                lOperator = SharedLibraryData.ComparisonOperatorEnum.NotEqualTo
            Else
                lOperator = SharedLibraryData.ComparisonOperatorEnum.EqualTo
            End If
            Return SharedLibraryData.AssembleCondition(gCriteriaColumnName, False, lOperator, _
                                                       SharedLibraryData.WildcardsEnum.None, _
                                                       SharedLibraryData.DataTypeConvertionEnum.tcNone, _
                                                       pCriteriaTarget, gCriteriaColumnDataType)
        End If
    End Function

    Private Sub SetValue(ByVal pValue As Object)
        Try
            pValue = SharedLibraryData.nz(pValue, Nothing)
            ' Nothing gives Indeterminate only for a three-state box. Any value other than
            ' Nothing, True or False leaves the state as it was. Nothing is tested with Is, as
            ' False = Nothing holds under late binding.
            Select Case True
                Case pValue Is Nothing
                    If Me.ThreeState Then
                        Me.CheckState = CheckState.Indeterminate
                    Else
                        Me.CheckState = CheckState.Unchecked
                    End If
                ' Under late binding True converts to -1, so an Integer -1 sets Checked and 0 sets
                ' Unchecked, while 1 matches neither case and leaves the state as it was.
                Case pValue = False
                    Me.CheckState = CheckState.Unchecked
                Case pValue = True
                    Me.CheckState = CheckState.Checked
            End Select
            ' Raised after every call that does not throw, even if the state did not change. An
            ' actual change has already raised Changed through CheckStateChanged, if
            ' gRaiseChangedEvent is True.
            RaiseEvent ValueChanged(Me)
        Catch e As Exception
            SharedLibraryShared.ErrorMessage(e, True)
        End Try
    End Sub

    Private Function GetValue() As Object
        ' Indeterminate is handled here, so ThreeStateToBoolean is called from here only with
        ' Checked or Unchecked.
        If Me.CheckState = CheckState.Indeterminate Then Return Nothing
        Return ThreeStateToBoolean(Me.CheckState)
    End Function

    ''' <summary>
    ''' Indeterminate maps to pIndeterminateAs, which defaults to False.
    ''' </summary>
    Private Function ThreeStateToBoolean(ByVal pCheckState As CheckState, Optional ByVal pIndeterminateAs As Boolean = False) As Boolean
        Select Case pCheckState
            Case CheckState.Checked
                Return True
            Case CheckState.Unchecked
                Return False
            Case CheckState.Indeterminate
                Return pIndeterminateAs
        End Select
    End Function

    Private Function BeforeUpdateControlEventRaiser() As Boolean
        ' Validity is computed before the event, so handlers see it in e.InvalidationType and may
        ' change it.
        Dim lInvalidationType As SharedLibraryData.InvalidationTypeEnum = Me.IsValid()
        Dim lIsInvalid As Boolean = (lInvalidationType <> SharedLibraryData.InvalidationTypeEnum.Valid)
        Dim e As New IEControl.BeforeUpdateControlEventArgs(Me.GetValue(), gOriginalValue, _
                                                            lInvalidationType, _
                                                            gStuckWhenInvalid, _
                                                            gInvalidationNotification)
        RaiseEvent BeforeUpdate(Me, e)
        ' The tip is rebuilt from InvalidationType after the handlers run, so a tip set by a
        ' handler is replaced.
        e.IconTip = SharedLibraryData.GetProperInvalidationTip(e.InvalidationType)
        ' Uses the notification kind as the handlers left it.
        If e.InvalidationNotification = IEControl.InvalidationNotification.DisplayErrorIcon Or _
           e.InvalidationNotification = IEControl.InvalidationNotification.DisplayIconAndMessage Then
            SharedLibrarySharedComponents.ShowControlError(Me, e.IconTip)
        End If
        ' Returns True only when a handler set Cancel; otherwise the function falls off its end
        ' and returns False.
        If e.Cancel Then
            Return True
        End If
    End Function

    Private Sub AfterUpdateControlEventRaiser()
        Dim e As New IEControl.AfterUpdateControlEventArgs(Me.GetValue())
        RaiseEvent AfterUpdate(Me)
    End Sub

    Public Function ShowInvalidationMessage() As System.Windows.Forms.DialogResult Implements IEControl.ShowInvalidationMessage
    End Function

    ''' <summary>
    ''' Compares the state with the one captured on Enter. A three-state box compares the CheckState
    ''' numbers, so any move among the three states counts. A two-state box compares Checked with
    ''' CBool of the saved state, where 0 gives False and 1 gives True; for example, entering
    ''' Checked and leaving Unchecked compares False with True and returns True. When nothing
    ''' differs the function returns False.
    ''' </summary>
    Public Function IsDirty() As Boolean Implements IEControl.IsDirty
        If Me.ThreeState Then
            If CInt(Me.CheckState) <> CInt(gOriginalValue) Then
                Return True
            End If
        Else
            If Me.Checked <> CBool(gOriginalValue) Then
                Return True
            End If
        End If
    End Function

    Public Function IsValid() As SharedLibraryData.InvalidationTypeEnum Implements IEControl.IsValid
        ' Only Indeterminate can be invalid. It is a NullViolation when gRequired is
        ' TriState.True, or when it is UseDefault and BoundColumnName is not Nothing; an empty
        ' column name counts as set.
        If Me.CheckState <> CheckState.Indeterminate Then Return SharedLibraryData.InvalidationTypeEnum.Valid

        Dim lRequired As Boolean = (gRequired = TriState.True)
        Dim lCompulsoryRequired As Boolean = (gRequired = TriState.UseDefault AndAlso Not IsNothing(Me.BoundColumnName))
        If lRequired Or lCompulsoryRequired Then
            Return SharedLibraryData.InvalidationTypeEnum.NullViolation
        End If

        Return SharedLibraryData.InvalidationTypeEnum.Valid
    End Function

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Interoperability", "CA1404:CallGetLastErrorImmediatelyAfterPInvoke")> _
    Public Property Caption() As SharedLibraryShared.DualStrings Implements ICaptionSupport.Caption
        Get
            Return gCaption
        End Get
        Set(ByVal Value As SharedLibraryShared.DualStrings)
            ' Text is refreshed only here, when a new Caption is assigned.
            gCaption = Value
            Me.Text = gCaption.ToString()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Since the constructor sets System and the DefaultValue here is System, the designer writes
    ''' FlatStyle out only when it is changed.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(System.Windows.Forms.FlatStyle), "System")> _
    Public Shadows Property FlatStyle() As System.Windows.Forms.FlatStyle
        Get
            Return MyBase.FlatStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.FlatStyle)
            MyBase.FlatStyle = Value
        End Set
    End Property

End Class
