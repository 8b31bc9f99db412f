' Text box set up for date entry, with a date pattern chosen by interface language and a calendar
' button that is always shown. The constructor fixes four settings. Each one is shadowed by a
' property hidden from the property grid and from designer serialization, so a form's designer
' code cannot write over it. Each shadow passes its reads and writes straight to the base member.
Option Explicit On
Option Strict On

Imports System
Imports System.Windows.Forms
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared

Public Class DateBox
    Inherits eTextBox
    '==================================================================================--
    Public Sub New()
        InitializeOnNew()
    End Sub
    '==================================================================================--
    Private Sub InitializeOnNew()
        ' Arabic puts the year first (yyyy/M/d) and other languages put the day first (d/M/yyyy),
        ' with no leading zero on month or day. IIf returns Object, so CStr is needed under Option
        ' Strict.
        CustomDateFormat = CStr(IIf(SLConstants.IsArabic, "yyyy/M/d", "d/M/yyyy"))
        DateFormat = DateTimeFormatEnum.Custom
        DisplayCalendarButton = DisplayCalendarDropDownButtonEnum.Always
        TextStyle = TextStyleEnum.Any
    End Sub
    '==================================================================================--
    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property CustomDateFormat() As String

        Get
            ' Shadows hides the base member only when the control is reached through a DateBox
            ' reference. Code holding an eTextBox reference still reads and writes the base
            ' property directly.
            Return MyBase.CustomDateFormat
        End Get
        Set(ByVal Value As String)
            MyBase.CustomDateFormat = Value
        End Set
    End Property
    '=========================================================================================
    <System.ComponentModel.Browsable(False), _
           System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property DateFormat() As DateTimeFormatEnum

        Get
            Return MyBase.DateFormat
        End Get
        Set(ByVal Value As DateTimeFormatEnum)
            MyBase.DateFormat = Value
        End Set
    End Property
    '=========================================================================================
    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property DisplayCalendarButton() As DisplayCalendarDropDownButtonEnum
        Get
            Return MyBase.DisplayCalendarButton
        End Get
        Set(ByVal Value As DisplayCalendarDropDownButtonEnum)
            MyBase.DisplayCalendarButton = Value
        End Set
    End Property
    '========================================================================================= 
    <System.ComponentModel.Browsable(False), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows Property TextStyle() As TextStyleEnum

        Get
            Return MyBase.TextStyle
        End Get
        Set(ByVal Value As TextStyleEnum)
            MyBase.TextStyle = Value
        End Set
    End Property  '==================================================================================
End Class
