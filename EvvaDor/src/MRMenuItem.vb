' A menu item that carries a FormEnum and an ActionEnum for other code to read, and sets its Text
' from Caption whenever the shared SLConstants.IsArabicChanged event fires. The constructor adds
' the handler and Dispose removes it.
Imports System.ComponentModel
Imports mdlShared
Imports SharedLibrary

Public Class MRMenuItem
    Inherits eMenuItem

    Private gForm As FormEnum
    Private gAction As ActionEnum = ActionEnum.Show

    Public Sub New()
        MyBase.New()
        AddHandler SLConstants.IsArabicChanged, AddressOf IsArabicChangedEventHandler
    End Sub

    <DefaultValue(GetType(FormEnum), "None")> _
    Public Property Form() As FormEnum
        Get
            Return gForm
        End Get
        Set(ByVal value As FormEnum)
            gForm = value
        End Set
    End Property

    ''' <summary>
    ''' Matches the starting value of gAction, so the designer leaves Show out of generated code.
    ''' </summary>
    <DefaultValue(GetType(ActionEnum), "Show")> _
    Public Property Action() As ActionEnum
        Get
            Return gAction
        End Get
        Set(ByVal value As ActionEnum)
            gAction = value
        End Set
    End Property


    Private Sub IsArabicChangedEventHandler()
        Me.Text = Caption.ToString
    End Sub

    ''' <summary>
    ''' The shared event keeps a reference to this item, so without removing the handler a disposed
    ''' item would stay reachable and keep updating its Text.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            RemoveHandler SLConstants.IsArabicChanged, AddressOf IsArabicChangedEventHandler
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
