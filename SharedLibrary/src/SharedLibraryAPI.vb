' A single module collects Win32 message, style and flag constants, Declare entry points into
' user32, gdi32, shell32, shlwapi, kernel32 and ole32, and the structures those calls fill or
' read, so the rest of the program can call them without its own declarations. Text-taking calls
' alias the ANSI "A" exports, and every window, DC, icon and memory handle is typed as a 32-bit
' Integer. The constants are meant to be passed as the msg, nIndex, flags or resource-ID arguments
' of the declarations further down, and the structures as their ByRef arguments.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

Public Module SharedLibraryAPI

   ''' <summary>
   ''' Combo box messages, sent through SendMessage to the combo's handle; CB_SETITEMDATA takes the
   ''' index that CB_ADDSTRING returned.
   ''' </summary>
   Public Const CB_ADDSTRING As Integer = 323
   Public Const CB_SETITEMDATA As Integer = 337
   Public Const CB_SHOWDROPDOWN As Integer = 335

   ''' <summary>
   ''' WM_GETTEXTLENGTH gives the length to allocate before WM_GETTEXT copies the text into a buffer
   ''' passed through the String overload of SendMessage.
   ''' </summary>
   Public Const WM_GETTEXT As Integer = 13
   Public Const WM_GETTEXTLENGTH As Integer = 14
   Public Const WM_SETTEXT As Integer = 12

   ''' <summary>
   ''' WM_KEYDOWN/UP carry a virtual-key code in wParam, and WM_CHAR carries the translated
   ''' character.
   ''' </summary>
   Public Const WM_KeyDown As Integer = 256
   Public Const WM_KEYUP As Integer = 257
   Public Const WM_CHAR As Integer = 258
   Public Const WM_LBUTTONDBLCLK As Integer = 515
   Public Const WM_LBUTTONDOWN As Integer = 513
   Public Const WM_HSCROLL As Integer = 276
   Public Const WM_USER As Integer = 1024
   Public Const WM_SYSCOMMAND As Integer = 274
   ''' <summary>
   ''' SC_CLOSE goes in the wParam of WM_SYSCOMMAND, which asks a window to close as if its system
   ''' menu Close were chosen.
   ''' </summary>
   Public Const SC_CLOSE As Integer = 61536
   ''' <summary>
   ''' The &amp; suffix makes the literal a Long; Option Strict still accepts it because a constant
   ''' in Integer range narrows implicitly.
   ''' </summary>
   Public Const WM_CAPTURECHANGED As Integer = 533&
   Public Const WM_CREATE As Integer = 1

   ''' <summary>
   ''' WM_SETREDRAW with wParam 0 stops a control repainting until it is sent again with a nonzero
   ''' wParam.
   ''' </summary>
   Public Const WM_SETREDRAW As Integer = 11
   ''' <summary>
   ''' Stock icon IDs for the Integer overload of LoadIcon, called with hInstance 0 to load the
   ''' system icon.
   ''' </summary>
   Public Const IDI_ERROR As Integer = 32513
   Public Const IDI_EXCLAMATION As Integer = 32515
   Public Const IDI_QUESTION As Integer = 32514
   Public Const IDI_INFORMATION As Integer = 32516
   ''' <summary>
   ''' Flags are combined with Or into BrowseInfo.ulFlags before SHBrowseForFolder is called.
   ''' </summary>
   Public Const BIF_RETURNONLYFSDIRS As Integer = &H1
   Public Const BIF_DONTGOBELOWDOMAIN As Integer = &H2
   Public Const BIF_EDITBOX As Integer = &H10
   Public Const BIF_VALIDATE As Integer = &H20
   Public Const BIF_NEWDIALOGSTYLE As Integer = &H40
   ''' <summary>
   ''' Buffer size for paths, for example a String of 260 characters handed to SHGetPathFromIDList.
   ''' </summary>
   Public Const MAX_PATH As Integer = 260
   Public Const KEYEVENTF_KEYUP As Integer = &H2

   ''' <summary>
   ''' Negative indexes for SetClassLong, which changes the cursor or icon of the whole window class
   ''' rather than one window.
   ''' </summary>
   Public Const GCL_HCURSOR As Integer = -12
   Public Const GCL_HICON As Integer = -14

   Public Const EM_SETRECT As Integer = &HB3
   Public Const EM_SETMARGINS As Integer = &HD3
   Public Const EM_GETMARGINS As Integer = &HD4
   Public Const EM_GETTEXTEX As Integer = &H45E
   Public Const EM_GETTEXTLENGTHEX As Integer = &H45F

   Public Const EC_LEFTMARGIN As Integer = &H1
   Public Const EC_RIGHTMARGIN As Integer = &H2
   ''' <summary>
   ''' For EM_SETMARGINS, EC_USEFONTINFO in the low word asks the edit control to take its margins
   ''' from the current font.
   ''' </summary>
   Public Const EC_USEFONTINFO As Integer = &HFFFF


   ''' <summary>
   ''' The S suffix makes these Short literals, which widen to Integer without loss; combined flags
   ''' go in the wFlags of SetWindowPos, so SWP_NOSIZE Or SWP_NOMOVE changes only the z-order or
   ''' visibility.
   ''' </summary>
   Public Const SWP_NOSIZE As Integer = &H1S
   Public Const SWP_NOMOVE As Integer = &H2S
   Public Const SWP_SHOWWINDOW As Integer = &H40
   Public Const SWP_NOACTIVATE As Integer = &H10S
   ''' <summary>
   ''' Special hWndInsertAfter values for SetWindowPos, not real window handles.
   ''' </summary>
   Public Const HWND_TOPMOST As Integer = -1
   Public Const HWND_BOTTOM As Integer = 1
   ''' <summary>
   ''' Negative indexes for GetWindowLong and SetWindowLong; SetWindowLong with GWL_WNDPROC returns
   ''' the previous window procedure, which must be kept so CallWindowProc can forward unhandled
   ''' messages to it.
   ''' </summary>
   Public Const GWL_STYLE As Integer = -16
   Public Const GWL_WNDPROC As Integer = (-4)
   ''' <summary>
   ''' The top bit of the style word, written as the negative Integer -2147483648 because
   ''' &amp;H80000000 does not fit a signed Integer.
   ''' </summary>
   Public Const WS_POPUP As Integer = -2147483648
   Public Const WS_VISIBLE As Integer = &H10000000
   Public Const WS_THICKFRAME As Integer = &H40000
   Public Const WS_CHILD As Integer = &H40000000
   Public Const WS_BORDER As Integer = &H800000
   Public Const GWL_EXSTYLE As Integer = (-20)
   Public Const WS_EX_CLIENTEDGE As Integer = &H200
   Public Const WS_EX_STATICEDGE As Integer = &H20000
   Public Const WS_EX_RTL As Integer = &H400000
   Public Const SS_ICON As Integer = &H3
   Public Const SS_RIGHT As Integer = &H2
   Public Const SS_RIGHTJUST As Integer = &H400
   Public Const WM_GETMINMAXINFO As Integer = &H24

   Public Const SW_MAXIMIZE As Integer = 3
   Public Const VK_SPACE As Integer = 32
   Public Const ERROR_FILE_NOT_FOUND As Integer = 2
   Public Const ERROR_PATH_NOT_FOUND As Integer = 3

   ''' <summary>
   ''' DrawText with DT_CALCRECT measures the text and widens or heightens the RECT without drawing;
   ''' with DT_WORDBREAK it keeps the width and returns the needed height.
   ''' </summary>
   Public Const DT_CALCRECT As Integer = &H400
   Public Const DT_WORDBREAK As Integer = &H10

   Public Const LR_LOADFROMFILE As Integer = &H10
   ''' <summary>
   ''' FindWindow returns 0 when no top-level window matches; passing Nothing for either string
   ''' matches any value.
   ''' </summary>
   Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
   Public Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" (ByVal hParentWnd As Integer, ByVal hNextToWnd As Integer, ByVal lpszClassName As String, ByVal lpsWindowText As String) As Integer
   ''' <summary>
   ''' GetWindowText writes into the String the caller passes, so that String must already hold at
   ''' least cMaxLength characters, usually GetWindowTextLength plus one for the terminator.
   ''' </summary>
   Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cMaxLength As Integer) As Integer
   Public Declare Function GetWindowTextLength Lib "user32" Alias "GetWindowTextLengthA" (ByVal hwnd As Integer) As Integer
   Public Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer) As Integer
   Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
   Public Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As RECT) As Integer
   Public Declare Function MoveWindow Lib "user32" (ByVal hwnd As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Integer) As Integer
   Public Declare Function SetParent Lib "user32" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer
   Public Declare Function SetClassLong Lib "user32" Alias "SetClassLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
   Public Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
   Public Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String) As Integer
   ''' <summary>
   ''' Forwards a message to the window procedure saved from SetWindowLong with GWL_WNDPROC.
   ''' </summary>
   Public Declare Function CallWindowProc Lib "user32" Alias "CallWindowProcA" (ByVal lpPrevWndFunc As Integer, ByVal hwnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
   Public Declare Function LockWindowUpdate Lib "user32" (ByVal hwndLock As Integer) As Integer
   Public Declare Function SetCapture Lib "user32" (ByVal hwnd As Integer) As Integer
   Public Declare Function GetDesktopWindow Lib "user32" () As Integer
   Public Declare Function IsWindowVisible Lib "user32" (ByVal hwnd As Integer) As Integer
   ''' <summary>
   ''' SendMessage overloads all bind to SendMessageA and differ only in how lParam or wParam is
   ''' marshaled; VB picks one by the static type of the argument, so a RECT variable is passed by
   ''' address and a String as an ANSI buffer.
   ''' </summary>
   Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
   Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As DWORD) As Integer
   Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As DWORD, ByRef lParam As Integer) As Integer
   ''' <summary>
   ''' A separate name is needed because this signature is identical to the first SendMessage
   ''' overload.
   ''' </summary>
   Public Declare Function SendMessageByval Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
   ''' <summary>
   ''' Same export with the result typed as DWORD, so a packed return value can be read without a
   ''' conversion.
   ''' </summary>
   Public Declare Function SendMessageByvalrDWORD Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As DWORD
   Public Declare Function SendMessageByval Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As DWORD) As Integer
   ''' <summary>
   ''' ByRef structure overloads give the window the structure's address, and it may fill the
   ''' structure in place, as EM_GETRECT does with a RECT.
   ''' </summary>
   Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As RECT) As Integer
   Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As SCROLLINFO) As Integer
   Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As SCROLLBARINFO) As Integer
   Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer
   ''' <summary>
   ''' PostMessage queues the message and returns at once, without waiting for the window to handle
   ''' it.
   ''' </summary>
   Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
   Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As SCROLLINFO) As Integer
   Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As DWORD) As Integer
   ''' <summary>
   ''' Both convert a POINTAPI in place between the window's client coordinates and screen
   ''' coordinates.
   ''' </summary>
   Public Declare Function ClientToScreen Lib "user32" (ByVal hwnd As Integer, ByRef lpPoint As POINTAPI) As Integer
   Public Declare Function ScreenToClient Lib "user32" (ByVal hwnd As Integer, ByRef lpPoint As POINTAPI) As Integer
   Public Declare Function GetScrollPos Lib "user32" (ByVal hwnd As Integer, ByVal nBar As Integer) As Integer
   Public Declare Function PtInRect Lib "user32" (ByRef lpRect As RECT, ByVal x As Integer, ByVal y As Integer) As Integer
   Public Declare Function GetCursorPos Lib "user32" (ByRef lpPoint As POINTAPI) As Integer
   Public Declare Function LoadIcon Lib "user32" Alias "LoadIconA" (ByVal hInstance As Integer, ByVal lpIconName As String) As Integer
   Public Declare Function LoadIcon Lib "user32" Alias "LoadIconA" (ByVal hInstance As Integer, ByVal lpIconID As Integer) As Integer
   Public Declare Function DestroyIcon Lib "user32" (ByVal hIcon As Integer) As Integer
   Public Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer
   ''' <summary>
   ''' SetRect fills all four RECT fields in one call.
   ''' </summary>
   Public Declare Function SetRect Lib "user32" (ByRef lpRect As RECT, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer) As Integer
   Public Declare Function DrawText Lib "user32" Alias "DrawTextA" (ByVal hdc As Integer, ByVal lpStr As String, ByVal nCount As Integer, ByRef lpRect As RECT, ByVal wFormat As Integer) As Integer
   Public Declare Function LoadImage Lib "user32" Alias "LoadImageA" (ByVal hInst As Integer, ByVal lpsz As String, ByVal nImageType As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal nLoadFrom As Integer) As Integer
   Public Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer
   Public Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
   Public Declare Function SelectObject Lib "gdi32" (ByVal hdc As Integer, ByVal hObject As Integer) As Integer
   Public Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hdc As Integer) As Integer
   ''' <summary>
   ''' nCount should be the byte size of the structure passed, for example Marshal.SizeOf of it, so
   ''' GDI knows how much it may write.
   ''' </summary>
   Public Declare Function GetObjectInfo Lib "gdi32" Alias "GetObjectA" (ByVal hObject As Integer, ByVal nCount As Integer, ByRef lpObject As BITMAPINFO) As Integer

   '----- get object stuff.
   Public Structure BITMAPINFO
      Dim bmType As Integer
      Dim bmWidth As Integer
      Dim bmHeight As Integer
      Dim bmWidthBytes As Integer
      Dim bmPlanes As Short
      Dim bmBitsPixel As Short
      Dim bmBits As Integer
   End Structure

   ''' <summary>
   ''' Filled through the lParam of WM_GETMINMAXINFO; changing ptMinTrackSize or ptMaxTrackSize
   ''' limits how far the window can be resized.
   ''' </summary>
   Public Structure MINMAXINFO
      Dim ptReserved As POINTAPI
      Dim ptMaxSize As POINTAPI
      Dim ptMaxPosition As POINTAPI
      Dim ptMinTrackSize As POINTAPI
      Dim ptMaxTrackSize As POINTAPI
   End Structure

   Public Structure RECT
      Dim Left As Integer
      Dim Top As Integer
      Dim Right As Integer
      Dim Bottom As Integer
   End Structure

   Public Structure POINTAPI
      Dim x As Integer
      Dim y As Integer
   End Structure

   ''' <summary>
   ''' cbSize must be set to the structure's byte size before the structure is passed.
   ''' </summary>
   Public Structure SCROLLBARINFO
      Dim cbSize As Integer
      Dim rcScrollBar As RECT
      Dim dxyLineButton As Integer
      Dim xyThumbTop As Integer
      Dim xyThumbBottom As Integer
      Dim reserved As Integer
      Dim rgSBState As Integer
      Dim rgTopOrRightArrowState As Integer
      Dim rgPgeUpOrRightState As Integer
      Dim rgThumbState As Integer
      Dim rgPageDownOrLeftState As Integer
      Dim rgBottomOrLeftArrowState As Integer
   End Structure

   ''' <summary>
   ''' cbSize must be set, and fMask selects which of the remaining fields are read or written.
   ''' </summary>
   Public Structure SCROLLINFO
      Dim cbSize As Integer
      Dim fMask As Integer
      Dim nMin As Integer
      Dim nMax As Integer
      Dim nPage As Integer
      Dim nPos As Integer
      Dim nTrackPos As Integer
   End Structure
   Public Declare Function DrawMenuBar Lib "user32" (ByVal hwnd As Integer) As Integer
   Public Declare Function AnyPopup Lib "user32" () As Integer

   ' Declarations
   Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" ( _
        ByVal hwnd As Integer, _
    ByVal lpOperation As String, _
        ByVal lpFile As String, _
        ByVal lpParameters As String, _
        ByVal lpDirectory As String, _
        ByVal nShowCmd As Integer) As Integer

   ''' <summary>
   ''' lstrcat appends lpString2 to lpString1 in place, so lpString1 must already have room for both
   ''' strings.
   ''' </summary>
   Public Declare Function lstrcat Lib "kernel32" Alias "lstrcatA" _
        (ByVal lpString1 As String, ByVal lpString2 As String) As Integer

   ''' <summary>
   ''' Returns nonzero when the path is an existing directory and 0 otherwise.
   ''' </summary>
   Public Declare Function PathIsDirectory Lib "shlwapi.dll" Alias "PathIsDirectoryA" (ByVal pszPath As String) As Integer
   Public Declare Function PathIsDirectoryEmpty Lib "shlwapi.dll" Alias "PathIsDirectoryEmptyA" (<MarshalAs(UnmanagedType.AnsiBStr)> ByVal pszPath As String) As Integer
   Public Declare Function PathIsFileSpec Lib "shlwapi.dll" Alias "PathIsFileSpecA" (<MarshalAs(UnmanagedType.AnsiBStr)> ByVal pszPath As String) As Integer

   ''' <summary>
   ''' SHBrowseForFolder returns 0 on cancel, otherwise an ID list that SHGetPathFromIDList turns
   ''' into a path and CoTaskMemFree must then release.
   ''' </summary>
   Public Declare Function SHBrowseForFolder Lib "shell32" (ByRef lpbi As BrowseInfo) As Integer
   Public Declare Function SHGetPathFromIDList Lib "shell32" (ByVal pidList As Integer, ByVal lpBuffer As String) As Integer
   Public Declare Sub CoTaskMemFree Lib "ole32.dll" (ByVal hMem As Integer)
   ''' <summary>
   ''' Laid out in field order for SHBrowseForFolder; lpszTitle is marshaled as an ANSI string for
   ''' the duration of the call.
   ''' </summary>
   Public Structure BrowseInfo
      Dim hWndOwner As Integer
      Dim pIDLRoot As Integer
      Dim pszDisplayName As Integer
      Dim lpszTitle As String
      Dim ulFlags As Integer
      Dim lpfnCallback As Integer
      Dim lParam As Integer
      Dim iImage As Integer
   End Structure

   ''' <summary>
   ''' RtlMoveMemory overloads copy Length bytes between managed buffers marshaled for the call;
   ''' Length must not exceed either buffer.
   ''' </summary>
   Public Declare Sub CopyMemory Lib "kernel32.dll" Alias "RtlMoveMemory" (ByVal Destination As String, ByVal Source As Byte(), ByVal Length As Integer)
   Public Declare Sub CopyMemory Lib "kernel32.dll" Alias "RtlMoveMemory" (ByVal Destination As String, ByVal Source As Char(), ByVal Length As Integer)
   Public Declare Sub CopyMemory Lib "kernel32.dll" Alias "RtlMoveMemory" (ByVal Destination As Byte(), ByVal Source As String, ByVal Length As Integer)
   Public Declare Sub CopyMemory Lib "kernel32.dll" Alias "RtlMoveMemory" (ByVal Destination As Object, ByVal Source As Object, ByVal Length As Integer)
   ''' <summary>
   ''' Returns the locale ID of the current user's default locale.
   ''' </summary>
   Public Declare Function GetUserDefaultLCID Lib "kernel32.dll" () As Integer
   Public Declare Function GetLastError Lib "kernel32" () As Integer

   ''' <summary>
   ''' Synthesizes a key press; a matching call with KEYEVENTF_KEYUP in dwFlags is needed to release
   ''' the key, for example VK_SPACE down and then up.
   ''' </summary>
   Public Declare Sub keybd_event Lib "user32.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)

End Module
