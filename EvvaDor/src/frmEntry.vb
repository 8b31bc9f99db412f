' A form for editing lookup lists that, depending on the mode passed to its constructor, works on
' one of six two-column tables (ID and NameA). The constructor stores the mode and then calls
' InitializeOnNew. That sets the captions, builds the select statement for the matching table and
' picks the singular and plural words used in messages. While rows are edited, the dbMain control
' raises BeforeUpdateRow, where an empty name cancels the save. It also raises
' DataExceptionOccured, where the exception text chooses between a duplicate-name message and an
' in-use delete message.
Option Strict On
Option Explicit On 

Imports SharedLibrary
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared

Partial Public Class frmEntry

    Public Sub New(ByVal pOpenMode As OpenModesEnum)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        gOpenMode = pOpenMode
        ' InitializeOnNew and its helpers all branch on gOpenMode, so the mode must be assigned
        ' before this call.
        InitializeOnNew()

    End Sub

    ''' <summary>
    ''' Each member picks a table, the captions and the message keywords. Values start at zero, so
    ''' an unassigned gOpenMode reads as Nationalities.
    ''' </summary>
    Enum OpenModesEnum
        Nationalities
        BuildingState
        BuildingSite
        BuildingUsage
        Employees
        IDType
    End Enum

    Private gNationalitiesView As DataView
    Private gSelectedRows() As Integer
    Private gOpenMode As OpenModesEnum
    ''' <summary>
    ''' The singular keyword for the current mode, inserted into the validation, duplicate-name and
    ''' delete messages.
    ''' </summary>
    Private gSingleKeyword As String
    Private gPluralKeyword As String

    Private Sub InitializeOnNew()
        InitializeLayoutByOpenMode()
        InitializeQueryStatment()

        ' Each case stores one wording pair for the singular keyword and one for the plural.
        Select Case gOpenMode
            Case OpenModesEnum.BuildingSite
                gSingleKeyword = SwitchStrings("موقع", "site")
                gPluralKeyword = SwitchStrings("مواقع", "sites")
            Case OpenModesEnum.BuildingState
                gSingleKeyword = SwitchStrings("حالة", "state")
                gPluralKeyword = SwitchStrings("حالات", "states")
            Case OpenModesEnum.Nationalities
                gSingleKeyword = SwitchStrings("جنسية", "nationality")
                gPluralKeyword = SwitchStrings("جنسيات", "nationalites")
            Case OpenModesEnum.BuildingUsage
                gSingleKeyword = SwitchStrings("غرض الاستعمال", "Usage")
                gPluralKeyword = SwitchStrings("أغراض الاستعمال", "Usages")
            Case OpenModesEnum.Employees
                gSingleKeyword = SwitchStrings("الموظف", "employee")
                gPluralKeyword = SwitchStrings("الموظفون", "employees")
            Case OpenModesEnum.IDType
                gSingleKeyword = SwitchStrings("نوع البطاقة", "ID type")
                gPluralKeyword = SwitchStrings("أنواع البطاقات", "ID types")
        End Select
    End Sub

    Private Sub InitializeLayoutByOpenMode()
        Select Case gOpenMode
            Case OpenModesEnum.Nationalities
                Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الجنسيات", "Nationalities")
                Me.lblMain.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الجنسية", "Nationality")

            Case OpenModesEnum.BuildingSite
                Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("مواقع الأبنية", "Sites")
                Me.lblMain.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الموقع", "Site")

            Case OpenModesEnum.BuildingState
                Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("حالات البناء", "States")
                Me.lblMain.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الحالة", "State")

            Case OpenModesEnum.BuildingUsage
                Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("غرض استعمال العقار", "Realty Usage")
                Me.lblMain.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("غرض الاستعمال", "Usage")

            Case OpenModesEnum.Employees
                Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("الموظفون", "Empoyees")
                Me.lblMain.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اسم الموظف", "Employee name")

            Case OpenModesEnum.IDType
                Me.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("أنواع بطاقة التعريف", "ID Types")
                Me.lblMain.Caption = New SharedLibrary.SharedLibraryShared.DualStrings("اسم البطاقة", "ID type")

        End Select
    End Sub

    ''' <summary>
    ''' Every enum member has a case here, so TableName is always set before the statement is built.
    ''' </summary>
    Private Sub InitializeQueryStatment()
        Dim TableName As String
        Select Case gOpenMode
            Case OpenModesEnum.Nationalities : TableName = "RCON0NAT"
            Case OpenModesEnum.BuildingState : TableName = "RCON0BST"
            Case OpenModesEnum.BuildingSite : TableName = "RCON0SIT"
            Case OpenModesEnum.BuildingUsage : TableName = "RCON0USE"
            Case OpenModesEnum.Employees : TableName = "RCON0EMP"
            Case OpenModesEnum.IDType : TableName = "RCON0IDT"
        End Select

        ' For example, IDType gives "SELECT ID, NameA FROM RCON0IDT ORDER BY NameA", so the list
        ' shows only ID and name, sorted by name.
        Me.dbMain.SelectStatment = "SELECT ID, NameA FROM " & TableName & " ORDER BY NameA"
    End Sub

    Private Sub ShowDeleteErrorMessage()
        Dim MessagePrefix As String

        ' The prefix ends with the keyword and a space. For example, in BuildingSite mode the
        ' English text is "You cannot delete the site ".
        MessagePrefix = SwitchStrings("لا يمكن حذف ال", "You cannot delete the ") & gSingleKeyword & " "

        ' Only Nationalities, BuildingState and BuildingSite have a message here. In the other
        ' modes this method shows nothing.
        Select Case gOpenMode
            Case OpenModesEnum.Nationalities
                MsgBoxEx(MessagePrefix & SwitchStrings(" لأن هناك عملاء أو مالكين يحملونها", " because one or more agents/landlords carry it"), MsgBoxStyle.Exclamation)
            Case OpenModesEnum.BuildingState, OpenModesEnum.BuildingSite
                ' In BuildingState mode one extra character is added to the first string of the
                ' last pair. In BuildingSite mode an empty string is added, so both parts end up
                ' as empty strings.
                MsgBoxEx(MessagePrefix & SwitchStrings("لأن هناك بناء أو أكثر يستخدمه", "because it is used by one or more buildings") & SwitchStrings(CStr(IIf(gOpenMode = OpenModesEnum.BuildingState, "ا", "")), ""), MsgBoxStyle.Exclamation)
        End Select
    End Sub

    Private Sub ShowDuplicateNameErrorMessage()
        MsgBoxEx(SwitchStrings("هناك", "One or more") & " " & gSingleKeyword & " " & SwitchStrings("بهذا الاسم", "already have this name"), MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' Returns True unless the text box is empty. When it is empty, the method prompts for the
    ''' keyword, returns focus to the box and returns False. If an exception is caught after the
    ''' first assignment, the result stays True.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Try
            ValidateEntries = True
            If Me.txtMain.Text = "" Then
                MsgBoxEx(SwitchStrings("أدخل ال", "Please enter the ") & gSingleKeyword, MsgBoxStyle.Exclamation)
                Me.txtMain.Focus()
                ValidateEntries = False
                Exit Function
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Sub dbMain_BeforeUpdateRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbMain.BeforeUpdateRow
        ' Negating the validation result means an empty name stops the row from being saved.
        Cancel = Not ValidateEntries()
    End Sub

    Private Sub dbMain_DataExceptionOccured(ByVal DataException As System.Exception, ByVal DataOperation As SharedLibrary.SharedLibraryData.DataOperationsEnum, ByRef ShowDefaultMessage As Boolean) Handles dbMain.DataExceptionOccured
        ' The choice rests on case-sensitive substring matches in the exception message.
        ' "duplicate" is tested first, so a message containing both words gets the duplicate-name
        ' text. A message containing neither word shows nothing here, and ShowDefaultMessage is
        ' left as it was received.
        If DataException.Message.IndexOf("duplicate") <> -1 Then
            ShowDuplicateNameErrorMessage()
        ElseIf DataException.Message.IndexOf("delete") <> -1 Then
            ShowDeleteErrorMessage()
        End If
    End Sub
End Class
