Imports System.Runtime.InteropServices
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibrarySharedComponents
Imports System.Diagnostics
Imports System.IO
Imports EvvaDor.MRConstants

Public Class frmBackupRestore
    Inherits SharedLibrary.eForm

    ''' <summary>
    ''' Identity of one span file, parsed from its name. A default-constructed value has SpanOrdinal
    ''' 0, which the diskette prompts return to mean the user cancelled or no span was found.
    ''' </summary>
    Private Structure BackupSpanInfo
        Dim SpanFileName As String
        Dim BackupName As String
        Dim ID As String
        ''' <summary>
        ''' 1-based position of this span; SpansCount is the total number of spans in the same
        ''' backup.
        ''' </summary>
        Dim SpanOrdinal As Integer
        Dim SpansCount As Integer

        Sub New(ByVal pSpanFileName As String, ByVal pBackupName As String, ByVal pID As String, ByVal pSpanOrdinal As Integer, ByVal pSpansCount As Integer)
            SpanFileName = pSpanFileName
            BackupName = pBackupName
            ID = pID
            SpanOrdinal = pSpanOrdinal
            SpansCount = pSpansCount
        End Sub

    End Structure

    '======================================================================================================
#Region "Variables"

    'The capacity of a diskette formatted to hold 1,474,560 bytes
    Private Const cDisketteSize As Integer = 1457664
    ''' <summary>
    ''' Extension of every span file; the restore lists the root of drive A for files with this
    ''' extension.
    ''' </summary>
    Private Const cBackupFileExtension As String = "mrb"
    Private Const cBackupFileNameSeparator As String = "@"

    ''' <summary>
    ''' Set by the Abort button or by Cancel in a prompt. The backup copy routines check it between
    ''' diskettes and before reporting success. It is cleared at the start of each backup.
    ''' </summary>
    Private gStopBackup As Boolean
    Private gStopRestore As Boolean
    ''' <summary>
    ''' Number of diskettes used by the latest backup. The one-diskette or spanning routine sets it,
    ''' and the success report reads it.
    ''' </summary>
    Private gSpansCount As Integer

    ''' <summary>
    ''' Chosen by the mode constructor; any value other than Backup makes the Start and Abort
    ''' buttons take the restore path.
    ''' </summary>
    Private gFormMode As FormModesEnum
    ''' <summary>
    ''' True while RadioSwitch runs, so a nested call returns at once instead of resetting the radio
    ''' buttons again.
    ''' </summary>
    Private gLockSwitch As Boolean
#End Region

    '======================================================================================================
#Region "Objects"

    ''' <summary>
    ''' Holds the text of the description file kept on the first diskette: optional user text, then
    ''' a marker line, then key=value lines built by FormatBackupDescription. Restore reads it back
    ''' to get the extracted file name and the user text.
    ''' </summary>
    Private Class DescriptionFile
        ''' <summary>
        ''' Fixed path on drive A, so a diskette holds at most one description file; erasing the
        ''' diskette removes any earlier one.
        ''' </summary>
        Private Const cDescriptionFileName As String = "A:\Description"
        Private Const cDescriptionBeginning As String = "------Description------"
        Private Const cDatabaseFileNameEntry As String = "Database name"
        Private Const cBackupFileNameEntry As String = "Backup file name"

        Private gDescription As String

        Sub New(ByVal pDescription As String)
            gDescription = pDescription
        End Sub
        Sub New()
        End Sub

        Public Property Description() As String
            Get
                Return gDescription
            End Get
            Set(ByVal Value As String)
                gDescription = Value
            End Set
        End Property

        Enum DescriptionInfoEnum
            DatabaseFileName = 1
            BackupFileName = 2
        End Enum

        ''' <summary>
        ''' Builds the key=value block that follows the marker line. The ratio is the share of bytes
        ''' saved: a 2,000,000-byte database with a 500,000-byte backup gives 0.75, formatted as
        ''' 75%. On any error the message is shown and Nothing is returned.
        ''' </summary>
        Public Shared Function FormatBackupDescription(ByVal pDatabaseFileName As String, ByVal pBackupFileName As String, ByVal pBackupName As String) As String
            Dim Ret As String

            Try

                Dim DatabaseFileSize As Integer = FileLen(pDatabaseFileName)
                Dim BackupFileSize As Integer = FileLen(pBackupFileName)
                Dim CompressionRatio As String = Format((DatabaseFileSize - BackupFileSize) / DatabaseFileSize, "0.##%")

                Ret = cDescriptionBeginning & vbNewLine & _
                    "Backup name=" & pBackupName & vbNewLine & _
                    "Database name=" & pDatabaseFileName & vbNewLine & _
                    cBackupFileNameEntry & "=" & pBackupFileName & vbNewLine & _
                    "Date=" & Now.ToString & vbNewLine & _
                    "Database file size=" & DatabaseFileSize & vbNewLine & _
                    "Backup file size=" & BackupFileSize & vbNewLine & _
                    "Compression ratio=" & CompressionRatio
            Catch ex As Exception
                SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
            End Try

            Return Ret
        End Function

        ''' <summary>
        ''' Returns the value after "Key=" up to the next line break. With a line "Database
        ''' name=C:\a.mdb", InStr finds the key at position p; p plus 13 is the equals sign, so the
        ''' value starts at p + 14. The key is matched at its first occurrence in the whole text,
        ''' including any user text before the marker.
        ''' </summary>
        Public Function GetInfo(ByVal pInfoType As DescriptionInfoEnum) As String
            Dim Key As String

            Select Case pInfoType
                Case DescriptionInfoEnum.DatabaseFileName
                    Key = cDatabaseFileNameEntry
                Case DescriptionInfoEnum.BackupFileName
                    Key = cBackupFileNameEntry
            End Select

            Dim BeginningIndex As Integer = InStr(gDescription, Key) + Len(Key) + 1

            ' The third argument is a length: the position of the next line break, searched from
            ' one past the start, minus the start position.
            Return Mid(gDescription, BeginningIndex, InStr(BeginningIndex + 1, gDescription, vbNewLine) - BeginningIndex)
        End Function

        Public Function ReadDescriptionFile() As String
            Dim Ret As String

            Try
                ' Reads the whole file and caches it in gDescription so that GetInfo and
                ' GetUserDescription can parse it. On failure the message is shown and Nothing is
                ' returned, with the cache unchanged.
                Ret = System.IO.File.OpenText(cDescriptionFileName).ReadToEnd
                gDescription = Ret
            Catch ex As Exception
                SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
            End Try

            Return Ret
        End Function

        Public Function WriteDescriptionFile() As Boolean
            Return WriteDescriptionFile(gDescription)
        End Function

        ''' <summary>
        ''' Overwrites the description file on drive A with the given text and caches it. Returns
        ''' True only when the write, flush and close all succeed.
        ''' </summary>
        Public Function WriteDescriptionFile(ByVal pDescription As String) As Boolean
            Dim Ret As Boolean

            Try
                Dim FileWriter As New System.IO.StreamWriter(cDescriptionFileName)

                FileWriter.Write(pDescription)
                FileWriter.Flush()
                FileWriter.Close()
                gDescription = pDescription

                Ret = True
            Catch ex As Exception
                SharedLibrary.SharedLibraryShared.ErrorMessage(ex)
            End Try

            Return Ret
        End Function

        ''' <summary>
        ''' Returns the user's text that precedes the marker line. IndexOf is 0-based, so an index
        ''' of 0 means the text begins with the marker and has no user text. That case, a missing
        ''' marker and an empty description all return Nothing. The returned text keeps the line
        ''' break that the backup appended after it.
        ''' </summary>
        Public Function GetUserDescription() As String
            Dim Ret As String

            If gDescription <> "" Then
                Dim Index As Integer = gDescription.IndexOf(cDescriptionBeginning)
                If Index > 0 Then
                    Return gDescription.Substring(0, Index)
                End If
            End If

            Return Ret
        End Function

    End Class

#End Region

    '======================================================================================================
#Region "Properties"

    ''' <summary>
    ''' Values 1 to 4 are the combo's indexes 0 to 3 plus one. The value is placed after -m in the
    ''' compression tool's command line.
    ''' </summary>
    Enum CompressionRatiosEnum
        Low = 1
        Normal = 2
        High = 3
        Highest = 4
    End Enum

    ''' <summary>
    ''' Which of the three radio buttons is selected; RadioSwitch keeps the other two unchecked.
    ''' </summary>
    Private Enum DatabaseSwitchesEnum
        Current = 1
        Choosen = 2
        NewOne = 3
    End Enum

    Enum FormModesEnum
        Backup = 1
        Restore = 2
    End Enum

#End Region

    '======================================================================================================
#Region "New & InitializeComponent"

    ''' <summary>
    ''' Builds the controls, then selects the Normal ratio and the current-database option. The mode
    ''' constructor runs this first.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        Initializer()
    End Sub

#End Region

    '======================================================================================================
#Region "Imports & declarations"

    ''' <summary>
    ''' ANSI volume query, used only to read a drive's serial number. The string parameters are
    ''' passed as VB by-reference strings, and the buffer sizes are 0 because only the serial is
    ''' wanted.
    ''' </summary>
    <DllImport("Kernel32", EntryPoint:="GetVolumeInformationA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function GetVolumeInformation( _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpRootPathName As String, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpVolumeNameBuffer As String, _
        ByVal nVolumeNameSize As Integer, _
        ByRef lpVolumeSerialNumber As Integer, _
        ByVal lpMaximumComponentLength As Integer, _
        ByVal lpFileSystemFlags As Integer, _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFileSystemNameBuffer As String, _
        ByVal nFileSystemNameSize As Integer _
    ) As Integer
    End Function

#End Region

    '======================================================================================================
#Region "Form functions"

    ''' <summary>
    ''' Sets the mode after the default constructor has laid out the form, then reshapes the layout
    ''' for Restore; Backup keeps the designer layout.
    ''' </summary>
    Sub New(ByVal pFormMode As FormModesEnum)
        Me.New()

        gFormMode = pFormMode

        ModifyFormByOpenMode()
    End Sub

    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click
        If gFormMode = FormModesEnum.Backup Then
            StartBackup()
        Else
            StartRestore()
        End If
    End Sub

    ''' <summary>
    ''' Validates, then restores into either the current database file or the name in the text box,
    ''' which covers both the chosen and the new database options. Unlike backup, it does not lock
    ''' the form's controls.
    ''' </summary>
    Private Sub StartRestore()
        Try
            If Not ValidateEntries() Then Exit Sub

            Dim Database As String

            If rdoCurrentDatabase.Checked Then
                Database = DatabaseFileName
            Else
                Database = txtDatabaseFileName.Text
            End If

            ManageRestoreDatabaseFromDiskettes(Database)

        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, clears the stop flag and locks the form, optionally compacts and repairs the
    ''' source, then compresses it and writes it to diskettes. Every exit, including the early Exit
    ''' Sub statements, passes through Finally, which unlocks the form.
    ''' </summary>
    Private Sub StartBackup()
        Try
            If Not ValidateEntries() Then Exit Sub

            gStopBackup = False
            ModifyFormByBackupState(True)

            Dim Database As String
            Dim DatabaseConnectionString As String

            If rdoCurrentDatabase.Checked Then

                Database = DatabaseFileName

            Else

                Database = txtDatabaseFileName.Text
                ' Only a chosen file needs its own connection string; the current database is
                ' repaired through the shared main connection.
                DatabaseConnectionString = BuildOleConnectionString(Database, , , , OleConnectionOpenModesEnum.ShareDenyNone)

            End If

            If chkRepairDatabase.Checked Then
                SetStatus(SwitchStrings("جاري إصلاح القاعدة...", "Fixing database..."))

                Dim Success As Boolean

                If rdoCurrentDatabase.Checked Then
                    Success = CompactAndRepairDatabase(SharedLibraryResourcesManager.OleMainConnection)
                Else
                    Success = CompactAndRepairDatabase(DatabaseConnectionString, Database)
                End If

                SetStatus("")
                ' A failed repair lets the user either continue with the unrepaired file or stop
                ' the backup.
                If Not Success Then
                    If MsgBoxEx(SwitchStrings("فشلت عملية ضغط وإصلاح قاعدة البيانات لأن نسخة أخرى من البرنامج تستعمل نفس قاعدة البيانات الآن", "Fixing database failed because another instance of the application is using the database") & vbNewLine & _
                        SwitchStrings("هل تريد المتابعة دون إصلاح القاعدة؟", "Do you want to proceed without fixing the database ?"), _
                        MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            ' The ratio is the combo index plus one, so index 1, which Initializer selects, maps
            ' to Normal.
            ManageBackupDatabaseOnDiskettes(Database, txtBackupName.Text, txtBackupDescription.Text, CType(cboCompressionRatio.SelectedIndex + 1, CompressionRatiosEnum))

        Catch ex As Exception
            ErrorMessage(ex)
        Finally
            ModifyFormByBackupState(False)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False to stop the operation. In Backup mode a chosen file must exist. In Restore
    ''' mode a missing file is only reported, since the restored database will be created under that
    ''' name. Restore mode also asks for confirmation before an existing database would be
    ''' overwritten.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Dim Proceed As Boolean = True

        Try
            ' This local hides the imported DatabaseFileName, which is why the current database is
            ' named through MRConstants below.
            Dim DatabaseFileName As String = txtDatabaseFileName.Text

            If rdoChooseDatabase.Checked Then

                If DatabaseFileName = "" Then

                    txtDatabaseFileName.Focus()
                    MsgBoxEx("ادخل اسم قاعدة البيانات", _
                        "Please enter database file name", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                    Proceed = False
                    Return Proceed

                ElseIf Not IO.File.Exists(DatabaseFileName) Then

                    ' Only a backup needs the file to exist; a restore goes on with Proceed still
                    ' True after informing the user.
                    If gFormMode = FormModesEnum.Backup Then

                        MsgBoxEx(SwitchStrings("قاعدة البيانات ", "Database: ") & vbNewLine & vbNewLine & _
                            DatabaseFileName & vbNewLine & _
                            vbNewLine & SwitchStrings("غير موجودة", "Does not exist"), _
                            MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                        Proceed = False

                    Else

                        MsgBoxEx(SwitchStrings("قاعدة البيانات ", "Database: ") & vbNewLine & vbNewLine & _
                                DatabaseFileName & vbNewLine & _
                                vbNewLine & SwitchStrings("غير موجودة", "Does not exist") & vbNewLine & _
                                SwitchStrings("سوف يتم حفظ القاعدة المستعادة بهذا الاسم", "Restored database will be saved using this name"), _
                                MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)

                    End If

                    txtDatabaseFileName.Focus()

                End If

            End If

            ' Restore confirmations cover three cases: overwriting the current database, picking
            ' the current database by its path, or picking any other file that already exists. A
            ' new file name needs no confirmation.
            If gFormMode = FormModesEnum.Restore Then

                If rdoCurrentDatabase.Checked Then
                    If MsgBoxEx(SwitchStrings("سوف يتم استبدال القاعدة الحالية:", "Do you want to substitute the current database: ") & vbNewLine & vbNewLine & _
                        MRConstants.DatabaseFileName & vbNewLine & vbNewLine & SwitchStrings("بالقاعدة المستعادة", "With the restored database ?") & vbNewLine & _
                        SwitchStrings("هل تريد المتابعة؟", ""), MsgBoxStyle.OKCancel + MsgBoxStyle.Exclamation) = MsgBoxResult.Cancel Then
                        Return False
                    End If
                ElseIf DatabaseFileName = MRConstants.DatabaseFileName Then

                    If MsgBoxEx(SwitchStrings("القاعدة التي اخترتها هي القاعدة الحالية وسوف يتم استبدالها بالقاعدة المستعادة", "The database you selected is the current database and will be replaced with the restored database") & vbNewLine & _
                        SwitchStrings("هل تريد المتابعة؟", "Do you want to proceed ?"), MsgBoxStyle.OKCancel + MsgBoxStyle.Exclamation) = MsgBoxResult.Cancel Then
                        Return False
                    End If

                ElseIf File.Exists(DatabaseFileName) Then

                    If MsgBoxEx(SwitchStrings("قاعدة البيانات ", "Database:") & _
                        vbNewLine & vbNewLine & DatabaseFileName & vbNewLine & vbNewLine & _
                        SwitchStrings("موجودة مسبقاً", "Already exists") & _
                        vbNewLine & SwitchStrings("سوف يتم استبدالها بالقاعدة المستعادة", "And will be replaced with the restored database") & vbNewLine & _
                        SwitchStrings("هل تريد المتابعة؟", "Do you want to proceed ?"), MsgBoxStyle.OKCancel + MsgBoxStyle.Exclamation) = MsgBoxResult.Cancel Then
                        Proceed = False
                    End If
                End If

            End If

        Catch ex As Exception
            ErrorMessage(ex)
        End Try

        Return Proceed

    End Function

    ''' <summary>
    ''' Enables or disables the form's direct child controls. Labels and buttons are left alone so
    ''' that ModifyFormByBackupState can set each button by itself. Controls inside containers
    ''' follow their container's Enabled state.
    ''' </summary>
    Private Sub EnableControls(ByVal pEnable As Boolean)
        For Each ctrl As Control In Me.Controls
            If Not (TypeOf ctrl Is Label) AndAlso Not (TypeOf ctrl Is Button) Then
                ctrl.Enabled = pEnable
            End If
        Next
    End Sub

    ''' <summary>
    ''' Can run while an operation is in progress, because SetStatus pumps window messages with
    ''' DoEvents.
    ''' </summary>
    Private Sub btnAbort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        If gFormMode = FormModesEnum.Backup Then
            AbortBackup()
        Else
            AbortRestore()
        End If
    End Sub

    Private Sub AbortRestore()

    End Sub

    ''' <summary>
    ''' After confirmation only the flag is set, and the running backup stops at its next check. The
    ''' form is unlocked here at once rather than when the backup returns.
    ''' </summary>
    Private Sub AbortBackup()

        If MsgBoxEx("هل تريد بالتأكيد إنهاء العملية", "Do you want to abort the process ?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation) = MsgBoxResult.Yes Then
            StopBackup()

            MsgBoxEx("تم إنهاء النسخ الاحتياطي قبل أن يكتمل", "Backup aborted", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)

            ModifyFormByBackupState(False)
        End If

    End Sub

    ''' <summary>
    ''' Index 1 selects Normal compression; RadioSwitch(Current) unchecks the other radio buttons
    ''' and disables the file name box.
    ''' </summary>
    Private Sub Initializer()
        cboCompressionRatio.SelectedIndex = 1
        RadioSwitch(DatabaseSwitchesEnum.Current)
    End Sub

    ''' <summary>
    ''' Sets the flag that the backup routines poll. It does not interrupt a file copy or a
    ''' compression run that is already under way.
    ''' </summary>
    Public Sub StopBackup()
        gStopBackup = True
    End Sub

    Public Sub StopRestore()
        gStopRestore = False
    End Sub

    ''' <summary>
    ''' Shows the message with OK and Cancel. Cancel sets the backup stop flag and returns True. OK
    ''' returns False, which the diskette loops take as "try again". The flag is set in restore mode
    ''' too.
    ''' </summary>
    Private Function Message(ByVal pMessage As String) As Boolean

        If MsgBoxEx(pMessage & vbNewLine & vbNewLine & _
                SwitchStrings("(اضغط إلغاء الأمر لإنهاء العملية)", "(Press 'Cancel' to abort the process)"), _
                MsgBoxStyle.OKCancel + MsgBoxStyle.Exclamation) = MsgBoxResult.Cancel Then
            StopBackup()
            Return True
        End If

    End Function

    ''' <summary>
    ''' DoEvents repaints the label and also lets queued clicks, such as Abort, run before the
    ''' caller continues.
    ''' </summary>
    Private Sub SetStatus(ByVal pStatus As String)
        lblStatus.Text = pStatus
        Application.DoEvents()
    End Sub

#End Region

    '======================================================================================================
#Region "Restore functions"

    ''' <summary>
    ''' Asks for diskettes 1, 2 and so on in turn and rebuilds the compressed file in a temp file. A
    ''' single span is copied whole; otherwise each span is read fully and appended. The first
    ''' diskette also supplies the description, the span count and the backup name shown on the
    ''' form. The archive is then extracted to the temp folder and passed to CopyRestoredDatabase. A
    ''' read IOException shows the broken-diskette message.
    ''' </summary>
    Public Function ManageRestoreDatabaseFromDiskettes(ByVal pDestinationDatabaseFileName As String) As Boolean
        Dim SpanReady As BackupSpanInfo
        Dim DescriptionFile As New DescriptionFile
        Dim BackupDatabaseFile As FileStream
        Dim SpanFile As FileStream
        Dim SpanOldFileName As String
        Dim SpanContent() As Byte
        Dim ContentSize As Integer
        Dim SpansCount As Integer
        Dim SpanOrdinal As Integer

        Try
            Dim TempBackupFileName As String = GetTempFileName()

            Do
                SpanOrdinal += 1

                SetStatus("طلب القرص رقم " & SpanOrdinal)
                ' The previous span's info is passed so that every span after the first must carry
                ' the same backup id.
                SpanReady = EnsureBackupDisketteExisting(SpanOrdinal, SpanReady)

                ' SpanOrdinal 0 is the cancel value returned by EnsureBackupDisketteExisting.
                If SpanReady.SpanOrdinal = 0 Then
                    BackupProcessFailiureMessage()
                    Return False
                End If

                ' Only the first diskette is read for the description file, and it fixes
                ' SpansCount for the loop condition.
                If SpanOrdinal = 1 Then
                    DescriptionFile.ReadDescriptionFile()
                    SpansCount = SpanReady.SpansCount

                    SpanOldFileName = DescriptionFile.GetInfo(DescriptionFile.DescriptionInfoEnum.DatabaseFileName)
                    txtBackupDescription.Text = DescriptionFile.GetUserDescription
                    txtBackupName.Text = SpanReady.BackupName
                End If

                ' SpansCount is set only on the first pass, so this shortcut can only be taken
                ' then.
                If SpansCount = 1 Then
                    SetStatus("الاستعادة من القرص...")
                    File.Copy("A:\" & SpanReady.SpanFileName, TempBackupFileName)
                    Exit Do
                End If

                SpanFile = File.OpenRead("A:\" & SpanReady.SpanFileName)
                ContentSize = SpanFile.Length
                ' The array is sized to the span file's length so that one Read call takes the
                ' whole file.
                ReDim SpanContent(ContentSize - 1)

                SpanFile.Read(SpanContent, 0, ContentSize)
                SpanFile.Close()

                ' The temp output is opened once, on the first span, and each later span is
                ' appended, so the diskettes must be read in ordinal order.
                If IsNothing(BackupDatabaseFile) Then
                    BackupDatabaseFile = File.OpenWrite(TempBackupFileName)
                End If

                SetStatus("الاستعادة من القرص رقم " & SpanOrdinal)
                BackupDatabaseFile.Write(SpanContent, 0, ContentSize)
            Loop While SpanOrdinal < SpansCount

            If Not IsNothing(BackupDatabaseFile) Then
                BackupDatabaseFile.Flush()
                BackupDatabaseFile.Close()
            End If

            ' The archive is extracted directly into the system temp folder.
            Dim TempDeCompressionFolderName As String = System.IO.Path.GetTempPath

            SetStatus("فك ضغط القاعدة المستعادة...")
            DeCompressDatabase(TempBackupFileName, TempDeCompressionFolderName)

            ' The backup file name entry holds the path of the temp copy that was compressed. Its
            ' file name alone, joined to the temp folder, is where the extracted database lands.
            Dim RestoredDatabaseFileName As String = System.IO.Path.Combine(TempDeCompressionFolderName, System.IO.Path.GetFileName(DescriptionFile.GetInfo(DescriptionFile.DescriptionInfoEnum.BackupFileName)))
            CopyRestoredDatabase(RestoredDatabaseFileName, pDestinationDatabaseFileName)

            ' Both temp files are removed only on this path; an exception skips the deletions.
            File.Delete(TempBackupFileName)
            File.Delete(RestoredDatabaseFileName)

            Return True
        Catch ioerror As System.IO.IOException
            BrokenDisketteMessage(True)
        Catch ex As Exception
            ErrorMessage(ex)
        Finally
            SetStatus("")
        End Try

    End Function

    ''' <summary>
    ''' Returns the one name present in the post list but not in the pre list. It sorts both lists
    ''' and takes the first index where they differ; if every shared index matches, the extra name
    ''' is the last one. Example: pre {a, c} and post {c, b, a} sort to {a, c} and {a, b, c}; index
    ''' 1 differs, giving b. Both arrays are sorted in place, so the caller sees them reordered.
    ''' </summary>
    Private Function GetAddedFileName(ByVal pPreFileNames() As String, ByVal pPostFileNames() As String) As String
        If IsArray(pPreFileNames) And IsArray(pPreFileNames) Then
            Array.Sort(pPreFileNames)
            Array.Sort(pPostFileNames)

            Dim MaxPre As Integer = UBound(pPreFileNames)
            Dim MaxLast As Integer = UBound(pPostFileNames)
            Dim Index As Integer

            If MaxLast <= MaxPre Then Return Nothing
            ' With one more name in the post list, the loop compares up to its second-to-last
            ' index, and the last index is the fallback.
            MaxLast -= 1

            For Index = 0 To MaxLast
                If pPreFileNames(Index) <> pPostFileNames(Index) Then
                    Return pPostFileNames(Index)
                End If
            Next Index

            Return pPostFileNames(MaxLast + 1)
        End If
    End Function

    ''' <summary>
    ''' Checks that the restored file opens as a database by opening it exclusively. Returns True
    ''' only if the open succeeds, and the connection is closed in every case.
    ''' </summary>
    Private Function TestRestoredDatabase(ByVal pRestoredDatabaseFileName As String) As Boolean
        Dim DatabaseTestConnection As OleDb.OleDbConnection
        Try
            SetStatus("اختبار القاعدة المستعادة للتأكد من سلامتها...")

            DatabaseTestConnection = New OleDb.OleDbConnection(BuildOleConnectionString(pRestoredDatabaseFileName, , , , OleConnectionOpenModesEnum.Exclusive))
            OpenConnection(DatabaseTestConnection)

            Return True
        Catch ex As Exception
            ErrorMessage(ex)
        Finally
            CloseConnection(DatabaseTestConnection)
        End Try
    End Function

    ''' <summary>
    ''' Tests the restored file, then copies it over the destination, overwriting it. When the
    ''' destination is the current database, the main connection is closed first so the file can be
    ''' replaced. Otherwise the user may switch to the restored file as the new current database.
    ''' Finally reopens the main connection whatever the outcome.
    ''' </summary>
    Private Function CopyRestoredDatabase(ByVal pRestoredFileName As String, ByVal pDestinationFileName As String) As Boolean
        Try

            ' An invalid restored file leaves the destination untouched.
            If Not TestRestoredDatabase(pRestoredFileName) Then
                MsgBoxEx("فشلت عملية الاستعادة" & vbNewLine & "القاعدة المستعادة غير صالحة", "Restoration failed because the database been restored is invalid", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical)
                Return False
            End If

            ' Compared by exact string equality against the current database path.
            Dim CopyingToCurrentDatabase As Boolean = pDestinationFileName = DatabaseFileName

            If CopyingToCurrentDatabase Then
                CloseConnection(SharedLibraryResourcesManager.OleMainConnection)
            End If

            Try
                ' A copy that throws, such as on a file another process holds, is reported as the
                ' database being in use.
                File.Copy(pRestoredFileName, pDestinationFileName, True)

            Catch ex As Exception
                ErrorMessage(ex)

                MsgBoxEx(SwitchStrings("فشلت عملية الاستعادة", "Restoration failed") & vbNewLine & _
                    SwitchStrings("لأن القاعدة", "Because the database:") & vbNewLine & vbNewLine & pDestinationFileName & vbNewLine & vbNewLine & _
                    SwitchStrings("مستخدمة حالياً بواسطة نسخة أخرى من البرنامج", "Is already in use be another instance of the application"), MsgBoxStyle.Critical + MsgBoxStyle.OKOnly)

                Return False
            End Try

            If Not CopyingToCurrentDatabase Then
                If MsgBoxEx(SwitchStrings("هل تريد الارتباط بقاعدة البيانات المستعادة", "Do you want to connect to the restored database:") & vbNewLine & vbNewLine & pDestinationFileName & vbNewLine & vbNewLine & _
                    SwitchStrings("لتصبح القاعدة الحالية ؟", "To become the current database ?"), _
                    MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation) = MsgBoxResult.Yes Then

                    ' The current path is changed before the connection attempt, so it stays
                    ' changed even if connecting fails.
                    DatabaseFileName = pDestinationFileName

                    If EstablishMainConnection(pDestinationFileName, OleConnectionOpenModesEnum.Exclusive) = EstablishOleConnectionResultsEnum.Success Then
                        MsgBoxEx(SwitchStrings("تم بنجاح الارتباط بقاعدة البيانات المستعادة", "Connecting to the restored database") & vbNewLine & vbNewLine & pDestinationFileName & vbNewLine & vbNewLine & SwitchStrings("وأصبحت القاعدة الحالية", "accomplished successfully, and it becoms the current database"), MsgBoxStyle.Information)
                    Else
                        MsgBoxEx("فشلت محاولة الارتباط بقاعدة البيانات المستعادة", "Failed to connecte to the restored database", MsgBoxStyle.Exclamation)
                    End If
                End If
            End If

            MsgBoxEx("نجحت عملية الاستعادة من الأقراص", "Restoration completed successfully", MsgBoxStyle.OKOnly + MsgBoxStyle.Information)

            Return True
        Catch ex As Exception
            ErrorMessage(ex)
        Finally
            OpenConnection(SharedLibraryResourcesManager.OleMainConnection)
        End Try
    End Function

#End Region

    '======================================================================================================
#Region "Backup functions"

    ''' <summary>
    ''' Writes the diskette count in words: special phrases for one and two, and NumberToText for
    ''' larger counts.
    ''' </summary>
    Private Sub BackupProcessReport(ByVal pDatabaseFileName As String, ByVal pSpansCount As Integer)
        Dim SpanCountDescription As String

        If pSpansCount = 1 Then
            SpanCountDescription = SwitchStrings("قرص واحد", "One diskette")
        ElseIf pSpansCount = 2 Then
            SpanCountDescription = SwitchStrings("قرصين", "Two diskettes")
        Else
            SpanCountDescription = NumberToText(pSpansCount) & SwitchStrings(" أقراص", " Diskettes")
        End If

        MsgBoxEx(SwitchStrings("تم بنجاح إنشاء نسخة احتياطية لقاعدة البيانات:", "Backup completed successfully for database:") & vbNewLine & vbNewLine & pDatabaseFileName & vbNewLine & vbNewLine & _
                SwitchStrings("على ", "On ") & SpanCountDescription, _
            MsgBoxStyle.OKOnly Or MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' Closes the main connection, copies the database to a temp file, compresses that copy into
    ''' another temp file, builds the description, writes to diskettes, deletes both temp files and
    ''' reports. Finally reopens the main connection.
    ''' </summary>
    Public Function ManageBackupDatabaseOnDiskettes(ByVal pDatabaseFileName As String, Optional ByVal pBackupName As String = "", Optional ByVal pBackupDescription As String = "", Optional ByVal pCompressionRatio As CompressionRatiosEnum = CompressionRatiosEnum.Normal) As Boolean

        Try
            CloseConnection(SharedLibraryResourcesManager.OleMainConnection)

            Dim CompressedDatabaseFileName As String
            Dim TempDatabaseFileName As String = GetTempFileName()
            Dim Ready As Boolean

            CompressedDatabaseFileName = GetTempFileName()
            ' Compression works on the temp copy, so the copy's file name is what the archive
            ' stores and what the restore later looks for.
            System.IO.File.Copy(pDatabaseFileName, TempDatabaseFileName)

            SetStatus("جاري ضغط القاعدة...")
            Ready = CompressDatabase(TempDatabaseFileName, CompressedDatabaseFileName, pCompressionRatio)

            ' With no name typed, the name is the application name, then "_Backup_" and the
            ' current date as day-month-year without leading zeros.
            If pBackupName = "" Then pBackupName = FormatAutoBackupName()
            ' The user text is separated from the marker line by a line break; GetUserDescription
            ' later splits at the marker.
            If pBackupDescription <> "" Then pBackupDescription &= vbNewLine
            ' The temp copy's path is recorded as the backup file name, which the restore uses to
            ' locate the extracted file.
            pBackupDescription &= DescriptionFile.FormatBackupDescription(pDatabaseFileName, TempDatabaseFileName, pBackupName)

            ' A failed compression leaves nothing to put on the diskettes. An abort is read where
            ' the diskettes are asked for.
            If Ready Then Ready = DistributeDatabaseFileOnDiskettes(CompressedDatabaseFileName, pBackupName, pBackupDescription)

            SetStatus("")

            File.Delete(TempDatabaseFileName)
            File.Delete(CompressedDatabaseFileName)

            If Ready Then
                ' gSpansCount was set by whichever copy routine ran.
                BackupProcessReport(pDatabaseFileName, gSpansCount)
            Else
                BackupProcessFailiureMessage()
            End If

            Return Ready

        Catch ex As Exception
            ErrorMessage(ex)

        Finally
            OpenConnection(SharedLibraryResourcesManager.OleMainConnection)
        End Try

    End Function

    ''' <summary>
    ''' Chooses between one diskette and spanning by the archive size plus the description file's
    ''' rounded size. Example: a 1,000,000-byte archive with a 700-byte description counts as
    ''' 1,001,024 bytes, which fits within 1,457,664, so one diskette is used.
    ''' </summary>
    Public Function DistributeDatabaseFileOnDiskettes(ByVal pFileName As String, ByVal pBackupName As String, ByVal pBackupDescription As String) As Boolean

        Try
            ' The description file is counted in whole 512-byte blocks of its UTF-8 bytes. Example:
            ' a 700-byte description needs 2 blocks, so 1024 bytes are counted; an empty
            ' description counts 0.
            Dim DescriptionSize As Integer = IntegerDivision(System.Text.Encoding.UTF8.GetByteCount(pBackupDescription), 512) * 512 'Descriptiom file block size = 512
            Dim DatabaseFileSize As Long = FileLen(pFileName) + DescriptionSize
            Dim BackupProcessOK As Boolean

            ' A size exactly equal to the capacity still goes on one diskette.
            If DatabaseFileSize <= cDisketteSize Then
                BackupProcessOK = CopyBackupOnOneDiskette(pFileName, pBackupName, pBackupDescription)
            Else
                BackupProcessOK = SpanFileOverDiskettes(pFileName, pBackupName, pBackupDescription)
            End If

            Return BackupProcessOK

        Catch ex As Exception
            ErrorMessage(ex)
        End Try

    End Function

    ''' <summary>
    ''' Waits for any diskette, erases it, copies the archive as span 1 of 1 under a fresh id, then
    ''' writes the description file. Returns False on cancel, on abort or on a failed erase.
    ''' </summary>
    Private Function CopyBackupOnOneDiskette(ByVal pFileName As String, ByVal pBackupName As String, ByVal pBackupDescription As String) As Boolean
        Try
            SetStatus("طلب القرص...")

            ' An abort already requested, or Cancel at the prompt, ends here before the diskette
            ' is touched.
            If gStopBackup OrElse Not EnsureDisketteExisting() Then Return False
            ' Set before erasing, so the report shows one diskette.
            gSpansCount = 1
            If EraseDiskette() AndAlso Not gStopBackup Then
                SetStatus("نسخ القاعدة إلى القرص...")
                File.Copy(pFileName, FormatBackupSpanName(pBackupName, Guid.NewGuid, 1, 1), True)
            Else
                Return False
            End If
            ' The description file is written after the span file, on the same diskette.
            Dim DescriptionFile As New DescriptionFile(pBackupDescription)

            DescriptionFile.WriteDescriptionFile()

            ' An abort taken while the status showed is not reported as success.
            Return Not gStopBackup
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Shows the read or the write failure text, then the generic backup failure message in both
    ''' cases.
    ''' </summary>
    Private Sub BrokenDisketteMessage(ByVal pRead As Boolean)

        If pRead Then

            MsgBoxEx("لا يمكن القراءة من القرص المرن. القرص معطوب", "Failed to read from the diskette", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical)

        Else

            MsgBoxEx(SwitchStrings("لا يمكن الكتابة على القرص المرن", "Failed to write to the diskette") & vbNewLine & _
                SwitchStrings("قد يكون القرص محمي من الكتابة أو قد يكون معطوباً", "it might be write-protected or not working"), _
                MsgBoxStyle.OKOnly + MsgBoxStyle.Critical)

        End If

        BackupProcessFailiureMessage()

    End Sub

    ''' <summary>
    ''' Splits the archive across as many diskettes as needed, each holding one span file named with
    ''' a shared backup id, its ordinal and the total. The first diskette also carries the
    ''' description, so its span holds that many fewer archive bytes. Example: a 3,000,000-byte
    ''' archive with a 700-byte description counts as 3,001,024 bytes, giving 3 spans of 1,456,640,
    ''' 1,457,664 and 85,696 bytes, which add up to 3,000,000.
    ''' </summary>
    Private Function SpanFileOverDiskettes(ByVal pFileName As String, ByVal pBackupName As String, ByVal pBackupDescription As String) As Boolean
        Dim DatabaseFile As FileStream
        Dim SpanContentSize As Integer
        Dim FileBytesRead As Integer
        Dim SpanContent() As Byte
        Dim SpanFileName As String
        Dim SpanFile As FileStream
        Dim DescriptionFile As DescriptionFile
        Dim SpanOrdinal As Integer
        Dim PreviousDisketteSerialNo As Integer

        Try
            DatabaseFile = File.OpenRead(pFileName)

            Dim DescriptionSize As Integer = IntegerDivision(System.Text.Encoding.UTF8.GetByteCount(pBackupDescription), 512) * 512 'Descriptiom file block size = 512
            Dim DatabaseFileSize As Integer = DatabaseFile.Length + DescriptionSize
            ' Ceiling of the padded total over the diskette capacity: 3,001,024 / 1,457,664 is
            ' about 2.06, which becomes 3.
            Dim SpanCount As Integer = IntegerDivision(DatabaseFileSize, cDisketteSize)
            Dim BackupID As Guid = Guid.NewGuid

            DescriptionFile = New DescriptionFile(pBackupDescription)
            ' Set before the first diskette is written, so the count reflects the plan.
            gSpansCount = SpanCount

            Do
                SpanOrdinal += 1

                SetStatus("طلب القرص رقم " & SpanOrdinal)
                ' Checked once per diskette, so an abort during a span write takes effect before
                ' the next span.
                If gStopBackup Then Return False

                ' The serial is passed by reference and updated there, so each span must go on a
                ' diskette whose volume serial differs from the one before.
                If Not EnsureAnotherDisketteInDrive(PreviousDisketteSerialNo, SpanOrdinal) Then
                    BackupProcessFailiureMessage()
                    Return False
                End If

                If Not EraseDiskette() Then Return False

                ' Measured against the padded total: on the last span this is what remains, 85,696
                ' bytes in the example.
                SpanContentSize = Math.Min(cDisketteSize, DatabaseFileSize - FileBytesRead)
                SetStatus("كتابة الجزء رقم " & SpanOrdinal & "...")

                ' Only the first span gives up room for the description file; with an empty
                ' description, nothing is written.
                If SpanOrdinal = 1 And DescriptionSize > 0 Then
                    SpanContentSize -= DescriptionSize
                    DescriptionFile.WriteDescriptionFile()
                End If

                ReDim SpanContent(SpanContentSize - 1)
                DatabaseFile.Read(SpanContent, 0, SpanContentSize)

                ' Advances by a full diskette even after the first span, because the description's
                ' share is part of the padded total. After span 1 in the example, 3,001,024 minus
                ' 1,457,664 leaves 1,543,360, exactly the archive bytes still unread.
                FileBytesRead += cDisketteSize

                SpanFileName = FormatBackupSpanName(pBackupName, BackupID, SpanOrdinal, SpanCount)

                SpanFile = File.OpenWrite(SpanFileName)
                SpanFile.Write(SpanContent, 0, SpanContentSize)
                SpanFile.Flush()
                SpanFile.Close()
            Loop While SpanOrdinal < SpanCount

            ' An abort requested during the last span still reports failure.
            Return Not gStopBackup

        Catch ioerror As System.IO.IOException
            BrokenDisketteMessage(False)
        Catch ex As Exception
            ErrorMessage(ex)
        Finally
            ' The source archive stream is closed on every path; each span stream is closed right
            ' after it is written.
            If Not IsNothing(DatabaseFile) Then DatabaseFile.Close()
        End Try

    End Function

    Private Sub BackupProcessFailiureMessage()
        MsgBoxEx("فشلت عملية النسخ الاحتياطي", "Backup failed", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Loops until the diskette in drive A holds the wanted span, or until the user cancels, which
    ''' returns a default value with SpanOrdinal 0. The first .mrb file found is parsed by its name.
    ''' Span 1 may come from any backup, but later spans must carry the id in pPreviousSpanInfo.
    ''' When the user presses OK at a prompt, the loop reads the drive again.
    ''' </summary>
    Private Function EnsureBackupDisketteExisting(ByVal pSpanNo As Integer, ByVal pPreviousSpanInfo As BackupSpanInfo) As BackupSpanInfo
        'Does a diskette exist ?
        'Does a diskette contain backup ?
        'Does the existing diskette contain the right backup ?
        'Does the existing diskette contain the right span of the correct backup ?
        'Does the existing backup diskette is the same of the previous one ?

        Dim BackupFiles() As String
        Dim SerialNo As Integer
        Dim PreviousSerialNo As Integer

        Try
            Do

                ' A serial of 0 is taken to mean no readable diskette in the drive.
                SerialNo = GetDriveSerialNo("A")

                If SerialNo <> PreviousSerialNo Or SerialNo = 0 Then

                    If SerialNo <> 0 Then
                        BackupFiles = Directory.GetFiles("A:\", "*." & cBackupFileExtension)
                    Else
                        If Message(" الرجاء إدخال القرص رقم " & pSpanNo & " من النسخة الاحتياطية") Then
                            Return New BackupSpanInfo
                        End If
                        Continue Do
                    End If

                    ' A diskette with no .mrb file is reported; OK retries and Cancel gives up.
                    If SerialNo <> 0 AndAlso (Not IsArray(BackupFiles) OrElse BackupFiles.Length = 0) Then
                        If Not Message("القرص المرن لايحوي نسخة احتياطية لقاعدة البيانات" & vbNewLine & _
                            "أدخل القرص الأول من النسخة الاحتياطية") Then Continue Do
                        Return New BackupSpanInfo
                    End If

                    ' Only the first listed backup file is examined. A name that does not match
                    ' the pattern parses to SpanOrdinal 0, so it is treated as the wrong span.
                    Dim FileInfo As BackupSpanInfo = GetBackupFileInfo(System.IO.Path.GetFileName(BackupFiles(0)))

                    ' The correct span has the right ordinal and, after the first diskette, the
                    ' same backup id.
                    If FileInfo.SpanOrdinal = pSpanNo AndAlso (pSpanNo = 1 OrElse FileInfo.ID = pPreviousSpanInfo.ID) Then
                        Return FileInfo
                    End If

                    If FileInfo.SpanOrdinal <> pSpanNo AndAlso Message("القرص المرن هو القرص رقم " & _
                                   FileInfo.SpanOrdinal & " من النسخة الاحتياطية " & _
                                   FileInfo.BackupName & _
                                   " الرجاء إدخال القرص رقم " & pSpanNo) Then
                        Return New BackupSpanInfo
                    End If

                    ' The right ordinal under a different backup's id also leads to a prompt.
                    If pSpanNo > 1 Then
                        If FileInfo.ID <> pPreviousSpanInfo.ID Then
                            If Message(" الرجاء إدخال القرص رقم " & pSpanNo & " من النسخة الاحتياطية") Then
                                Return New BackupSpanInfo
                            End If
                        End If
                    End If

                End If

            Loop

        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    Private Function GetBackupFileInfo(ByVal pFileName As String) As BackupSpanInfo
        Dim BackupName As String
        Dim ID As String
        Dim SpanOrdinal As Integer
        Dim SpansCount As Integer
        Dim BackupNameSeperatorIndex, IDSeperatorIndex, SpanOrdinalSeperatorIndex, SpansCountSeperatorIndex As Integer

        If pFileName = "" Then
            Return New BackupSpanInfo
        ElseIf Not pFileName Like "*" & cBackupFileNameSeparator & "{*}" & cBackupFileNameSeparator & "???" & cBackupFileNameSeparator & "???" & "." & cBackupFileExtension Then
            Return New BackupSpanInfo
        End If

        ' InStr positions are 1-based, and the backup name is taken up to the first @.
        BackupNameSeperatorIndex = InStr(1, pFileName, cBackupFileNameSeparator)
        IDSeperatorIndex = InStr(BackupNameSeperatorIndex + 1, pFileName, cBackupFileNameSeparator)
        SpanOrdinalSeperatorIndex = InStr(IDSeperatorIndex + 1, pFileName, cBackupFileNameSeparator)
        SpansCountSeperatorIndex = InStr(SpanOrdinalSeperatorIndex + 1, pFileName, ".")

        BackupName = Mid$(pFileName, 1, BackupNameSeperatorIndex - 1)
        ID = Mid$(pFileName, BackupNameSeperatorIndex + 1, IDSeperatorIndex - BackupNameSeperatorIndex - 1)
        ' Mid$ returns strings, which are converted to Integer on assignment, so "002" becomes 2.
        SpanOrdinal = Mid$(pFileName, IDSeperatorIndex + 1, SpanOrdinalSeperatorIndex - IDSeperatorIndex - 1)
        SpansCount = Mid$(pFileName, SpanOrdinalSeperatorIndex + 1, SpansCountSeperatorIndex - SpanOrdinalSeperatorIndex - 1)

        GetBackupFileInfo = New BackupSpanInfo(pFileName, BackupName, ID, SpanOrdinal, SpansCount)
    End Function

    ''' <summary>
    ''' Prompts for the requested diskette until one with a new, non-zero serial is in the drive. It
    ''' then stores that serial in the by-reference argument and returns True. Cancel at any prompt
    ''' returns False. The first span starts from 0, so any diskette that is present is accepted.
    ''' </summary>
    Private Function EnsureAnotherDisketteInDrive(ByRef pPreviousDisketteSerialNo As Integer, ByVal pRequestedDisketteOrdinal As Integer) As Boolean
        Dim CurrentDisketteSerialNo As Integer

        Try
            Dim PreviousSerialNo As Integer = pPreviousDisketteSerialNo

            Do
                If Message("أدخل القرص رقم" & pRequestedDisketteOrdinal & "ثم اضغط موافق ") Then
                    Return False
                End If

                CurrentDisketteSerialNo = GetDriveSerialNo("A")

                If CurrentDisketteSerialNo = 0 Then
                    If Not Message("لا يوجد قرص مرن في السواقة" & vbNewLine & _
                            "أدخل القرص رقم" & pRequestedDisketteOrdinal & "ثم اضغط موافق") Then Continue Do
                    Return False
                ElseIf PreviousSerialNo = CurrentDisketteSerialNo Then
                    If Not Message("مازال القرص السابق موجوداً في السواقة" & vbNewLine & _
                            "أدخل القرص رقم" & pRequestedDisketteOrdinal & "ثم اضغط موافق ") Then Continue Do
                    Return False
                Else
                    pPreviousDisketteSerialNo = CurrentDisketteSerialNo
                    Return True
                End If
            Loop

        Catch ex As Exception
            ErrorMessage(ex)
        End Try

    End Function

    ''' <summary>
    ''' Passes its own return variable as the serial output, so the function returns whatever serial
    ''' the API wrote; the code treats 0 as no diskette.
    ''' </summary>
    Private Function GetDriveSerialNo(ByVal pDriveLetter As Char) As Integer
        Dim RetStrDriveVolName As String

        GetVolumeInformation(pDriveLetter & ":\", vbNullString, 0&, GetDriveSerialNo, 0&, 0&, RetStrDriveVolName, 0&)
    End Function

    ''' <summary>
    ''' Rounds a quotient up to the next whole number: 700 / 512 gives 2, 1024 / 512 gives 2, and 0
    ''' / 512 gives 0.
    ''' </summary>
    Private Function IntegerDivision(ByVal pDivided As Integer, ByVal pDividor As Integer) As Integer
        Dim Result As Double = pDivided / pDividor
        If Int(Result) <> Result Then
            Return Int(Result) + 1
        Else
            Return CInt(Result)
        End If
    End Function

    ''' <summary>
    ''' The d-M-yyyy format gives day and month without leading zeros.
    ''' </summary>
    Private Function FormatAutoBackupName() As String
        Return MRConstants.ApplicationName & "_Backup_" & Format(Now, "d-M-yyyy")
    End Function

    Private Function FormatBackupSpanName(ByVal pBackupName As String, ByVal pID As Guid, ByVal pSpanNo As Integer, ByVal pSpansCount As Integer) As String
        Return "A:\" & pBackupName & cBackupFileNameSeparator & "{" & pID.ToString & "}" & cBackupFileNameSeparator & pSpanNo.ToString.PadLeft(3, "0"c) & cBackupFileNameSeparator & pSpansCount.ToString.PadLeft(3, "0"c) & "." & cBackupFileExtension
    End Function

    ''' <summary>
    ''' Polls for a diskette; OK at the prompt checks again, and Cancel returns False.
    ''' </summary>
    Private Function EnsureDisketteExisting() As Boolean
        Try
            Do
                If Not IsDisketteExisting() Then
                    If Not Message("أدخل قرصاً مرناً في السواقة ثم اضغط موافق") Then
                        Continue Do
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            Loop

        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every file in the root of drive A. An empty diskette raises FileNotFoundException,
    ''' which counts as success. Any other IO error shows the write failure message and returns
    ''' False.
    ''' </summary>
    Private Function EraseDiskette() As Boolean
        Try
            SetStatus("حذف البيانات من القرص...")
            Kill("A:\*")

            Return True

        Catch ioerror As System.IO.FileNotFoundException
            EraseDiskette = True
        Catch ioerror As System.IO.IOException
            BrokenDisketteMessage(False)
        Catch ex As Exception
            ErrorMessage(ex)
        Finally
            SetStatus("")
        End Try
    End Function

    Private Function IsDisketteExisting() As Boolean
        Return GetDriveSerialNo("A") <> 0
    End Function

    ''' <summary>
    ''' Runs the compression tool in extract mode, overwriting without asking and writing into the
    ''' destination folder. Errors are shown but not returned to the caller.
    ''' </summary>
    Private Sub DeCompressDatabase(ByVal pCompressedFileName As String, ByVal pDestinationPath As String)
        Try
            Dim ShellLine As String = _
            GetCompressionUtilityFileName() & " e """ & pCompressedFileName & """ -y -o""" & pDestinationPath & """"
            ' Shell waits until the tool ends, because the extracted file is used right after.
            Shell(ShellLine, AppWinStyle.Hide, True)
        Catch ex As Exception
            ErrorMessage(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False when the tool cannot start or leaves an empty archive.
    ''' </summary>
    Private Function CompressDatabase(ByVal pDatabaseFileName As String, ByVal pDestinationFileName As String, Optional ByVal pCompressionRatio As CompressionRatiosEnum = CompressionRatiosEnum.Normal) As Boolean
        Try
            ' The enum concatenates as its number, so Normal gives -m2.
            Dim CompressionFileType As String = "-m" & pCompressionRatio
            Dim ShellLine As String = _
            GetCompressionUtilityFileName() & " a " & CompressionFileType & " """ & pDestinationFileName & """ """ & pDatabaseFileName & """"

            ' Shell waits until the tool ends. The compressed file is split right after this returns.
            Shell(ShellLine, AppWinStyle.Hide, True)
            Return FileLen(pDestinationFileName) > 0
        Catch ex As Exception
            ErrorMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' The tool is expected in the application folder under the name mrcdu.
    ''' </summary>
    Private Function GetCompressionUtilityFileName() As String
        Return SharedLibrary.SharedLibraryShared.GetApplicationPath() & "mrcdu"
    End Function

    ''' <summary>
    ''' Appends the text of a new GUID to the given name and returns it, so the result is the input
    ''' name followed by the GUID's digits and hyphens.
    ''' </summary>
    Private Function FormatCompressedFileName(ByVal pDatabaseFileName As String) As String

        pDatabaseFileName &= System.Guid.NewGuid.ToString
        Return pDatabaseFileName
    End Function

#End Region

#Region "RadioSwitches"
    '======================================================================================================
    Private Sub RadioSwitch(ByVal pSwitchedRadioButton As DatabaseSwitchesEnum)
        ' Calls made while a switch is in progress are ignored.
        If gLockSwitch Then Exit Sub
        gLockSwitch = True
        ' To make sure they are all off, even first time
        Select Case pSwitchedRadioButton
            Case DatabaseSwitchesEnum.Current
                rdoChooseDatabase.Checked = False
                rdoNewDatabase.Checked = False
                txtDatabaseFileName.Text = ""

            Case DatabaseSwitchesEnum.Choosen
                rdoCurrentDatabase.Checked = False
                rdoNewDatabase.Checked = False
                txtDatabaseFileName.Text = ""

            Case DatabaseSwitchesEnum.NewOne
                rdoCurrentDatabase.Checked = False
                rdoChooseDatabase.Checked = False
                ' A new database gets a suggested name in the backup folder, and the restore
                ' creates the file under that name.
                txtDatabaseFileName.Text = frmDatabase.SuggestFileName(MRConstants.BackupPath, "Backup")

        End Select

        ' Only the current-database option locks the file name box and the browse button.
        Dim Enable As Boolean = pSwitchedRadioButton <> DatabaseSwitchesEnum.Current
        txtDatabaseFileName.Enabled = Enable
        btnBrowseDatabaseFile.Enabled = Enable

        gLockSwitch = False
    End Sub

#End Region

#Region "Mode & State"

    ''' <summary>
    ''' Restore mode hides the backup-only warnings and the compression choice, and shows the
    ''' new-database option. It makes the name and description read-only because the restore fills
    ''' them from the first diskette. The description box grows by the freed combo height plus 10,
    ''' and the form shrinks by the warning label's height.
    ''' </summary>
    Private Sub ModifyFormByOpenMode()
        If gFormMode = FormModesEnum.Restore Then
            Me.Caption = New DualStrings("استعادة قاعدة بيانات", "Restore Database")
            lblAllDataWillBeLostWarning.Hide()
            lblWarning.Hide()

            rdoNewDatabase.Show()

            txtBackupName.ReadOnly = True
            txtBackupDescription.ReadOnly = True

            cboCompressionRatio.Hide()
            lblCompressionRatio.Hide()

            chkRepairDatabase.Caption = New DualStrings("إصلاح قاعدة البيانات بعد الاستعادة", "Compact and Repair database after restore")
            txtBackupDescription.Height += cboCompressionRatio.Height + 10

            Me.Height -= lblAllDataWillBeLostWarning.Height
        End If
    End Sub

    ''' <summary>
    ''' Locks the form while a backup runs, leaving Abort enabled with a normal cursor so it can
    ''' still be clicked. Start and Cancel stay disabled until the backup ends.
    ''' </summary>
    Private Sub ModifyFormByBackupState(ByVal pBackupStarted As Boolean)
        EnableControls(Not pBackupStarted)
        If pBackupStarted Then
            Cursor = Cursors.WaitCursor
            btnAbort.Cursor = Cursors.Default
        Else
            Cursor = Cursors.Default
        End If

        btnStart.Enabled = Not pBackupStarted
        btnAbort.Enabled = pBackupStarted
        btnCancel.Enabled = Not pBackupStarted
    End Sub
#End Region

    Private Sub btnBrowseDatabaseFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseDatabaseFile.Click
        ' The chosen path replaces the text box value; the file is checked only when Start is
        ' pressed.
        If ofdDatabase.ShowDialog = DialogResult.OK Then
            txtDatabaseFileName.Text = ofdDatabase.FileName
        End If
    End Sub

    Private Sub rdoCurrentDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCurrentDatabase.Click
        RadioSwitch(DatabaseSwitchesEnum.Current)
    End Sub

    Private Sub rdoChooseDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoChooseDatabase.Click
        RadioSwitch(DatabaseSwitchesEnum.Choosen)
    End Sub

    Private Sub rdoNewDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoNewDatabase.Click
        RadioSwitch(DatabaseSwitchesEnum.NewOne)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
