' Starts the application and runs it until the main form closes. It forces a day-first culture
' when none is set, shows the splash screen, checks for the protection dongle and reads the Arabic
' flag from the registry. Then, in a fixed order, it initializes the shared constants and the
' application constants, applies the command-line switches, creates the default directories and
' files, and opens the database for the main form. Any exception in that sequence is reported
' through ErrorMessage, and the splash screen is hidden on both paths.
Option Explicit On

Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibrarySharedComponents
Imports SharedLibrary.SharedLibraryWibu

Public Module EntryPoint

    Public MainForm As frmMain

    <STAThread()> _
    Public Sub Main(ByVal pSwitchs() As String)
        ' Stays False here, so the splash screen is told it is not an evaluation build and the IIf
        ' on the Initialize call picks the second name pair.
        Dim IsEvaluationVersion As Boolean = False
        Dim ManageWibu As Boolean = True
        Dim ConnectMainTables As Boolean = False

        ' Mono without a locale (LANG=C) runs in the invariant culture, month first, while the date
        ' boxes (DateBox) write the day first and read their text back through the culture.
        If Globalization.CultureInfo.CurrentCulture.Name = "" Then Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")

        ShowSplashScreen(True, IsEvaluationVersion)

        ' Inverted result: when the dongle is found, ManageWibu becomes False. When it is missing,
        ' or the check threw and the function fell through to its default False, ManageWibu
        ' becomes True.
        ManageWibu = (Not ManageSeekingForDongle())

        ' Read before Initialize because it is passed in as that call's language argument.
        SharedLibrary.SLConstants.IsArabic = CBool(ReadRegistryValue("SOFTWARE\VelsaTro\EvvaDor 2", "IsArabic", True))

        Distributer = DistributorType.Soldevia

        Try
            SharedLibrary.SLConstants.Initialize(SharedLibrary.SLConstants.IsArabic, ConnectMainTables, _
                                                 IIf(IsEvaluationVersion, _
                                                      New DualStrings("مؤسسة النموذج", _
                                                                      "Cyvabex Rent"), _
                                                      New DualStrings("الميزان للإيجارات", _
                                                                      "EvvaDor")))

            MRConstants.Initialize(IsEvaluationVersion, ManageWibu)

            ManageCommandLineSwitchs(pSwitchs)

            MRConstants.ManageCreatingDefaultDirectoriesAndFiles()

            ' Built only after the switches and default-file creation have run, so
            ' DatabaseFileName reflects both. ShareDenyNone lets other openers read and write the
            ' same file.
            MainForm = New frmMain(EstablishMainConnection(MRConstants.DatabaseFileName, _
                                                          OleConnectionOpenModesEnum.ShareDenyNone), _
                                   MRConstants.DatabaseFileName)

            ' This blocks until the main form closes. The form closed itself when nobody logged in.
            If Not MainForm.IsDisposed Then Application.Run(MainForm)
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' Because Application.Run blocks, this runs after the main form closes, or right after
            ' any startup exception.
            ShowSplashScreen(False, IsEvaluationVersion)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when Dongle(False) succeeds. Otherwise it hides the splash screen first, so the
    ''' critical message is not covered, and shows demo limits of 3 agents and 5 contracts in both
    ''' languages.
    ''' </summary>
    Private Function ManageSeekingForDongle() As Boolean
        Try
            If Not Dongle(False) Then
                ShowSplashScreen(False, False)
                MsgBoxEx("لم يتم العثور على وحدة الحماية (الدنكل) يرجى الإتصال بالموزع للحصول على نسخة كاملة, انظر قائمة مساعدة ثم حول البرنامج" & vbNewLine & vbNewLine & _
                        "سيتم تشغيل البرنامج بشكل محدود حيث يمكنك تجريب إمكانات البرنامج مع الحدود التالية:" & vbNewLine & vbNewLine & _
                        "عدد العملاء الأعظمي: " & CStr(3) & vbNewLine & _
                        "عدد العقود الأعظمي: " & CStr(5), _
                        "Cannot find the (dongle), please call the distributor for a full version, see help -> about" & vbNewLine & vbNewLine & _
                        "Application will run in demo mode with these limitations:" & vbNewLine & vbNewLine & _
                        "Maximum number of agents: " & CStr(3) & vbNewLine & _
                        "Maximum number of contracts: " & CStr(5), _
                        MsgBoxStyle.Critical)

                Return False
            End If

            Return True
        Catch ex As Exception
            ' After reporting, control falls off the end, so the function returns Boolean's
            ' default, False.
            ErrorMessage(ex, True)
        End Try
    End Function

End Module
