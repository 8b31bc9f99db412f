' Holds application-wide shared settings: a debug flag, the UI language flag with its change
' event, the application title, a design-time flag and the Arabic and Latin keyboard input
' languages. Initialize is the startup entry point: it clears DesignTime, applies the language,
' debug flag and title, picks the input languages and hooks Application.ThreadException so
' unhandled UI-thread exceptions go to SharedLibraryShared.ErrorMessage. InitializeInputLanguage
' reads IsArabic, so it must run after IsArabic is set, as Initialize does.
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports OleDb
Imports OleDb.OleDbType
Imports System.Data.ConnectionState
Imports System.Threading

Public Class SLConstants

    Public Shared DebugMode As Boolean = False

    ' Languages
    Private Shared gIsArabic As Boolean = True
    Public Shared Event IsArabicChanged()
    Public Shared Property IsArabic() As Boolean
        Get
            Return gIsArabic
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning the current value returns early, so IsArabicChanged fires only on a real
            ' change.
            If gIsArabic = Value Then Return
            gIsArabic = Value
            RaiseEvent IsArabicChanged()
        End Set
    End Property
    Public Shared ApplicationTitle As SharedLibraryShared.DualStrings

#Region " Application-Wide default values "

    ' Value holds whether or not the UI should be displayed in Arabic
    Public Const DefaultIsArabic As Boolean = True
    ''' <summary>
    ''' Stays True until Initialize runs, so any code running before startup, such as the designer,
    ''' sees True.
    ''' </summary>
    Public Shared DesignTime As Boolean = True


#End Region

#Region " initializing function "

    Public Shared Sub Initialize(ByVal pIsArabic As Boolean, ByVal pDebugMode As Boolean, ByVal pApplicationTitle As SharedLibraryShared.DualStrings)
        Try
            DesignTime = False
            ' Goes through the property, so IsArabicChanged fires here only if pIsArabic differs
            ' from the current value, which starts as True.
            IsArabic = pIsArabic
            DebugMode = pDebugMode
            ApplicationTitle = pApplicationTitle
            InitializeInputLanguage()
            ' A handler is added on each call, so calling Initialize twice would report each
            ' UI-thread exception twice.
            AddHandler Application.ThreadException, AddressOf ApplicationThreadExceptionEventHandler
        Catch e As Exception
            SharedLibraryShared.ErrorMessage(e, True)
        End Try
    End Sub

    Private Shared Sub ApplicationThreadExceptionEventHandler(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        SharedLibraryShared.ErrorMessage(e.Exception, True)
    End Sub

#End Region

#Region " Input Language "

    Friend Shared InputLanguage As InputLanguage
    Friend Shared ArabicInputLanguage As InputLanguage
    Friend Shared LatinInputLanguage As InputLanguage

    Friend Shared Sub InitializeInputLanguage()
        Try
            Dim lCount As Integer = InputLanguage.InstalledInputLanguages.Count
            Dim lCounter As Integer
            For lCounter = 0 To lCount - 1
                ' A layout name starting with "Ar" counts as Arabic and any other as Latin. With
                ' several of one kind, the last in the list wins, and a kind with none installed
                ' leaves its field Nothing. A name shorter than two characters makes Substring
                ' throw, which the Catch reports.
                If InputLanguage.InstalledInputLanguages.Item(lCounter).LayoutName.Substring(0, 2) = "Ar" Then
                    ArabicInputLanguage = InputLanguage.InstalledInputLanguages.Item(lCounter)
                Else
                    LatinInputLanguage = InputLanguage.InstalledInputLanguages.Item(lCounter)
                End If
            Next
            ' Only records the choice in the InputLanguage field; nothing here makes it the active
            ' input language.
            If (IsArabic) Then
                InputLanguage = ArabicInputLanguage
            Else
                InputLanguage = LatinInputLanguage
            End If
        Catch e As Exception
            SharedLibraryShared.ErrorMessage(e, True)
        End Try
    End Sub


#End Region

End Class
