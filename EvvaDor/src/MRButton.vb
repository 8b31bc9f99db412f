' Button that starts with the system-drawn flat style and tells the designer that this value is
' the default.
Option Explicit On
Option Strict On

Imports System.Windows.Forms

Public Class MRButton
    Inherits SharedLibrary.eButton
    '--------------------------------------------------------------    
    Public Sub New()
        MyBase.New()
        Me.FlatStyle = FlatStyle.System
    End Sub 'New
    '-----------------------------------------------------------------------------

    ''' <summary>Gets/sets value that explains the appearance of the control.</summary>
    <System.ComponentModel.DefaultValue(GetType(FlatStyle), "System")> _
    Public Overloads Property FlatStyle() As FlatStyle

        Get
            ' The DefaultValue of System matches the constructor, so the designer writes FlatStyle
            ' only when it was changed, and Reset restores System.
            Return MyBase.FlatStyle
        End Get
        Set(ByVal Value As FlatStyle)
            MyBase.FlatStyle = Value
        End Set
    End Property
End Class
