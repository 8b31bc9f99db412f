' Displays and holds a single GUID for a data-bound form: the value lives in a private field and
' is copied into the control's Text when it is assigned and again on every layout pass.
' Assignments through Value or NewValue go through SetValue, which stores the GUID (or Guid.Empty
' for a null input) and then raises Changed followed by ValueChanged. The IEControl members for
' criteria, validation and dirty tracking exist but do nothing here. Criteria text is always
' empty, validity is always Valid and dirtiness is always False, so the control supplies a value
' but no filter.
Imports System.ComponentModel
Imports SharedLibraryData
Imports SharedLibraryShared

Public Class eGUIDBox
    Implements IEControl

#Region " Events      "

    ''' <summary>
    ''' Of the four interface events, only Changed and ValueChanged are raised in this class, and
    ''' both come from SetValue.
    ''' </summary>
    Private Event AfterUpdate As IEControl.AfterUpdateEventHandler Implements IEControl.AfterUpdate
    Private Event BeforeUpdate As IEControl.BeforeUpdateEventHandler Implements IEControl.BeforeUpdate
    Public Event ValueChanged As IEControl.ValueChangedEventHandler Implements IEControl.ValueChanged
    Private Event Changed As IEControl.ChangedEventHandler Implements IEControl.Changed
#End Region

#Region " Attributes  "

    ''' <summary>
    ''' Holds a Guid once a value has been assigned; before any assignment it is Nothing, which the
    ''' Layout handler checks for.
    ''' </summary>
    Private gValue As Object

    'Main Data Controls
    Private gBoundColumnName As String

    ''' <summary>
    ''' These criteria settings exist only to satisfy IEControl; GetCriteria ignores them and
    ''' returns an empty string.
    ''' </summary>
    Private gCriteriaColumnName As String
    Private gCriteriaOperator As ComparisonOperatorWithWildCardsEnum = ComparisonOperatorWithWildCardsEnum.LikeThisStarted
    Private gCriteriaColumnDataType As DataTypeEnum = DataTypeEnum.dtNumeric
    Private gQueryManager As QueryManager
    Private gCriteriaType As CriteriaTypeEnum = CriteriaTypeEnum.ctWhere
    Private gDataBinder As DataBinder

#End Region

#Region " Constructor "

    Public Sub New()

        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs after InitializeComponent, so the background colour set here wins over anything set
        ' during that call.
        Initializer()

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

            ' The old binder is still in gDataBinder when ManageControlRegisteration runs, so the
            ' call receives both the previous binder and the new one.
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
    Public Property Value() As Object Implements IEControl.Value
        Get
            Return GetValue()
        End Get
        Set(ByVal Val As Object)
            SetValue(Val)
        End Set
    End Property

#End Region

#Region " Methods     "

#Region " Private     "

    Private Sub Initializer()

        Me.BackColor = Color.FromKnownColor(KnownColor.ControlDark)

    End Sub

    ''' <summary>
    ''' Creates a fresh GUID and assigns it through the Value property, so SetValue updates the text
    ''' and raises both events before the stored value is read back and unboxed to Guid.
    ''' </summary>
    Public Function NewValue() As Guid
        Me.Value = System.Guid.NewGuid()
        Return CType(Me.Value, Guid)
    End Function

    'Sets a value in the control and properly syncronizes everything

    Private Sub SetValue(ByVal pValue As Object)

        Dim OldvValue As Object

        Try

            OldvValue = gValue

            ' There are three outcomes: a Guid is stored and shown; any other non-null object
            ' leaves the previous value and text untouched; input that IsNull accepts becomes
            ' Guid.Empty and its text. In every case, including an ignored input, Changed and
            ' ValueChanged are still raised afterwards.
            If Not IsNull(pValue) Then

                If (TypeOf pValue Is Guid) Or IsNothing(pValue) Then
                    gValue = pValue
                    If Not IsNothing(pValue) Then
                        Text = gValue.ToString
                    End If

                End If

            Else
                gValue = Guid.Empty
                Me.Text = gValue.ToString
            End If

            'THE CHANGED EVENT SHOULD be raised FIRST
            RaiseEvent Changed(Me)

            'THEN THE ValueChanged event
            RaiseEvent ValueChanged(Me)

        Catch ex As Exception

            ' Exceptions go to SharedLibraryShared.ErrorMessage and are not rethrown to the code
            ' that set Value.
            SharedLibraryShared.ErrorMessage(ex, True)

        End Try

    End Sub

    'Returns the value in the control
    Private Function GetValue() As Object
        Return gValue
    End Function

#End Region

#Region " Public      "

    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DebuggerHidden()> Public Function IsDirty() As Boolean Implements IEControl.IsDirty

        'Common to all controls
        'Suggestion was made to use Originalvalue feature of the query object but not possible using component query for the time being
        Return False

    End Function

    <EditorBrowsable(EditorBrowsableState.Never)> _
    <DebuggerHidden()> Public Function IsValid() As InvalidationTypeEnum Implements IEControl.IsValid

        Return InvalidationTypeEnum.Valid

    End Function

    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Function GetCriteria(ByVal pCreiteriaTarget As SharedLibraryData.ConditionTargetEnum) As String Implements IEControl.GetCriteria

        ' Always empty; the criteria fields above play no part in the result.
        Return ""

    End Function

    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property CriteriaColumnName() As String Implements IEControl.CriteriaColumnName
        Get
            Return gCriteriaColumnName
        End Get
        Set(ByVal Value As String)
            gCriteriaColumnName = Value
        End Set
    End Property

    'The criteria operator: =, >, Like, between, etc...
    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Private Property CriteriaOperator() As ComparisonOperatorWithWildCardsEnum Implements IEControl.CriteriaOperator
        Get
            Return gCriteriaOperator
        End Get
        Set(ByVal Value As ComparisonOperatorWithWildCardsEnum)
            gCriteriaOperator = Value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Private Property CriteriaColumnDataType() As DataTypeEnum Implements IEControl.CriteriaColumnDataType
        Get
            ' Always reports dtGUID, whatever the setter stored in gCriteriaColumnDataType.
            Return DataTypeEnum.dtGUID
        End Get
        Set(ByVal Value As DataTypeEnum)
            gCriteriaColumnDataType = Value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never)> _
    Private Function ShowInvalidationMessage() As System.Windows.Forms.DialogResult Implements IEControl.ShowInvalidationMessage

    End Function

    <EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public Property CriteriaType() As CriteriaTypeEnum Implements IEControl.CriteriaType
        Get
            Return gCriteriaType
        End Get
        Set(ByVal Value As CriteriaTypeEnum)
            gCriteriaType = Value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Private Property RaiseChangedEvent() As Boolean Implements IEControl.RaiseChangedEvent
        Get
            ' Always False, and assignments are discarded; SetValue raises Changed without
            ' consulting this flag.
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)> _
    Public Property QueryManager() As QueryManager Implements IEControl.QueryManager
        Get
            Return gQueryManager
        End Get
        Set(ByVal Value As QueryManager)
            gQueryManager = Value
        End Set
    End Property

#End Region

#Region " Event Handlers  "

    ''' <summary>
    ''' Re-applies the stored GUID's text on every layout pass, so Text returns to gValue's text
    ''' even if something else changed it; nothing happens while no value has been assigned.
    ''' </summary>
    Private Sub GUIDControl_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout
        If Not IsNothing(gValue) Then
            Text = gValue.ToString
        End If
    End Sub

#End Region

#End Region

End Class
