' Rich text box that switches to the RICHEDIT50W window class when msftedit.dll loads. It adds
' page measuring, printing, an RTF save and a replace-all. MeasureText and Print share PrintCore,
' which converts page and margin rectangles from hundredths of an inch to twips. PrintCore then
' sends EM_FORMATRANGE for the whole text to the caller's device context. ClearPrintCach belongs
' after a print job so the control drops its formatting cache.
Option Explicit On
Option Strict On

Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports SharedLibrary.SharedLibraryShared

Public Class MRRichTextBox
    Inherits RichTextBox
    '===========================================================
    Private gModuleHandle As IntPtr
    '===========================================================

    Private Declare Function LoadLibrary Lib "kernel32" _
        Alias "LoadLibraryA" (ByVal lpLibFileName As String) As IntPtr

    Private Declare Function CreateWindowEx Lib "user32" _
        Alias "CreateWindowExA" (ByVal dwExStyle As Integer, _
        ByVal lpClassName As String, ByVal lpWindowName As String, _
        ByVal dwStyle As Integer, ByVal x As Integer, ByVal y As Integer, _
        ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hWndParent As Integer, _
        ByVal hMenu As Integer, ByVal hInstance As Integer, _
        ByVal lpParam As Integer) As IntPtr

    Private Structure FORMATRANGE
        Friend hdc As IntPtr
        Friend hdcTarget As IntPtr
        Friend rc As RECT
        Friend rcPage As RECT
        Friend chrg As CHARRANGE
    End Structure

    Private Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    Private Structure CHARRANGE
        Friend cpMin As Integer      'First character of range (0 for start of doc)
        Friend cpMax As Integer      'Last character of range (-1 for end of doc)
    End Structure

    Private Declare Function SendMessage Lib "user32" _
        Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal msg As Integer, _
        ByVal wParam As Integer, ByRef lParam As FORMATRANGE) As Integer

    Private Declare Function SendMessage Lib "user32" _
         Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal msg As Integer, _
        ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Private Const cRichEdit4ClassName As String = "RICHEDIT50W"
    Private Const cRichEdit4LibraryName As String = "msftedit.dll"
    Private Const WM_USER As Integer = 1024

    Private Const EM_FORMATRANGE As Integer = WM_USER + 57

    '===========================================================

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' The library is loaded once per control and its handle is cached. A failed load
            ' returns a zero handle, which keeps the base class name and causes another try on the
            ' next read. A missing kernel32 throws instead of returning zero, and ErrorMessage
            ' reports it.
            If gModuleHandle = IntPtr.Zero Then
                Try
                    gModuleHandle = LoadLibrary(cRichEdit4LibraryName)
                Catch ex As Exception
                    ErrorMessage(ex)
                End Try
            End If

            Dim lParams As CreateParams = MyBase.CreateParams

            If gModuleHandle <> IntPtr.Zero Then
                lParams.ClassName = cRichEdit4ClassName
            End If

            Return lParams
        End Get
    End Property

    '===========================================================

    Private Function HundredthInchToTwips(ByVal pValue As Integer) As Integer

        ' An inch is 1440 twips, so a hundredth of an inch is 14.4 twips. For example, 850 (8.5
        ' inches) becomes 12240, and because CInt rounds, 1 becomes 14.
        Return CInt(pValue * 14.4)

    End Function

    Private Function TwipsToHundredthInch(ByVal pValue As Integer) As Integer

        ' This reverses the conversion above: 12240 twips become 850, and 14 comes back as 1
        ' because 14 / 14.4 rounds up.
        Return CInt(pValue / 14.4)

    End Function

    '===========================================================
    Public Function MeasureText(ByVal phDC As IntPtr, ByVal pPageBounds As Rectangle, ByVal pMarginBounds As Rectangle) As Rectangle

        Return PrintCore(phDC, pPageBounds, pMarginBounds, True)

    End Function

    Public Sub ClearPrintCach()
        ' A null FORMATRANGE pointer makes the control release the formatting data it cached while
        ' printing.
        SendMessage(Me.Handle, EM_FORMATRANGE, 0, 0)
    End Sub

    '============================================================
    '============================================================
    Public Sub Print(ByVal phDC As IntPtr, ByVal pPageBounds As Rectangle, ByVal pMarginBounds As Rectangle)

        PrintCore(phDC, pPageBounds, pMarginBounds, False)

    End Sub

    '=============================================================
    '============================================================
    Private Function PrintCore(ByVal phDC As IntPtr, _
                        ByVal pPageBounds As Rectangle, _
                        ByVal pMarginBounds As Rectangle, _
                        ByVal pMeasureOnly As Boolean) As Rectangle

        Dim lPageBounds As RECT
        Dim lMarginBounds As RECT

        lPageBounds.Left = HundredthInchToTwips(pPageBounds.Left)
        lPageBounds.Top = HundredthInchToTwips(pPageBounds.Top)
        lPageBounds.Right = HundredthInchToTwips(pPageBounds.Right)
        lPageBounds.Bottom = HundredthInchToTwips(pPageBounds.Bottom)

        lMarginBounds.Left = HundredthInchToTwips(pMarginBounds.Left)
        lMarginBounds.Top = HundredthInchToTwips(pMarginBounds.Top)
        lMarginBounds.Right = HundredthInchToTwips(pMarginBounds.Right)
        lMarginBounds.Bottom = HundredthInchToTwips(pMarginBounds.Bottom)

        ' Set up the print chrg
        Dim lCharRange As New CHARRANGE
        'starts at 0
        lCharRange.cpMin = 0
        lCharRange.cpMax = -1 'to the end of the doc

        ' Set up the FORMATRANGE structure
        Dim lFormatRange As New FORMATRANGE
        lFormatRange.hdc = phDC     'device context for rich edit to use for formatting
        lFormatRange.hdcTarget = phDC 'target device context for rich edit to use for rendering
        lFormatRange.rc = lMarginBounds  'region to draw in
        lFormatRange.rcPage = lPageBounds  'entire page
        lFormatRange.chrg = lCharRange 'Start and end of text to print

        ' CInt(True) is -1 in VB, so printing sends wParam -1 (render) and measuring sends 0
        ' (measure only). The structure is passed ByRef, so rc comes back as the control left it.
        ' The character index the call returns is not used.
        SendMessage(Me.Handle, EM_FORMATRANGE, CInt(Not pMeasureOnly), lFormatRange)

        ' In print mode the function falls through and returns an empty Rectangle, which Print
        ' ignores.
        If pMeasureOnly Then
            Dim lRect As New Rectangle
            lRect.X = TwipsToHundredthInch(lFormatRange.rc.Left)
            lRect.Y = TwipsToHundredthInch(lFormatRange.rc.Top)
            lRect.Width = TwipsToHundredthInch(lFormatRange.rc.Right - lFormatRange.rc.Left)
            lRect.Height = TwipsToHundredthInch(lFormatRange.rc.Bottom - lFormatRange.rc.Top)

            Return lRect
        End If
    End Function

    ''' <summary>
    ''' Writes the text as RTF, as .NET's SaveFile(path) does. Mono's SaveFile(path) writes plain
    ''' text, and its RTF writes each Arabic letter as \'6xx, which RTF readers do not take; here
    ''' those letters are written as \uN? instead.
    ''' </summary>
    Public Overloads Sub SaveFile(ByVal pPath As String)
        IO.File.WriteAllText(pPath, System.Text.RegularExpressions.Regex.Replace(Me.Rtf, "\\'(6[0-9A-F]{2})", Function(m) "\u" & Convert.ToInt32(m.Groups(1).Value, 16) & "?"), System.Text.Encoding.ASCII)
    End Sub

    '==========================================================
    '==========================================================
    Public Function ReplaceText(ByVal pSearchFor As String, ByVal pReplaceBy As String) As Boolean
        Dim lIndex As Integer

        Try
            With Me
                ' Find uses no MatchCase flag, so matches ignore letter case. A result of -1 ends
                ' the loop, including when the text has no match at all.
                lIndex = .Find(pSearchFor)
                While lIndex <> -1
                    .Select(lIndex, Len(pSearchFor))
                    ' Nothing becomes an empty string so that Len and SelectedText get a real
                    ' value. VB's = also treats an empty string as equal to Nothing.
                    If pReplaceBy = Nothing Then
                        pReplaceBy = ""
                    End If
                    .SelectedText = pReplaceBy
                    ' The next search starts after the inserted text, so a replacement that
                    ' contains the search word is not matched again. For example, replacing "ab"
                    ' at 3 with "xab" resumes at 6.
                    lIndex = lIndex + Len(pReplaceBy)
                    ' No whole-word option: Mono's search never matches a "<Name>" token with it.
                    lIndex = .Find(pSearchFor, lIndex, RichTextBoxFinds.None)
                End While
            End With

        Catch Ex As Exception
            ' Any error is reported through ErrorMessage and the loop stops where it failed.
            ' Replacements already made stay in place.
            ErrorMessage(Ex, True)
        End Try

    End Function
End Class
