' Declares the entry points, flag and error constants and record layouts of WkWin32.Dll, and uses
' them to test for a key device holding a given firm code and user code. CheckWIBUDongle gets a
' system handle from WkbAccess2, opens an entry on it with WkbOpen2, and releases both before
' returning; Dongle calls it with fixed codes. IsWibuBoxAvailable instead keeps its entry handle
' in the module field hwkbeMain across calls and runs open, select, crypt and unselect in that
' order. In IsWibuBoxAvailable, each negative return is waited on, through WaitForAsyncResult or
' through its own WkbIsComplete loop, until the action finishes.
Imports System.Runtime.InteropServices
Public Module SharedLibraryWibu
    ''' <summary>
    ''' Module-wide handles. IsWibuBoxAvailable opens hwkbeMain on the system handle held in
    ''' hwkbsysMain only while hwkbeMain is 0, and keeps it afterwards, so later calls reuse the
    ''' same entry; no code in this module closes hwkbeMain or assigns hwkbsysMain.
    ''' </summary>
    Public hwkbsysMain As Int32, hwkbeMain As Int32
    ''' <summary>
    ''' The parameters of IsWibuBoxAvailable have these same names and hide these fields inside that
    ''' function, so it never reads or writes them.
    ''' </summary>
    Public FirmCode As Int32, UserCode As Int32
    ''' <summary>
    ''' Holds the action id of a crypt call still running in IsWibuBoxAvailable; it is reset to 0
    ''' once WkbIsComplete reports the action finished, and stays nonzero when the wait ends on
    ''' another error.
    ''' </summary>
    Public ActionCodeCrypt As Int32

    ''' <summary>
    ''' Flag and option values for the native calls, combined with Or and picked apart with the
    ''' matching MASK constants. Constants typed Short with the S suffix, such as &amp;HFF00S, are
    ''' negative (-256 here), so when widened into an Int32 flag word they sign-extend to
    ''' &amp;HFFFFFF00 rather than &amp;H0000FF00.
    ''' </summary>
    Public Const WKB_LEVELMASK As Short = &HFF00S
    Public Const WKB_LEVEL0 As Short = &H0
    Public Const WKB_LEVEL1 As Short = &H100
    Public Const WKB_UNICODE As Integer = &H10000
    Public Const WKB_SYNCHRONOUS As Short = &H0
    Public Const WKB_ASYNCHRONOUS As Integer = &H20000
    Public Const WKB_STDMODE As Short = &H0
    Public Const WKB_EXCLMODE As Integer = &H40000
    Public Const WKB_USEPOINTERS As Short = &H0
    Public Const WKB_USEOFFSETS As Integer = &H80000
    Public Const WKB_STDFLAGMASK As Integer = &HF0000
    Public Const WKB_STDCTRL As Integer = &H0
    Public Const WKB_VERSION1 As Short = &H0
    Public Const WKB_VERSION2 As Short = &H1
    Public Const WKB_VERSION_MASK As Short = &H7
    Public Const WKB_PORTNUMBER As Short = &H8
    Public Const HWKB_LOCAL As Short = &H1
    Public Const WKB_BE_INDEXMASK As Short = &HF
    Public Const WKB_BE_EMPTY As Short = &H0
    Public Const WKB_BE_FCUC As Short = &H100
    Public Const WKB_BE_MASTER As Short = &H200
    Public Const WKB_BE_DATA As Short = &H300
    Public Const WKB_BE_DEFECT As Short = &HE00
    Public Const WKB_BE_INVALID As Short = &HF00
    Public Const WKB_BE_TYPEMASK As Short = &HF00
    Public Const WKB_BE_ADDLIMIT As Short = &H1000
    Public Const WKB_BE_ADDDATA As Short = &H2000
    Public Const WKB_BE_ADDMASK As Short = &H3000
    Public Const WKB_DATA_SERIALVARY As Integer = &H10000
    Public Const WKB_DATA_COUNTVARY As Integer = &H20000
    Public Const WKB_DATA_DATAVARY As Integer = &H40000
    Public Const WKB_DATA_VARYMASK As Integer = &H70000
    Public Const WKB_LIMIT_ABSOLUTE As Short = &H0
    Public Const WKB_LIMIT_OFFSET As Integer = &H100000
    Public Const WKB_OE_MASTER As Short = &H8
    Public Const WKB_SEL_FEAL8 As Short = &H0
    Public Const WKB_SEL_FEAL16 As Short = &H1
    Public Const WKB_SEL_FEAL32 As Short = &H2
    Public Const WKB_SEL_FEALMASK As Short = &H3
    Public Const WKB_SEL_OPLEN1 As Short = &H0
    Public Const WKB_SEL_OPLEN2 As Short = &H1
    Public Const WKB_SEL_OPLEN4 As Short = &H2
    Public Const WKB_SEL_OPLEN8 As Short = &H3
    Public Const WKB_SEL_OPLENMASK As Short = &H3
    Public Const WKB_SEL_CACHED As Short = &H10
    Public Const WKB_SEL_CHKCRC As Short = &H20
    Public Const WKB_SEL_CALCCRC As Short = &H40
    Public Const WKB_AREA_DATA As Short = &H0
    Public Const WKB_AREA_CODE As Short = &H10
    Public Const WKB_AREA_MASK As Short = &H70
    Public Const WKB_AREA_NONE As Short = &H80
    Public Const WKB_AREA_SELECT As Short = &H1
    Public Const WKB_AREA_CHKCRC As Short = &H2
    Public Const WKB_AREA_CALCCRC As Short = &H4
    Public Const WKB_SET_BOXVERSION As Short = &H100
    Public Const WKB_ST_INTDRV As Short = &H1
    Public Const WKB_ST_KRNL As Short = &H2
    Public Const WKB_ST_WKDOS As Short = &H4
    Public Const WKB_ACC_AUTOCANCEL As Short = &H1
    ''' <summary>
    ''' &amp;HFFFFS is -1 as a Short; widened to Int32 it becomes -1 (&amp;HFFFFFFFF), not 65535.
    ''' Likewise &amp;HFFFES is -2.
    ''' </summary>
    Public Const WKB_NETUSER_FIND As Short = &HFFFFS
    Public Const WKB_NETUSER_REG As Short = &HFFFES
    Public Const LnWKBACCESS As Short = &H30
    Public Const WKB_ACC_CREATE As Short = &H0
    Public Const WKB_ACC_RESTORE As Short = &H10
    Public Const WKB_ACC_MASK As Short = &HF0
    ''' <summary>
    ''' CheckWIBUDongle builds its WkbAccess2 flags from the literals &amp;H1 and &amp;H2, which
    ''' equal WKB_ACC_LOCAL and WKB_ACC_WKLAN.
    ''' </summary>
    Public Const WKB_ACC_LOCAL As Short = &H1
    Public Const WKB_ACC_WKLAN As Short = &H2
    Public Const WKB_ACC_WKNET As Short = &H4
    Public Const WKB_ACC_DIRECT As Integer = &H100000
    Public Const WKB_ESV_LIST As Short = &H0
    Public Const WKB_ESV_NEXT As Short = &H10
    Public Const WKB_ESV_MASK As Short = &HF0
    Public Const WKB_RESET_SYSTEM As Short = &H1
    Public Const WKB_RESET_ADDRESS As Short = &H2
    Public Const WKB_RESET_TIMING As Short = &H4
    Public Const WKB_RESET_BOXSCAN As Short = &H8
    Public Const WKB_RESET_BOXLOCKS As Short = &H10
    Public Const WKB_RESET_FULL As Short = &HFE
    Public Const WKB_QSY_SYSTEM As Short = &H0
    Public Const WKB_QSY_STATUS As Short = &H10
    Public Const WKB_QSY_MASK As Short = &HF0
    Public Const WKB_QST_DRIVER As Short = &H0
    Public Const WKB_QST_MASK As Short = &HF0
    Public Const WKB_OPEN_FIND As Short = &H0
    Public Const WKB_OPEN_ENTRY As Short = &H10
    Public Const WKB_OPEN_MASK As Short = &HF0
    Public Const WKB_ACCESS_CODE As Short = &HFFFFS
    Public Const WKB_SEL_DIRECT As Short = &H0
    Public Const WKB_SEL_KNUTH20 As Short = &H10
    Public Const WKB_SEL_DEC_FEAL As Short = &H20
    Public Const WKB_SEL_ENC_FEAL As Short = &H30
    Public Const WKB_SEL_DEC_PERM As Short = &H40
    Public Const WKB_SEL_ENC_PERM As Short = &H50
    Public Const WKB_SEL_SYMFEAL As Short = &H60
    Public Const WKB_SEL_MASK As Short = &HF0
    Public Const WKB_SEL_USECACHE As Short = &H1
    ''' <summary>
    ''' As Integer, &amp;H80000000 is Int32.MinValue, with only the top bit set; IsWibuBoxAvailable
    ''' Ors it onto its random select code.
    ''' </summary>
    Public Const WKB_SC_BOXLIMIT As Integer = &H80000000
    Public Const WKB_SC_NETLIMIT As Integer = &H40000000
    Public Const WKB_CRYPT_CTRL As Short = &H0
    Public Const WKB_CRYPT_COPY As Short = &H1
    Public Const WKB_CRYPT_BUFFER As Short = &H2
    Public Const WKB_CRYPT_NOBUFFER As Short = &H4
    Public Const WKB_EPT_LIST As Short = &H0
    Public Const WKB_EPT_NEXT As Short = &H10
    Public Const WKB_EPT_MASK As Short = &HF0
    Public Const WKB_PGM_CLEAR As Short = &H0
    Public Const WKB_PGM_NEW As Short = &H10
    Public Const WKB_PGM_ADD As Short = &H20
    Public Const WKB_PGM_MODIFY As Short = &H30
    Public Const WKB_PGM_MODIFY_ADDED As Short = &H40
    Public Const WKB_PGM_CONFIG As Short = &H80
    Public Const WKB_PGM_LOCK As Short = &H90
    Public Const WKB_PGM_UNLOCK As Short = &HA0
    Public Const WKB_PGM_MASK As Short = &HF0
    ''' <summary>
    ''' Error codes as returned by WkbGetLastError. WKB_ERROR_IN_ACTION is the one value the polling
    ''' loops treat as still running; any other value ends the wait as a failure.
    ''' </summary>
    Public Const WKB_NO_ERROR As Short = &H0
    Public Const WKB_ERROR_INVALID_HANDLE As Short = &H1
    Public Const WKB_ERROR_NO_MORE_HANDLES As Short = &H2
    Public Const WKB_ERROR_INVALID_PORT As Short = &H3
    Public Const WKB_ERROR_INVALID_PARAMETER As Short = &H4
    Public Const WKB_ERROR_BUFFER_OVERFLOW As Short = &H5
    Public Const WKB_ERROR_LOCK_VIOLATION As Short = &H6
    Public Const WKB_ERROR_NOT_READY As Short = &H7
    Public Const WKB_ERROR_NOT_CONNECTED As Short = &H8
    Public Const WKB_ERROR_INVALID_FUNCTION As Short = &H9
    Public Const WKB_ERROR_NOT_CRYPTIC As Short = &HA
    Public Const WKB_ERROR_OPTION_NOT_SUPPORTED As Short = &HB
    Public Const WKB_ERROR_MEMORY_TOO_SMALL As Short = &HC
    Public Const WKB_ERROR_INVALID_VERSION As Short = &HD
    Public Const WKB_ERROR_INVALID_LEVEL As Short = &HE
    Public Const WKB_ERROR_CRC_VERIFY As Short = &HF
    Public Const WKB_ERROR_NOT_SELECTED As Short = &H10
    Public Const WKB_ERROR_ENTRY_NOT_FOUND As Short = &H11
    Public Const WKB_ERROR_SERIAL_NOT_FOUND As Short = &H12
    Public Const WKB_ERROR_ENTRY_NOT_CHANGED As Short = &H13
    Public Const WKB_ERROR_INVALID_ENTRY As Short = &H14
    Public Const WKB_ERROR_BAD_SIGNATURE As Short = &H15
    Public Const WKB_ERROR_POWER_TOO_SMALL As Short = &H16
    Public Const WKB_ERROR_ALREADY_SELECTED As Short = &H17
    Public Const WKB_ERROR_BOXLIMIT_IS_ZERO As Short = &H18
    Public Const WKB_ERROR_PROGRAM_VERIFY As Short = &H19
    Public Const WKB_ERROR_PORT_IS_BUSY As Short = &H20
    Public Const WKB_ERROR_IN_ACTION As Short = &H40
    Public Const WKB_ERROR_UNDEFINED_ACTION As Short = &H41
    Public Const WKB_ERROR_NO_NET_SYSTEM As Short = &H60
    Public Const WKB_ERROR_NET_SEND_FAULT As Short = &H61
    Public Const WKB_ERROR_NET_RECEIVE_FAULT As Short = &H62
    Public Const WKB_ERROR_NET_NOT_READY As Short = &H63
    Public Const WKB_ERROR_NET_IS_BUSY As Short = &H64
    Public Const WKB_ERROR_BAD_NET_SYSTEM As Short = &H65
    Public Const WKB_ERROR_NET_LIMIT_IS_ZERO As Short = &H66
    Public Const WKB_ERROR_NET_USER_CANCELLED As Short = &H67
    Public Const WKB_ERROR_NET_DATA_TOO_COMPLEX As Short = &H68
    Public Const WKB_ERROR_SERVER_NOT_FOUND As Short = &H69
    Public Const WKB_ERROR_NO_KRNL_DRIVER As Short = &H80
    Public Const WKB_ERROR_KRNL_COMMUNICATION As Short = &H81

    Private vtest As Long = 0

    ''' <summary>
    ''' Control block passed by reference to WkbAccess2. CheckWIBUDongle sets only lFirmCode and
    ''' lUserCode, so every other numeric field goes out as 0 and the string fields as Nothing. The
    ''' pointer-like fields are plain Int32 values, and Plain is a 200-character inline text buffer
    ''' of the kind AddStructString writes into.
    ''' </summary>
    Structure WKBACCESS
        Dim flCtrl As Int32
        Dim lFirmCode As Int32
        Dim lUserCode As Int32
        Dim flStdCtrl As Int32
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Dim bVersionLow As String
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Dim bVersionHigh As String
        Dim idNetUser As Short
        Dim pszAppName As Int32
        Dim pszServerName As Int32
        Dim pszWkNetFile As Int32
        Dim usRefreshTime As Short
        Dim usReserved1 As Short
        Dim pbEncryptSeq As Int32
        Dim ulReserved2 As Int32
        Dim ulReserved3 As Int32
        <VBFixedString(200), MarshalAs(UnmanagedType.ByValTStr, SizeConst:=200)> Dim Plain As String
    End Structure

    ''' <summary>
    ''' Two overloads: the first marshals a WKBACCESS by reference, the second passes a raw Int32 in
    ''' its place, such as 0 when no control block is given.
    ''' </summary>
    Public Declare Function WkbAccess2 Lib "WkWin32.Dll" (ByVal flCtrl As Int32, _
                                                          ByRef pvCtrl As WKBACCESS) As Int32
    Public Declare Function WkbAccess2 Lib "WkWin32.Dll" (ByVal flCtrl As Int32, _
                                                          ByVal pvCtrl As Int32) As Int32
    Public Declare Function WkbRelease2 Lib "WkWin32.Dll" (ByVal hwkbsys As Int32) As Int32
    ''' <summary>
    ''' Read after an unfinished call to tell a pending action (WKB_ERROR_IN_ACTION) from a real
    ''' failure.
    ''' </summary>
    Public Declare Function WkbGetLastError Lib "WkWin32.Dll" () As Int32
    Public Declare Sub WkbSetLastError Lib "WkWin32.Dll" (ByVal idError As Int32)
    ''' <summary>
    ''' Polled with an action id, the negative return of another call; the code here treats a
    ''' nonzero result as finished and takes idReturn as that call's final result.
    ''' </summary>
    Public Declare Function WkbIsComplete Lib "WkWin32.Dll" (ByVal nActionID As Int32, _
                                                             ByRef idReturn As Int32) As Int32
    ''' <summary>
    ''' AnsiBStr marshals pszDest as an ANSI BSTR, and ByRef lets the converted string come back to
    ''' the caller.
    ''' </summary>
    Public Declare Function WkbEnumServers2 Lib "WkWin32.Dll" (ByVal flCtrl As Int32, _
                                                               <System.Runtime.InteropServices.MarshalAs(UnmanagedType.AnsiBStr)> _
                                                               ByRef pszDest As String, _
                                                               ByVal cchDest As Int32) As Int32
    Public Declare Function WkbGetVersion2 Lib "WkWin32.Dll" (ByVal hwkbsys As Int32) As Int32

    Structure WKBSYSTEM
        Dim flCtrl As Int32
        Dim pszServerName As Int32
        Dim idNetUser As Short
        Dim cMaxUser As Short
        Dim cFreeUser As Short
        Dim cbMaxData As Short
        Dim cRefreshError As Short
        Dim usReserved1 As Short
    End Structure
    Public Declare Function WkbQuerySystem2 Lib "WkWin32.Dll" (ByVal hwkbsys As Int32, _
                                                               ByVal flCtrl As Int32, _
                                                               ByRef pvDest As WKBSYSTEM, _
                                                               ByVal cbDest As Int32) As Int32

    Structure WKBSTATUS
        Dim usFlags As Short
        Dim usDrvInt As Short
    End Structure
    Public Declare Function WkbQueryStatus2 Lib "WkWin32.Dll" (ByVal hwkbsys As Int32, _
                                                               ByVal flCtrl As Int32, _
                                                               ByRef pwkbst As WKBSTATUS, _
                                                               ByVal cbDest As Int32) As Int32

    Structure WKBSERIAL
        Dim ulSerial As Int32
        Dim usMask As Short
        Dim usReserved As Short
    End Structure

    Structure WKBPORT
        Dim ulAddress As Int32
        Dim fsCtrl As Short
        Dim usReserved1 As Short
        Dim ulReserved2 As Int32
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)>
        Dim bBusType As String
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)>
        Dim bBusIndex As String
        Dim usReserved3 As Short
    End Structure

    ''' <summary>
    ''' Holds a WKBSERIAL inline, so its layout contains that structure's three fields in place
    ''' rather than a pointer to them.
    ''' </summary>
    Structure WKBOPENENTRY
        Dim flCtrl As Int32
        Dim hwkbsys As Int32
        Dim lPort As Int32
        Dim pszPort As Int32
        Dim wkbsr As WKBSERIAL
        Dim usVersion As Short
        Dim usEntry As Short
        Dim ulFirmCode As Int32
        Dim ulUserCode As Int32
    End Structure
    ''' <summary>
    ''' VBByRefStr passes pszPort so the native code can change the caller's string in place.
    ''' IsWibuBoxAvailable passes "*" here and CheckWIBUDongle passes Nothing; pvCtrl is a raw Int32
    ''' and both callers pass 0.
    ''' </summary>
    Public Declare Function WkbOpen2 Lib "WkWin32.Dll" (ByVal hwkbsys As Int32, _
                                                        ByVal flCtrl As Int32, _
                                                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pszPort As String, _
                                                        ByVal lFirmCode As Int32, _
                                                        ByVal lUserCode As Int32, _
                                                        ByVal pvCtrl As Int32) As Int32

    Public Declare Function WkbClose2 Lib "WkWin32.Dll" (ByVal hwkbe As Int32) As Int32

    ''' <summary>
    ''' pvCtrl is a raw Int32, so IsWibuBoxAvailable passes 0&amp; here rather than a WkbSelect
    ''' record.
    ''' </summary>
    Declare Function WkbSelect2 Lib "WkWin32.Dll" _
    (ByVal hwkbe As Int32, _
    ByVal flCtrl As Int32, _
    ByVal ulSelectCode As Int32, _
    ByVal pvCtrl As Int32) As Int32

    Structure WkbSelect

        Public flCtrl As Int32
        Public ulCacheId As Int32
        Public ulCrc As Integer
        Public cbInit As Short
        <VBFixedString(20), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=20)> _
       Public abInit As String
    End Structure

    Declare Function WkbUnSelect2 Lib "WkWin32.Dll" _
    (ByVal hwkbe As Int32) As Int32

    ''' <summary>
    ''' pvDest is marshaled as an ANSI BSTR by reference, so the bytes the call produces replace the
    ''' caller's string. Passing the literal 0&amp; to ByRef pvCtrl hands over a reference to a
    ''' temporary copy of 0.
    ''' </summary>
    Public Declare Function WkbCrypt2 Lib "WkWin32.Dll" _
    (ByVal hwkbe As Int32, _
     ByVal flCtrl As Int32, _
     <MarshalAs(UnmanagedType.AnsiBStr)> _
     ByRef pvDest As String, _
     ByRef pvCtrl As Int32, _
     ByVal cbSrc As Int32, _
     ByVal pcbDest As Int32) As Int32

    Public Declare Function WkbEnumPorts2 Lib "WkWin32.Dll" _
    (ByVal hwkbsys As Int32, _
    ByVal flCtrl As Int32, _
    <MarshalAs(UnmanagedType.VBByRefStr)> _
    ByRef pszDest As String, _
    ByVal cchDest As Int32) As Int32
    Structure WKBPORTNAME
        Dim flCtrl As Int32
        Dim lPort As Int32
        Dim pszPort As Int32
    End Structure

    ''' <summary>
    ''' VBFixedArray(20) only records the bounds 0 to 20; the array field is Nothing in a new
    ''' instance until Initialize runs ReDim, which then gives 21 elements.
    ''' </summary>
    Public Structure WKBBOXLIST
        Dim flCtrl As Int32
        Dim cBox As Short
        Dim usReserved As Short
        <VBFixedArray(20)> Dim awkbsr() As WKBSERIAL
        Public Sub Initialize()
            ReDim awkbsr(20)
        End Sub
    End Structure

    ''' <summary>
    ''' As with WKBBOXLIST, awkbbxe is Nothing until Initialize is called; ReDim awkbbxe(10) makes
    ''' 11 entries, indices 0 to 10.
    ''' </summary>
    Public Structure WKBBOXDATA
        Dim flCtrl As Int32
        Dim usVersion As Short
        Dim cEntry As Short
        <VBFixedArray(10)> Dim awkbbxe() As WKBBOXENTRY
        Public Sub Initialize()
            ReDim awkbbxe(10)
        End Sub
    End Structure

    Structure WKBBOXENTRY
        Dim flCtrl As Int32
        Dim ulFirmCode As Int32
        Dim ulUserCode As Int32
        Dim ulData1 As Int32
        Dim ulData2 As Int32
    End Structure

    Structure WKBBOXCONFIG
        Dim flCtrl As Int32
        Dim usVersion As Short
        Dim usReserved As Short
        Dim ulProgramCount As Int32
        Dim ulConfig As Int32
    End Structure

    ''' <summary>
    ''' Embeds a whole WKBBOXENTRY inline, followed by an 8-character fixed text field.
    ''' </summary>
    Structure WKBPROGRAM
        Dim flCtrl As Int32
        Dim wkbbxe As WKBBOXENTRY
        <VBFixedString(8), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=8)> _
        Dim abSignature As String
    End Structure


    Public Structure WKBAREA


        Dim flCtrl As Int32
        Dim flSelCtrl As Int32
        Dim ulSelectCode As Int32
        Dim ulCrc As Int32
        Dim ulReserved As Int32
        Dim pbGapMap As Int32
        Dim pvCtrl As Int32

    End Structure


    ''' <summary>
    ''' Writes ADD plus a terminating Chr(0) into Plain at the 1-based position AddPos, moves AddPos
    ''' past the terminator, and returns the zero-based offset where ADD begins. Example: AddPos 1
    ''' and ADD "abc" fill positions 1 to 3, put Chr(0) at 4, leave AddPos at 5 and return 0; a next
    ''' call with "xy" fills 5 and 6, puts Chr(0) at 7, leaves AddPos at 8 and returns 4.
    ''' </summary>
    Public Function AddStructString(ByRef Plain As String, ByRef AddPos As Short, ByRef ADD As String) As Short
        Dim OldAddPos As Short
        OldAddPos = AddPos - 1
        ' The Mid statement overwrites characters in place and never lengthens Plain, so text past
        ' its end is dropped; Plain must already have room for ADD and its terminator.
        Mid(Plain, AddPos) = ADD
        AddPos = AddPos + Len(ADD)
        Mid(Plain, AddPos) = Chr(0)
        AddPos = AddPos + 1
        AddStructString = OldAddPos
    End Function

    ''' <summary>
    ''' Returns 1 when an entry is open, a direct select with a random code succeeds and an in-place
    ''' crypt of a fixed test string succeeds, otherwise 0. With no declared return type the value
    ''' comes back as an Object boxing 0 or 1. FirmCode and UserCode reach WkbOpen2 only while
    ''' hwkbeMain is still 0.
    ''' </summary>
    Public Function IsWibuBoxAvailable(ByRef FirmCode As Int32, _
        ByRef UserCode As Int32)

        Dim idResult As Int32, idEvent As Int32, pszText As String
        Dim idReturn As Int32, nRandom As Short, pszRandom As String
        IsWibuBoxAvailable = 0
        ' Any runtime error jumps to L2 at the end, so the function returns whatever 0 or 1 it
        ' held at that moment.
        On Error GoTo L2

        Randomize()
        ' Rnd with a positive argument returns the next number in [0, 1), so nRandom lies between
        ' 0 and 32766; for example 0.5 gives Fix(16383.5) = 16383.
        nRandom = Fix(Rnd(DateAndTime.Timer) * 32767)
        pszText = "WIBU-KEY-TEST"

        If hwkbeMain = 0 Then
            ' A negative return is an action id; WaitForAsyncResult replaces it through ByRef with
            ' the final handle, and if the wait fails the function ends with 0.
            hwkbeMain = WkbOpen2(hwkbsysMain, HWKB_LOCAL, "*", FirmCode, UserCode, 0)
            If hwkbeMain < 0 Then
                If WaitForAsyncResult(hwkbeMain, "WkbOpen2") = 0 Then
                    Exit Function
                End If
            End If
        End If

        If hwkbeMain <> 0 Then

            ' WKB_SC_BOXLIMIT sets the top bit of the select code: for nRandom 1234 (&H4D2) the
            ' code sent is &H800004D2. A zero result skips the crypt test and leaves the return
            ' value at 0.
            idReturn = WkbSelect2(hwkbeMain, WKB_SEL_DIRECT, _
                nRandom Or WKB_SC_BOXLIMIT, 0&)
            If idReturn < 0 Then
                If WaitForAsyncResult(idReturn, "WkbSelect2") = 0 Then
                    Exit Function
                End If
            End If

            If idReturn <> 0 Then

                pszRandom = pszText
                ' Encrypts a copy of the test text in place through the open entry; pvCtrl and
                ' pcbDest are 0 and cbSrc is the 13 characters of the text.
                idResult = WkbCrypt2(hwkbeMain, WKB_CRYPT_CTRL, pszRandom, _
                0&, Len(pszRandom), 0&)
                ' A negative result is polled here instead of through WaitForAsyncResult: only a
                ' WkbIsComplete return of exactly 1 counts as done, which clears ActionCodeCrypt
                ' and sets the result to 1, and polling goes on while the last error is
                ' WKB_ERROR_IN_ACTION.
                If idResult < 0 Then
                    ActionCodeCrypt = idResult
                    IsWibuBoxAvailable = 0
                    Do
                        If WkbIsComplete(ActionCodeCrypt, idResult) = 1 Then
                            ActionCodeCrypt = 0
                            IsWibuBoxAvailable = 1
                            Exit Do
                        End If
                        idEvent = WkbGetLastError()
                    Loop While idEvent = WKB_ERROR_IN_ACTION
                    ' When the loop stopped on another error, ActionCodeCrypt still holds the
                    ' action id and the function ends with the 0 set before the loop.
                    If ActionCodeCrypt <> 0 Then Exit Function
                End If
                ' idResult is either the immediate crypt return or the final result written by
                ' WkbIsComplete; any nonzero value counts as success.
                If idResult <> 0 Then

                    IsWibuBoxAvailable = 1

                    ' The return value is already 1 before the unselect, so it stays 1 even if the
                    ' wait for the unselect fails; the entry itself stays open in hwkbeMain.
                    idResult = WkbUnSelect2(hwkbeMain)
                    If idResult < 0 Then
                        If WaitForAsyncResult(idResult, "WkbUnSelect2") = 0 Then
                            Exit Function
                        End If
                    End If
                End If
            End If
        End If
L2:
    End Function

    ''' <summary>
    ''' Busy-polls WkbIsComplete for the action id in RetParm with no delay between calls. On
    ''' completion it writes the call's final result back into RetParm and returns -1; when the last
    ''' error is anything but WKB_ERROR_IN_ACTION it returns 0 and leaves RetParm unchanged. Callers
    ''' treat 0 as failure.
    ''' </summary>
    Function WaitForAsyncResult(ByRef RetParm As Int32, ByRef WkFunction As String) As Int32

        Dim idResult As Int32, idEvent As Int32, idReturn As Int32

        While (True)

            idResult = WkbIsComplete(RetParm, idReturn)

            If idResult <> 0 Then
                RetParm = idReturn
                WaitForAsyncResult = -1
                Exit Function
            End If

            idEvent = WkbGetLastError()

            If idEvent <> WKB_ERROR_IN_ACTION Then
                WaitForAsyncResult = 0
                Exit Function
            End If

        End While
    End Function

    ''' <summary>
    ''' Checks for the fixed firm code and user code below, adding access flag &amp;H2 when
    ''' pCheckNetwork is True. If an exception is caught it goes to ErrorMessage and the function
    ''' returns False, the Boolean default.
    ''' </summary>
    Public Function Dongle(ByVal pCheckNetwork As Boolean) As Boolean
        Try
            Return CheckWIBUDongle(250101, 555555, pCheckNetwork)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when WkbAccess2 yields a positive system handle and WkbOpen2 yields a
    ''' positive entry handle on it. Unlike IsWibuBoxAvailable, negative returns are not waited on,
    ''' so they lead to False, as does any caught exception.
    ''' </summary>
    Public Function CheckWIBUDongle(ByVal pFirmCode As Integer, ByVal pUserCode As Integer, ByVal pCheckNetwork As Boolean) As Boolean
        Dim vError As Integer
        Dim vAccessType As WKBACCESS
        Try
            ' USE THE DLL WkWin32.dll
            vAccessType.lFirmCode = pFirmCode
            vAccessType.lUserCode = pUserCode
            ' The flags are &H1, or &H3 when pCheckNetwork is True. IIf evaluates both branches
            ' and returns an Object, hence the CInt.
            vError = WkbAccess2(&H1 Or CInt(IIf(pCheckNetwork, &H2S, 0)), vAccessType)
            If vError > 0 Then
                ' The positive WkbAccess2 result serves as the system handle; the entry is opened
                ' with flag 0, no port string and no control block.
                Dim vHwkbe As Integer = WkbOpen2(vError, _
                                                 0, _
                                                 Nothing, _
                                                 pFirmCode, _
                                                 pUserCode, _
                                                 0)
                If vHwkbe > 0 Then
                    CheckWIBUDongle = True
                    ' The entry is closed right after the check, and the system handle is released
                    ' below whether or not the open succeeded, so no handle outlives this call.
                    WkbClose2(vHwkbe)
                End If
                WkbRelease2(vError)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

End Module
