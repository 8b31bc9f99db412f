Imports System.ComponentModel

''' <summary>
''' Gathers one condition from the IEControls of ParentForm whose QueryManager property points at
''' this component. Each control builds its own part through GetCriteria(CriteriaTarget); the parts
''' are joined with AND, and CriteriaGathered lets the form add its own before the result is returned.
''' </summary>
<ToolboxItem(True), DesignTimeVisible(True)> _
Public Class QueryManager : Inherits Component

    Private gCriteriaTarget As ConditionTargetEnum = ConditionTargetEnum.ctMDB
    Private gParentForm As Form
    Private gTrackChanges As Boolean

    Public Event CriteriaGathered(ByVal sender As Object, ByRef Condition As String)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal container As IContainer)
        MyClass.New()
        container.Add(Me)
    End Sub

    <DefaultValue(GetType(ConditionTargetEnum), "ctMDB")> _
    Public Property CriteriaTarget() As ConditionTargetEnum
        Get
            Return gCriteriaTarget
        End Get
        Set(ByVal Value As ConditionTargetEnum)
            gCriteriaTarget = Value
        End Set
    End Property

    Public Property ParentForm() As Form
        Get
            Return gParentForm
        End Get
        Set(ByVal Value As Form)
            gParentForm = Value
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property TrackChanges() As Boolean
        Get
            Return gTrackChanges
        End Get
        Set(ByVal Value As Boolean)
            gTrackChanges = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the controls whose CriteriaType is pCriteriaType take part. An empty result means no
    ''' control holds a criterion.
    ''' </summary>
    Public Function GetCriteria(Optional ByVal pCriteriaType As CriteriaTypeEnum = CriteriaTypeEnum.ctWhere) As String
        Dim lCondition As String = ""
        Try
            If Not IsNothing(gParentForm) Then GatherControlsCriteria(gParentForm, pCriteriaType, lCondition)
            RaiseEvent CriteriaGathered(Me, lCondition)
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
        Return lCondition
    End Function

    Private Sub GatherControlsCriteria(ByVal pParent As Control, ByVal pCriteriaType As CriteriaTypeEnum, ByRef pCondition As String)
        For Each lControl As Control In pParent.Controls
            If TypeOf lControl Is IEControl Then
                Dim lEControl As IEControl = CType(lControl, IEControl)
                If lEControl.QueryManager Is Me AndAlso lEControl.CriteriaType = pCriteriaType Then
                    GatherConditions(pCondition, lEControl.GetCriteria(gCriteriaTarget))
                End If
            End If
            If lControl.HasChildren Then GatherControlsCriteria(lControl, pCriteriaType, pCondition)
        Next
    End Sub

End Class
