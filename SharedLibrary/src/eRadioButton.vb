' A radio button that takes part in the shared data-binding framework through IEControl. It maps
' its checked state to a Boolean Value and builds an equality condition on CriteriaColumnName
' while checked. Focus validation raises BeforeUpdate and, only when that is not cancelled,
' AfterUpdate. The two are linked by the gBeforeUpdateEventRaised flag. At design time,
' OptionValue is checked for duplicates among sibling eRadioButtons inside a GroupBox, and setting
' Caption also sets the displayed Text.
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared


''' <summary>
''' This RadioButton had the ability to get the value, and search for which RadioButton is checked, then return the value.
''' By setting the value, the RadioButton insure that it select the RodioButton corresponding to the given OptionValue.
''' Version 1.1
''' Since 27-Jan-2005 </summary>
Public Class eRadioButton
  Inherits System.Windows.Forms.RadioButton
  Implements IEControl, ICaptionSupport

#Region "Variables"
  ''' <summary>
  ''' Only stored here and exposed through IEControl.BoundColumnName.
  ''' </summary>
  Private gBoundColumnName As String
  Private gRaiseChangedEvent As Boolean

  Private gOriginalValue As Boolean
  ''' <summary>
  ''' An integer tag used only by the design-time duplicate check; Value does not use it.
  ''' </summary>
  Private gOptionValue As Integer

  Private gCriteriaColumnName As String
  ''' <summary>
  ''' GetCriteria uses only gCriteriaColumnName. The conversion, operator, data type and criteria
  ''' type held in these fields are only stored and exposed through IEControl.
  ''' </summary>
  Private gCriteriaConvertion As DataTypeConvertionEnum = DataTypeConvertionEnum.tcNone
  Private gCriteriaOperator As ComparisonOperatorWithWildCardsEnum = ComparisonOperatorWithWildCardsEnum.LikeThisStarted
  Private gCriteriaColumnDataType As DataTypeEnum = DataTypeEnum.dtNumeric

  Private gQueryManager As QueryManager
  Private gCriteriaType As CriteriaTypeEnum = CriteriaTypeEnum.ctWhere

  ''' <summary>
  ''' Set in Validating when BeforeUpdate is not cancelled, and cleared in Validated after
  ''' AfterUpdate, so AfterUpdate only follows an accepted BeforeUpdate.
  ''' </summary>
  Private gBeforeUpdateEventRaised As Boolean

  Private gStuckWhenInvalid As Boolean

#End Region

  Public Sub New()
    MyBase.New()

    MyBase.FlatStyle = System.Windows.Forms.FlatStyle.System   ' We make it System by default because it is the proper behavior when changing color.
  End Sub

#Region "Properties"

  <System.ComponentModel.DefaultValue(GetType(Object), "")> _
  Public Property DataBinder() As DataBinder Implements IEControl.DataBinder
    Get
      Return gDataBinder
    End Get

    Set(ByVal Value As DataBinder)
      ' Receives the old and the new binder before the field is replaced, so registration can move
      ' from one to the other.
      ManageControlRegisteration(Me, gDataBinder, Value)
      gDataBinder = Value
    End Set
  End Property

  <System.ComponentModel.DefaultValue(GetType(Object), "")> _
  Public Property BoundColumnName() As String Implements IEControl.BoundColumnName
    Get
      Return gBoundColumnName
    End Get
    Set(ByVal value As String)
      gBoundColumnName = value
    End Set
  End Property


  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
  Private Property RaiseChangedEvent() As Boolean Implements IEControl.RaiseChangedEvent
    Get
      Return gRaiseChangedEvent
    End Get
    Set(ByVal value As Boolean)
      gRaiseChangedEvent = value
    End Set
  End Property

  Public Property OptionValue() As Integer
    Get
      Return gOptionValue
    End Get
    Set(ByVal Value As Integer)
      gOptionValue = Value
      ' Runs the duplicate check only in the designer. The value is stored whatever the check
      ' returns.
      If MyBase.DesignMode Then  'Design Time Validation
        ValidateOptionValue(gOptionValue)  ' If the option value is already entered, then alert design time for ambiguious option
      End If
    End Set
  End Property


  <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False)> _
  Public Property CriteriaColumnName() As String Implements IEControl.CriteriaColumnName
    Get
      Return gCriteriaColumnName
    End Get
    Set(ByVal Value As String)
      gCriteriaColumnName = Value
    End Set
  End Property

  <System.ComponentModel.Browsable(False)> _
  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Property CriteriaOperator() As ComparisonOperatorWithWildCardsEnum Implements IEControl.CriteriaOperator
    Get
      Return gCriteriaOperator
    End Get
    Set(ByVal Value As ComparisonOperatorWithWildCardsEnum)
      gCriteriaOperator = Value
    End Set
  End Property

  <System.ComponentModel.Browsable(False)> _
  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Property CriteriaColumnDataType() As SharedLibraryShared.DataTypeEnum Implements IEControl.CriteriaColumnDataType
    Get
      Return gCriteriaColumnDataType
    End Get
    Set(ByVal value As SharedLibraryShared.DataTypeEnum)
      gCriteriaColumnDataType = value
    End Set
  End Property

  <System.ComponentModel.Browsable(False)> _
  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Property QueryManager() As QueryManager Implements IEControl.QueryManager
    Get
      Return gQueryManager
    End Get
    Set(ByVal value As QueryManager)
      gQueryManager = value
    End Set
  End Property

  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
  Property CriteriaType() As SharedLibraryData.CriteriaTypeEnum Implements IEControl.CriteriaType
    Get
      Return gCriteriaType
    End Get
    Set(ByVal value As SharedLibraryData.CriteriaTypeEnum)
      gCriteriaType = value
    End Set
  End Property

  <System.ComponentModel.Browsable(False)> _
  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Property Value() As Object Implements IEControl.Value
    Get
      Return GetValue()
    End Get
    Set(ByVal value As Object)
      SetValue(value)
    End Set
  End Property
#End Region

#Region "Private Functions"
  ''' <summary>
  ''' Always reports clean, since the control keeps no comparison state.
  ''' </summary>
  Public Shadows Function IsDirty() As Boolean Implements IEControl.IsDirty
    Return False
  End Function

  Public Shadows Function IsValid() As InvalidationTypeEnum Implements IEControl.IsValid
    Return SharedLibraryData.InvalidationTypeEnum.Valid  ' WE DONT DO ANY VALIDATION
  End Function

  Private Function ValidateOptionValue(pOptionValue As Integer) As Boolean
    ' This validation insure that, desine time OK, 
    Dim lOK As Boolean = True
    ' Only GroupBox parents are checked; buttons on other containers are never compared.
    If TypeOf Me.Parent Is GroupBox Then
      For Each CurrentControl As System.Windows.Forms.Control In Me.Parent.Controls
        If TypeOf CurrentControl Is eRadioButton Then
          ' Skips the control itself. The first sibling with the same OptionValue shows a message
          ' and jumps past the loop, so only one duplicate is reported.
          If Not CurrentControl.Equals(Me) And CType(CurrentControl, eRadioButton).OptionValue = pOptionValue Then
            MsgBox("Ambigious Option Value, radio button /" & CurrentControl.Name & "/ has the same option value ", MsgBoxStyle.Critical, "Invalid option value")
            lOK = False
            GoTo AllOK
          End If
        End If
      Next
    End If
AllOK:
    Return lOK
  End Function

  ''' <summary>
  ''' When unchecked, the function falls through and returns Nothing, so the control adds no
  ''' condition. When checked, it compares the column EqualTo True, with no wildcards or conversion.
  ''' </summary>
  Function GetCriteria(ByVal pCriteriaTarget As SharedLibraryData.ConditionTargetEnum) As String Implements IEControl.GetCriteria
    If Checked Then
      Return AssembleCondition( _
        gCriteriaColumnName, _
        Checked, _
        SharedLibraryData.ComparisonOperatorEnum.EqualTo, _
        SharedLibraryData.WildcardsEnum.None, _
        SharedLibraryData.DataTypeConvertionEnum.tcNone, _
        pCriteriaTarget, _
        SharedLibraryShared.DataTypeEnum.None)
    End If
  End Function

  Private Sub SetValue(ByVal pValue As Object)
    Try
      Dim lOriginalValue As Object = gValue


      ' Non-null numeric input goes through CBool: 0 gives False, and 5 or "5" give True. A
      ' non-null, non-numeric value leaves gValue as it was; a null value sets False.
      If Not IsNull(pValue) Then
        If IsNumeric(pValue) Or IsNothing(pValue) Then
          gValue = CBool(pValue)
        End If
      Else
        gValue = False
      End If

      ' With AutoCheck on, checking this button also unchecks its sibling radio buttons in the
      ' same container.
      Checked = CBool(gValue)

      ' Raised on every call, even when the checked state did not change.
      RaiseEvent ValueChanged(Me)

    Catch ex As Exception

      Call ErrorMessage(ex, True) : Exit Sub
    End Try

  End Sub

  Private Function GetValue() As Object
    ' Reads the live Checked state rather than gValue, so user clicks are reflected too.
    Return Checked
  End Function
#End Region

#Region "Control Update Attribute"

  Private Function BeforeUpdateControlEventRaiser() As Boolean
    Dim lCancel As Boolean
    ' IsValid always returns Valid here, so lStuckWhenInvalid starts as False.
    Dim lInvalidationType As SharedLibraryData.InvalidationTypeEnum = IsValid()
    Dim lStuckWhenInvalid As Boolean = Not lInvalidationType = SharedLibraryData.InvalidationTypeEnum.Valid


    Dim lArgs As New IEControl.BeforeUpdateControlEventArgs(GetValue(), gOriginalValue, lInvalidationType, lStuckWhenInvalid, SharedLibrary.IEControl.InvalidationNotification.None)

    RaiseEvent BeforeUpdate(Me, lArgs)

    'The Icon Tip.
    lArgs.IconTip = GetProperInvalidationTip(lArgs.InvalidationType)


    ' The error icon is shown only when a handler asked for the icon, alone or with a message.
    If lArgs.InvalidationNotification = IEControl.InvalidationNotification.DisplayErrorIcon Or _
      lArgs.InvalidationNotification = IEControl.InvalidationNotification.DisplayIconAndMessage Then
      SharedLibrarySharedComponents.ShowControlError(Me, lArgs.IconTip)
    End If

    ' Returns True only when a handler cancelled; otherwise the function returns the Boolean
    ' default, False.
    If lArgs.Cancel Then
      Return True
    End If
  End Function

  Private Sub AfterUpdateControlEventRaiser()
    Dim lArgs As New IEControl.AfterUpdateControlEventArgs(GetValue())
    RaiseEvent AfterUpdate(Me)
  End Sub

  Private Function ShowInvalidationMessage() As System.Windows.Forms.DialogResult Implements IEControl.ShowInvalidationMessage
    ' There is no customized message in this control
  End Function
#End Region

#Region "Control Event"
  Private Sub eRadioButton_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
    Dim lCancel As Boolean = BeforeUpdateControlEventRaiser()
    ' Cancelling validation keeps focus on the control.
    e.Cancel = lCancel
    If Not lCancel Then gBeforeUpdateEventRaised = True
  End Sub

  Private Sub eRadioButton_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
    ' Skips AfterUpdate when Validating was cancelled or never ran.
    If gBeforeUpdateEventRaised Then
      AfterUpdateControlEventRaiser()
      gBeforeUpdateEventRaised = False
    End If
  End Sub
#End Region

  Private gCaption As DualStrings

  Public Property Caption() As DualStrings Implements ICaptionSupport.Caption
    Get
      Caption = gCaption
    End Get
    Set(ByVal Value As DualStrings)
      gCaption = Value
      ' Setting Caption overwrites any Text set directly.
      Text = gCaption.ToString
    End Set
  End Property

  ''' <summary>
  ''' Hidden from the designer and not serialized, so the text persists through Caption.
  ''' </summary>
  <System.ComponentModel.Browsable(False), _
System.ComponentModel.DesignerSerializationVisibility( _
System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public Overrides Property Text() As String
    Get
      Return MyBase.Text
    End Get
    Set(ByVal value As String)
      MyBase.Text = value
    End Set
  End Property

  ''' <summary>
  ''' The default matches what the constructor sets, so the designer does not write System into
  ''' generated code.
  ''' </summary>
  <System.ComponentModel.DefaultValue(GetType(System.Windows.Forms.FlatStyle), "System")> _
  Public Overloads Property FlatStyle() As System.Windows.Forms.FlatStyle
    Get
      Return MyBase.FlatStyle
    End Get
    Set(ByVal value As System.Windows.Forms.FlatStyle)
      MyBase.FlatStyle = value
    End Set
  End Property

  ''' <summary>
  ''' gValue holds the last value that SetValue accepted; reads of Value use Checked instead.
  ''' </summary>
  Private gDataBinder As DataBinder, _
          gValue As Object

  Public Event BeforeUpdate As IEControl.BeforeUpdateEventHandler Implements IEControl.BeforeUpdate
  Public Event AfterUpdate As IEControl.AfterUpdateEventHandler Implements IEControl.AfterUpdate
  ''' <summary>
  ''' Declared to satisfy IEControl; the shown code never raises Changed.
  ''' </summary>
  Public Event Changed As IEControl.ChangedEventHandler Implements IEControl.Changed
  Public Event ValueChanged As IEControl.ValueChangedEventHandler Implements IEControl.ValueChanged
End Class
