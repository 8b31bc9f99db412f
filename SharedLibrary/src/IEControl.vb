' Defines the contract for data-entry controls that hold a value, bind it to a column through a
' DataBinder, turn it into query criteria for a QueryManager, and validate and track edits.
' BeforeUpdate hands its arguments ByRef, so a handler's changes to cancel, value, invalidation
' type or notification style reach the raising control. Changed, ValueChanged and AfterUpdate pass
' only the sender. The nested structures carry the data for the update events.
Imports System.Windows.Forms

Public Interface IEControl
    Event Changed(ByVal sender As IEControl)
    ''' <summary>
    ''' The arguments are a structure, which is a value type, so ByRef is what lets a handler's
    ''' changes, such as setting Cancel, reach the raiser; passed ByVal, the handler would edit a
    ''' copy.
    ''' </summary>
    Event BeforeUpdate(ByVal IEControl As IEControl, ByRef e As BeforeUpdateControlEventArgs)
    Event AfterUpdate(ByVal sender As IEControl)
    Event ValueChanged(ByVal sender As IEControl)

    Function GetCriteria(ByVal pCriteriaTarget As ConditionTargetEnum) As String
    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Property Value() As Object
    Property RaiseChangedEvent() As Boolean
    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Property DataBinder() As DataBinder
    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Property BoundColumnName() As String
    <System.ComponentModel.DefaultValue(GetType(Object), "")> _
    Property CriteriaColumnName() As String
    Property CriteriaColumnDataType() As SharedLibraryShared.DataTypeEnum
    Property CriteriaType() As CriteriaTypeEnum
    Property CriteriaOperator() As ComparisonOperatorWithWildCardsEnum
    Property QueryManager() As QueryManager
    Function IsValid() As InvalidationTypeEnum
    Function ShowInvalidationMessage() As DialogResult
    Function IsDirty() As Boolean

    ''' <summary>
    ''' The values combine like bits: DisplayIconAndMessage is 3, which is DisplayErrorIcon (1) Or
    ''' DisplayMessageBox (2).
    ''' </summary>
    Enum InvalidationNotification ' if set then triggers this action
        None = 0
        DisplayErrorIcon = 1
        DisplayMessageBox = 2
        DisplayIconAndMessage = 3
    End Enum
    ''' <summary>
    ''' OriginalValue can only be set through the constructor, while CurrentValue, Cancel and the
    ''' invalidation settings stay writable for handlers. IconTip and MessageBoxInfo are not set by
    ''' the constructor and keep their default values until assigned.
    ''' </summary>
    Structure BeforeUpdateControlEventArgs
        Private gCurrentValue As Object
        Private gOriginalValue As Object
        Private gCancel As Boolean
        Private gInvalidationType As InvalidationTypeEnum
        Private gInvalidationNotification As InvalidationNotification
        Private gIconTip As String
        Private gMessageBoxInfo As SharedLibraryShared.MessageBoxInfo

        ''' <summary>
        ''' The parameter order puts the invalidation type before the cancel flag. This differs from
        ''' the field order, so positional callers must follow the signature.
        ''' </summary>
        Public Sub New(ByVal pCurrentValue As Object, ByVal pOriginalValue As Object, ByVal pInvalidationType As InvalidationTypeEnum, ByVal pCancel As Boolean, ByVal pInvalidationNotification As InvalidationNotification)
            gCurrentValue = pCurrentValue
            gOriginalValue = pOriginalValue
            gCancel = pCancel
            gInvalidationNotification = pInvalidationNotification
            gInvalidationType = pInvalidationType
        End Sub
        Public Property CurrentValue() As Object
            Get
                Return gCurrentValue
            End Get
            Set(ByVal Value As Object)
                gCurrentValue = Value
            End Set
        End Property
        Public ReadOnly Property OriginalValue() As Object
            Get
                Return gOriginalValue
            End Get
        End Property
        Public Property Cancel() As Boolean
            Get
                Return gCancel
            End Get
            Set(ByVal Value As Boolean)
                gCancel = Value
            End Set
        End Property
        Public Property InvalidationType() As InvalidationTypeEnum
            Get
                Return gInvalidationType
            End Get
            Set(ByVal Value As InvalidationTypeEnum)
                gInvalidationType = Value
            End Set
        End Property
        Public Property InvalidationNotification() As InvalidationNotification
            Get
                Return gInvalidationNotification
            End Get
            Set(ByVal Value As InvalidationNotification)
                gInvalidationNotification = Value
            End Set
        End Property
        Public Property IconTip() As String
            Get
                Return gIconTip
            End Get
            Set(ByVal Value As String)
                gIconTip = Value
            End Set
        End Property
        Public Property MessageBoxInfo() As SharedLibraryShared.MessageBoxInfo
            Get
                Return gMessageBoxInfo
            End Get
            Set(ByVal Value As SharedLibraryShared.MessageBoxInfo)
                gMessageBoxInfo = Value
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' Wraps a single value for after-update handling and has no fields beyond it.
    ''' </summary>
    Structure AfterUpdateControlEventArgs
        Private gValue As Object
        Public Sub New(ByVal pValue As Object)
            gValue = pValue
        End Sub
        Public Property Value() As Object
            Get
                Return gValue
            End Get
            Set(ByVal Value As Object)
                gValue = Value
            End Set
        End Property
    End Structure
End Interface
