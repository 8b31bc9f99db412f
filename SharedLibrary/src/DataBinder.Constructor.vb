' Part of a Windows Forms user control that keeps its default settings in private fields, builds
' itself by running the designer setup and then its own initializer, and releases designer
' components when disposed.
Imports System.ComponentModel
Imports SharedLibraryData.CustomTypeConverter
Imports SharedLibrary.SharedFunctions
Imports SharedLibrary.PublicConstants
Imports SharedLibraryData
Imports SharedLibrary.ControlsCollection

Partial Public Class DataBinder
    Inherits System.Windows.Forms.UserControl

    Public Event AfterDeleteRow As AfterDeleteRowEventHandler

    'Required by the Windows Form Designer

    Private gIsAdditionAllowed As Boolean = True
    Private gIsDeletionAllowed As Boolean = True
    Private gIsUpdatingAllowed As Boolean = True

    ''' <summary>
    ''' In Visual Basic the number is the upper bound, so this array holds ten buttons, indexed 0
    ''' through 9.
    ''' </summary>
    Private gButtons(9) As Button

    Private gRelatedControls As New Collection
    Private gRelatedDataGrids As New Collection
    Private gRelatedDataGridBinders As New Collection

    Private gIsInstantCommit As Boolean = True

    Private gAutoFill As AutoFillEnum = AutoFillEnum.OnInitialize

    Private gIndexColumnDataType As DataTypeConvertionEnum = DataTypeConvertionEnum.tcInt
    Private gKeyColumnDataType As DataTypeConvertionEnum = DataTypeConvertionEnum.tcGUID
    Private gIndexOrder As IndexOrderEnum = IndexOrderEnum.Ascending

    Private gIsConvertIndexColumn As Boolean = True
    Private gEnableTimerAgain As Boolean = True

    Private gIsUndoAllAllowed As Boolean = True

    Private gAutoValidation As Boolean = True
    Private gDisplayErrorIcon As Boolean = True

    Private gIsContiniousNavigatingAllowed As Boolean = True
    Private gPreNavigatingDownDelay As Integer = 500
    Private gInterNavigatingDelay As Integer = 250

    Private gAutoInitialize As Boolean = True

    Private gDislpayCloseMessage As Boolean = True
    Private gPerformCloseActions As Boolean = True

    Private gDisplaySearch As Boolean = True

    ''' <summary>
    ''' By the same upper-bound rule this holds eight panels (0 to 7), and the separator array below
    ''' holds four labels (0 to 3).
    ''' </summary>
    Private gPanels(7) As Panel
    Private gSeparators(3) As Label

    Private gNewRowColor As Color = Color.LightSteelBlue
    Private gUpdatedRowColor As Color = Color.Beige

    ''' <summary>
    ''' A public field, not a property, so callers set it directly with no change logic; it starts
    ''' enabled.
    ''' </summary>
    Public ChangeColorByState As Boolean = True

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so the designer-created controls already exist when it
        ' executes.
        Initializer()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose; the base call below runs in both
        ' cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class 'End of Class DataBinder
