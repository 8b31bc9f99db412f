' Drives a dialog that, depending on the mode given to its constructor, does one of four things.
' It can create a new database file from a template, make an existing file the current database,
' copy the current file as a backup, or only show the current file. The OK button calls
' VaidateEntries and then ImplementChanges, which dispatches on gMode. Creating can also import
' data: PrepareTablesList fills gCopyTablesList, DeleteDestinationDatabaseData empties those
' tables in reverse, CopyTableData copies them forward, and ManageFloorIssues rebuilds floors for
' embedded layouts. MRConstants.DatabaseFileName changes only after a successful connection.
Option Explicit On

Imports System
Imports System.Windows.Forms
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibrarySharedComponents
Imports System.IO.File
Imports System.IO.Path
Imports Microsoft.VisualBasic
Imports OleDb

Public Class frmDatabase

    ''' <summary>
    ''' Besides the designer setup, sets the suggest-name link text through SwitchStrings. The other
    ''' constructors chain here first, so the controls exist before they are touched.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.lblNewDatabase.Text = SwitchStrings("اقتراح اسم جديد", "Suggest new name")
        'Add any initialization after the InitializeComponent() call
    End Sub

    Private gEstablishConnectionResult As EstablishOleConnectionResultsEnum
    Private gPoint As System.Drawing.Point
    Private Const cShowCurrentDatabaseFormHeight As Integer = 210
    ''' <summary>
    ''' Describes one copy step: a table, the comma-separated column list to select, and an optional
    ''' row criterion, so one table can appear more than once with different filters. The
    ''' constructor sets only these three fields, so DeletedData and CopyData keep their default
    ''' False.
    ''' </summary>
    Private Structure CopyTableInfo
        Dim TableName As String
        Dim Criteria As String
        Dim ColumnsList As String
        Dim DeletedData As Boolean
        Dim CopyData As Boolean
        ''' <summary>
        ''' Defaults select every column with no row filter.
        ''' </summary>
        Public Sub New(ByVal pTableName As String, Optional ByVal pColumnsList As String = "*", Optional ByVal pCriteria As String = Nothing)
            Me.TableName = pTableName
            Me.Criteria = pCriteria
            Me.ColumnsList = pColumnsList
        End Sub
    End Structure
    ''' <summary>
    ''' Floor layout of the source database as detected by GetDatabaseSignature. Seperated means a
    ''' RCON0LVL table can be queried. Embedded means it cannot, so floor levels are rebuilt from
    ''' RCON0BLD columns after the copy.
    ''' </summary>
    Private Enum DatabaseSignaturesEnum As Integer
        EmbeddedFloorsHandling
        SeperatedFloorsHandling
    End Enum
    ''' <summary>
    ''' Selects which checks, actions and controls the dialog uses; the constructor stores it in
    ''' gMode.
    ''' </summary>
    Public Enum DatabaseFormModesEnum As Integer
        CreateNew
        ConnectToExisting
        Backup
        ShowCurrent
    End Enum

    ''' <summary>
    ''' Appends to gCopyTablesList one entry per table to import, each limited to the columns both
    ''' databases share. The order matters: the import loop copies in list order and
    ''' DeleteDestinationDatabaseData deletes in reverse. So a table added earlier is filled before,
    ''' and emptied after, every table added later. An exception is passed to ErrorMessage and
    ''' leaves the entries added so far in the list.
    ''' </summary>
    Private Sub PrepareTablesList(ByVal pDatabaseSignature As DatabaseSignaturesEnum, ByVal pSourceConnection As OleDbConnection, ByVal pDestinationConnection As OleDbConnection)
        Try
            gCopyTablesList.Add(New CopyTableInfo("RCON0RHR", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0RHR")))
            gCopyTablesList.Add(New CopyTableInfo("RCON0PPR", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0PPR")))
            gCopyTablesList.Add(New CopyTableInfo("RCON0NAT", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0NAT")))
            gCopyTablesList.Add(New CopyTableInfo("RCON0THH", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0THH")))
            gCopyTablesList.Add(New CopyTableInfo("RCON0THL", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0THL")))
            gCopyTablesList.Add(New CopyTableInfo("RCON0RHT", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0RHT")))
            gCopyTablesList.Add(New CopyTableInfo("RCON0WRN", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0WRN")))

            ' Extra table groups are added only when the source version reaches each threshold.
            ' For example, a version string "2.5" adds the 2.2 and 2.5 groups but not the 3.0
            ' group, and an empty version adds none of them.
            Dim CurrentDatabaseVersion As String = mdlShared.GetDatabaseVersion(pSourceConnection)
            If CurrentDatabaseVersion <> Nothing Then
                If CSng(CurrentDatabaseVersion) >= 2.2F Then
                    gCopyTablesList.Add(New CopyTableInfo("RCON0BST", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0BST")))
                    gCopyTablesList.Add(New CopyTableInfo("RCON0SIT", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0SIT")))
                    gCopyTablesList.Add(New CopyTableInfo("RCON0BIG", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0BIG")))
                End If
                If CSng(CurrentDatabaseVersion) >= 2.5F Then
                    gCopyTablesList.Add(New CopyTableInfo("RCON0USE", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0USE")))
                    gCopyTablesList.Add(New CopyTableInfo("RCON0USR", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0USR")))
                    gCopyTablesList.Add(New CopyTableInfo("RCON0PRV", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0PRV")))
                End If
                If CSng(CurrentDatabaseVersion) >= 3.0F Then
                    gCopyTablesList.Add(New CopyTableInfo("RCON0DTP", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0DTP")))
                    gCopyTablesList.Add(New CopyTableInfo("RCON0EMP", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0EMP")))
                    gCopyTablesList.Add(New CopyTableInfo("RCON0IDT", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0IDT")))
                    gCopyTablesList.Add(New CopyTableInfo("RDAT0DCT", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RDAT0DCT")))
                End If
            End If

            ' LevelKey lists columns to leave out of RCON0BLD. For embedded floors RCON0LVL_ID is
            ' excluded, because ManageBindingUnitsToFloors fills those links later. For separated
            ' floors LevelKey stays Nothing, so RCON0BLD keeps all shared columns and RCON0LVL is
            ' copied as a table.
            Dim LevelKey As String()
            Select Case pDatabaseSignature
                Case DatabaseSignaturesEnum.EmbeddedFloorsHandling
                    LevelKey = New String() {"RCON0LVL_ID"}
                Case DatabaseSignaturesEnum.SeperatedFloorsHandling
                    gCopyTablesList.Add(New CopyTableInfo("RCON0LVL", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0LVL")))
            End Select

            ' For sources below version 3.0, the shared RCON0AGN column list has ResidanceNo
            ' rewritten to ResidencyNo. Replace works on the whole comma-joined string, so any
            ' column name containing that text changes too.
            Dim AgentsList As String = GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RCON0AGN")
            If CSng(CurrentDatabaseVersion) < 3.0 Then
                AgentsList = AgentsList.Replace("ResidanceNo", "ResidencyNo")
            End If
            gCopyTablesList.Add(New CopyTableInfo("RCON0AGN", AgentsList))

            'Make sure that we copy parent buildings first (The ones without parents) 
            gCopyTablesList.Add(New CopyTableInfo("RCON0BLD", GetSharedColumnsList(pSourceConnection, pDestinationConnection, LevelKey, "RCON0BLD"), " RCON0BLD_ID IS NULL"))
            ' This second RCON0BLD entry takes the remaining rows, those with a RCON0BLD_ID. In
            ' the reverse-order delete this entry runs first, so these rows are removed before the
            ' ones without one.
            gCopyTablesList.Add(New CopyTableInfo("RCON0BLD", GetSharedColumnsList(pSourceConnection, pDestinationConnection, LevelKey, "RCON0BLD"), " NOT RCON0BLD_ID IS NULL"))
            gCopyTablesList.Add(New CopyTableInfo("RDAT0ALN", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RDAT0ALN")))
            gCopyTablesList.Add(New CopyTableInfo("RDAT0CNT", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RDAT0CNT")))
            gCopyTablesList.Add(New CopyTableInfo("RDAT0PAY", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RDAT0PAY")))
            gCopyTablesList.Add(New CopyTableInfo("RDAT0RCV", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RDAT0RCV")))
            gCopyTablesList.Add(New CopyTableInfo("RDAT0WRN", GetSharedColumnsList(pSourceConnection, pDestinationConnection, "RDAT0WRN")))
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Probes the source by selecting from RCON0LVL. If the query runs, floors are kept in their
    ''' own table. Any exception, such as the table being absent, is taken to mean floors are
    ''' embedded in RCON0BLD.
    ''' </summary>
    Private Function GetDatabaseSignature(ByVal pConnection As OleDbConnection) As DatabaseSignaturesEnum
        Try
            Dim Cmd As New OleDbCommand("SELECT ID FROM RCON0LVL", pConnection)
            Cmd.ExecuteScalar()
            Return DatabaseSignaturesEnum.SeperatedFloorsHandling
        Catch ex As Exception
            Return DatabaseSignaturesEnum.EmbeddedFloorsHandling
        End Try
    End Function

    ''' <summary>
    ''' Reads the table's schema through DlookupSchema and returns its column names in schema order,
    ''' leaving out any named in pExceptColumns. With exclusions the array is filled compactly and
    ''' then trimmed. For example, columns {ID, Name, RCON0LVL_ID} with the exception {RCON0LVL_ID}
    ''' give {ID, Name}.
    ''' </summary>
    Private Function GetColumnsList(ByVal pConnection As OleDbConnection, ByVal pTableName As String, ByVal ParamArray pExceptColumns() As String) As String()
        Try
            Dim Table As DataTable = DlookupSchema(pConnection, BuildSelect(pTableName, "*", ""))

            Dim ColumnCount As Integer = Table.Columns.Count
            Dim ColumnsList As String() = New String(ColumnCount - 1) {}

            If pExceptColumns Is Nothing OrElse pExceptColumns.Length = 0 Then
                Dim I As Integer
                For I = 0 To ColumnCount - 1
                    ColumnsList(I) = Table.Columns(I).ColumnName
                Next
            Else
                Dim I As Integer
                Dim ColumnIndex As Integer
                For I = 0 To ColumnCount - 1
                    If Not IsValueIn(Table.Columns(I).ColumnName, pExceptColumns) Then
                        ColumnsList(ColumnIndex) = Table.Columns(I).ColumnName
                        ColumnIndex += 1
                    End If
                Next
                ' Trims unused slots. If every column was excluded the upper bound becomes -1 and
                ' the result is an empty array.
                ReDim Preserve ColumnsList(ColumnIndex - 1)
            End If
            Return ColumnsList
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Overload with no excluded columns.
    ''' </summary>
    Private Function GetSharedColumnsList(ByVal pSourceConnection As OleDbConnection, ByVal pDestinationConnection As OleDbConnection, ByVal pTableName As String) As String
        Return GetSharedColumnsList(pSourceConnection, pDestinationConnection, Nothing, pTableName)
    End Function

    ''' <summary>
    ''' Gets each side's column list with the same exclusions and intersects them.
    ''' </summary>
    Private Function GetSharedColumnsList(ByVal pSourceConnection As OleDbConnection, ByVal pDestinationConnection As OleDbConnection, ByVal pExceptColumns As String(), ByVal pTableName As String) As String
        Return GetSharedColumnsList(GetColumnsList(pSourceConnection, pTableName, pExceptColumns), GetColumnsList(pDestinationConnection, pTableName, pExceptColumns))
    End Function

    ''' <summary>
    ''' Intersects two column lists and joins the result with commas, keeping the shorter list's
    ''' order; on equal lengths the destination list is walked. Example: source {ID, Name, Phone}
    ''' and destination {ID, Name} give "ID,Name". Either list being Nothing yields Nothing, and
    ''' having no common column yields an empty string.
    ''' </summary>
    Private Function GetSharedColumnsList(ByVal pSourceColumnsList() As String, ByVal pDestinationColumnsList() As String) As String
        If pSourceColumnsList Is Nothing Or pDestinationColumnsList Is Nothing Then Return Nothing

        Dim SmallerColumnsList, BiggerColumnsList As String()

        If pSourceColumnsList.Length < pDestinationColumnsList.Length Then
            SmallerColumnsList = pSourceColumnsList
            BiggerColumnsList = pDestinationColumnsList
        Else
            SmallerColumnsList = pDestinationColumnsList
            BiggerColumnsList = pSourceColumnsList
        End If

        Dim ColumnsListCount As Integer = SmallerColumnsList.Length - 1
        Dim ColumnsList As String() = New String(ColumnsListCount) {}
        Dim ColumnCount As Integer
        Dim I As Integer
        For I = 0 To ColumnsListCount
            If IsValueIn(SmallerColumnsList(I), BiggerColumnsList) Then
                ColumnsList(ColumnCount) = SmallerColumnsList(I)
                ColumnCount += 1
            End If
        Next
        ReDim Preserve ColumnsList(ColumnCount - 1)
        Return String.Join(",", ColumnsList)
    End Function

    ''' <summary>
    ''' Setting DialogResult back to None keeps the modal dialog open. A failed check or a failed
    ''' action then lets the user correct the entries instead of the form closing.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If VaidateEntries() Then
            If Not ImplementChanges() Then
                Me.DialogResult = Windows.Forms.DialogResult.None
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Checks the text boxes for the current mode and shows the first problem found; the result
    ''' starts True and only a failed check sets it False. New and backup targets must be named,
    ''' must not exist yet and must contain a file name part, and an import source must exist. A
    ''' connect target must exist and differ, ignoring case, from the current database.
    ''' </summary>
    Private Function VaidateEntries() As Boolean
        Try
            VaidateEntries = True
            Dim CurrentPathName As String = Me.txtDatabaseFileName.Text
            Dim NewDatabasePathName As String = Me.txtImportedDatabaseFileName.Text
            Dim Msg As String

            If gMode = DatabaseFormModesEnum.Backup Or gMode = DatabaseFormModesEnum.CreateNew Then
                If CurrentPathName = Nothing Then
                    Msg = SwitchStrings("أدخل اسم ومسار ", "Enter path and name ")
                    If gMode = DatabaseFormModesEnum.Backup Then
                        Msg &= SwitchStrings("النسخة الاحتياطية", "for the backup file")
                    Else
                        Msg &= SwitchStrings("قاعدة البيانات الجديدة", "the new database file")
                    End If
                    Msg &= SwitchStrings(" أو اضغط اقتراح اسم جديد للحصول على اسم مناسب ", " or press 'suggest a new name' to get a proper name")
                    MsgBoxEx(Msg, MsgBoxStyle.Exclamation)
                    VaidateEntries = False
                    Exit Function
                Else
                    If gMode = DatabaseFormModesEnum.Backup Or gMode = DatabaseFormModesEnum.CreateNew Then
                        Try
                            ' This existence test uses the name as typed. ValidateNewDatabaseFile
                            ' and ValidateNewBackupDatabaseFile repeat it after the extension is
                            ' appended.
                            If Exists(CurrentPathName) Then
                                Msg = SwitchStrings("الملف: ", "File: ") & vbCrLf & vbCrLf & CurrentPathName & vbCrLf & vbCrLf & SwitchStrings("موجود, أدخل اسماً آخر", "already exists, specify another name")
                                MsgBoxEx(Msg, MsgBoxStyle.Exclamation)
                                VaidateEntries = False
                                Exit Function
                            Else
                                If GetFileName(CurrentPathName) = Nothing Then
                                    MsgBoxEx("لم تدخل اسم ملف قاعدة البيانات, يمكنك أن تضغط 'اقتراح اسم جديد' للحصول على اسم مناسب", _
                                        "You did not specify a name for the new database, you can press 'suggest a new name' to get a proper name", MsgBoxStyle.Exclamation)
                                    VaidateEntries = False
                                    Exit Function
                                End If
                            End If
                        Catch ex As Exception
                            ErrorMessage(ex, True)
                        End Try
                    End If
                End If

                If chkImportExistingData.Checked Then
                    If NewDatabasePathName = Nothing Then
                        Msg = SwitchStrings("أدخل اسم ومسار القاعدة التي تريد استيراد البيانات منها", "Specify the full path of the database you want to import data from")
                        MsgBoxEx(Msg, MsgBoxStyle.Exclamation)
                        txtDatabaseFileName.Focus()
                        VaidateEntries = False
                        Exit Function
                    Else
                        Try
                            If Not Exists(NewDatabasePathName) Then
                                Msg = SwitchStrings("الملف: ", "File: ") & vbCrLf & vbCrLf & NewDatabasePathName & vbCrLf & vbCrLf & SwitchStrings("غير موجود, اختر قاعدة موجودة", "Does not exist, please specify an existing database file")
                                MsgBoxEx(Msg, MsgBoxStyle.Exclamation)
                                VaidateEntries = False
                                Exit Function
                            End If
                        Catch ex As Exception
                            ErrorMessage(ex, True)
                        End Try
                    End If
                End If
            End If
            If gMode = DatabaseFormModesEnum.ConnectToExisting Then
                'Checking that a databsase name was entered.
                If CurrentPathName = Nothing Then
                    Msg = SwitchStrings("أدخل اسم ومسار القاعدة التي تريد الارتباط بها", "Enter the full path of the database file you want to connect to")
                    MsgBoxEx(Msg, MsgBoxStyle.Exclamation)
                    VaidateEntries = False
                    Exit Function
                Else
                    'If the database file Does Not exist, Then tell the user.
                    Try
                        If Not Exists(CurrentPathName) Then
                            Msg = SwitchStrings("الملف: ", "File: ") & vbCrLf & vbCrLf & CurrentPathName & vbCrLf & vbCrLf & SwitchStrings("غير موجود, اختر قاعدة موجودة", "Does not exist, please specify an existing database file")
                            MsgBoxEx(Msg, MsgBoxStyle.Exclamation)
                            VaidateEntries = False
                            Exit Function
                        End If
                    Catch ex As Exception
                        ErrorMessage(ex, True)
                    End Try
                End If
            End If
            ' Compares upper-cased paths, so a name differing from the current database only in
            ' letter case is still rejected.
            If gMode = DatabaseFormModesEnum.ConnectToExisting AndAlso _
             ((txtDatabaseFileName.Text <> Nothing) And _
             (txtCurrentDatabaseFileName.Text <> Nothing)) AndAlso _
             txtDatabaseFileName.Text.ToUpper = txtCurrentDatabaseFileName.Text.ToUpper Then
                Msg = SwitchStrings(":قاعدة البيانات", "Database: ") & vbCrLf & vbCrLf & txtDatabaseFileName.Text & vbCrLf & vbCrLf & SwitchStrings("هي القاعدة الحالية, اختر قاعدة أخرى", "Is the current database, please specify another one")
                MsgBoxEx(Msg, MsgBoxStyle.Exclamation)
                VaidateEntries = False
                Exit Function
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Performs the action for gMode after validation and tells btnOK_Click whether the dialog may
    ''' close. The wait cursor set here is restored in Finally on every path. When a backup copy
    ''' fails, execution leaves the Select without a Return and the function yields False.
    ''' </summary>
    Private Function ImplementChanges() As Boolean
        Try
            Cursor = Cursors.WaitCursor
            Dim DatabaseFileName As String = txtDatabaseFileName.Text
            Dim FileExists As Boolean = Exists(DatabaseFileName)
            Dim NeedsToBeCopied As Boolean = (Not FileExists) And DatabaseFileName <> MRConstants.DatabaseFileName

            Select Case gMode
                Case DatabaseFormModesEnum.CreateNew
                    ' Connecting goes to the file as created, with ".rdf" appended.
                    DatabaseFileName = PrepareNewDatabaseFileName(DatabaseFileName)
                    ' Import runs only after the file was created, and only when the checkbox is
                    ' both enabled and checked. Connecting runs only if creation and any import
                    ' succeeded. The returned value does not include the connect outcome, which
                    ' shows its own messages.
                    Dim Result As Boolean = ManageCreateNewDatabase(DatabaseFileName)
                    If Result Then
                        If chkImportExistingData.Enabled And chkImportExistingData.Checked Then Result = ManageImportingDataFromDatabase()
                        If Result And chkConnectToTheNewDatabase.Checked Then ManageConnectingToDatabase(DatabaseFileName)
                    End If
                    Return Result
                Case DatabaseFormModesEnum.ConnectToExisting
                    Return ManageConnectingToDatabase(DatabaseFileName)
                Case DatabaseFormModesEnum.Backup
                    DatabaseFileName = PrepareNewDatabaseFileName(DatabaseFileName)
                    If Not ValidateNewBackupDatabaseFile(DatabaseFileName) Then Return False
                    If BackupCurrentDatabase(DatabaseFileName) Then
                        MsgBoxEx(SwitchStrings("تم إنشاء النسخة الاحتياطية بنجاح, وملف النسخة الاحثياطية هو:", "Backup completed successfully, the backup file is: ") & vbCrLf & vbCrLf & DatabaseFileName, MsgBoxStyle.Information)
                        Return True
                    End If
                ' Show mode has nothing to apply, and True lets the dialog close.
                Case DatabaseFormModesEnum.ShowCurrent
                    Return True
            End Select
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Appending the extension again does not double it, because PrepareNewDatabaseFileName leaves
    ''' names already ending with it unchanged. Validation then rejects an empty name or an existing
    ''' file before the template is copied, and the user is told the outcome either way.
    ''' </summary>
    Private Function ManageCreateNewDatabase(ByVal pDatabaseFileName As String) As Boolean
        Try
            pDatabaseFileName = PrepareNewDatabaseFileName(pDatabaseFileName)
            If Not ValidateNewDatabaseFile(pDatabaseFileName) Then Return False
            If Not CreateNewDatabase(pDatabaseFileName) Then
                MsgBoxEx(SwitchStrings("فشلت محاولة إنشاء قاعدة البيانات:", "Failed to create a new database in:") & vbCrLf & vbCrLf & pDatabaseFileName, MsgBoxStyle.Critical)
                Return False
            Else
                MsgBoxEx(SwitchStrings("تم إنشاء قاعدة البيانات", "New database created successfully in:") & vbCrLf & vbCrLf & pDatabaseFileName, MsgBoxStyle.Information)
                Return True
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' If making the chosen file current fails, the main connection is reopened on
    ''' MRConstants.DatabaseFileName. MakeCurrentDatabase updates that value only on success, so the
    ''' application returns to the database it was using before.
    ''' </summary>
    Private Function ManageConnectingToDatabase(ByVal pDatabaseFileName As String) As Boolean
        Try
            If Not ValidateDatabaseFile(pDatabaseFileName) Then Return False
            If Not MakeCurrentDatabase(pDatabaseFileName) Then
                EstablishMainConnection(MRConstants.DatabaseFileName, OleConnectionOpenModesEnum.ReadWrite)
                Return False
            Else
                MsgBoxEx(SwitchStrings(":تم الارتباط بقاعدة البيانات", "Connected successfully to the database:") & vbCrLf & vbCrLf & pDatabaseFileName, MsgBoxStyle.Information)
                Return True
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Compares the last four characters, ignoring case, with the configured extension and appends
    ''' the extension when they differ. A name that already ends with it is returned unchanged, so
    ''' repeated calls do not add it twice.
    ''' </summary>
    Private Function PrepareNewDatabaseFileName(ByVal pFileName As String) As String
        Try
            If UCase(Microsoft.VisualBasic.Right(pFileName, 4)) <> MRConstants.DatabaseFileExtension.ToUpper Then
                Return pFileName & MRConstants.DatabaseFileExtension
            Else
                Return pFileName
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    Private Sub btnBrowseDatabaseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDatabaseFile.Click
        BrowseForDatabaseFile()
    End Sub

    ''' <summary>
    ''' Opens the dialog in the given mode without filling in an import source.
    ''' </summary>
    Public Sub New(ByVal pOpenMode As DatabaseFormModesEnum)
        Me.New(pOpenMode, False)
    End Sub

    ''' <summary>
    ''' gMode must be set before ChangeFormByOpenMode, which lays out the form from it. Passing
    ''' pImportFromCurrent ticks the import checkbox, whose CheckedChanged handler enables the
    ''' source box, and fills that box with the current database path.
    ''' </summary>
    Public Sub New(ByVal pOpenMode As DatabaseFormModesEnum, ByVal pImportFromCurrent As Boolean)
        Me.New()
        Try
            gMode = pOpenMode
            ShowDatabaseProperties()
            txtCurrentDatabaseFileName.Text = MRConstants.DatabaseFileName
            If pImportFromCurrent Then
                chkImportExistingData.Checked = True
                txtImportedDatabaseFileName.Text = MRConstants.DatabaseFileName
            End If
            ChangeFormByOpenMode()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Imports every listed table from the chosen source into the newly created destination. The
    ''' destination path gets the extension, matching the file that ManageCreateNewDatabase created,
    ''' while the source path is used as typed. In Finally, whatever the outcome, both connections
    ''' are closed and the earlier main connection object is put back. This includes the early False
    ''' return when one table fails.
    ''' </summary>
    Private Function ManageImportingDataFromDatabase() As Boolean
        Dim SourceConnection, DestinationConnection As OleDbConnection
        Dim CurrentMainConnection As OleDbConnection = SharedLibraryResourcesManager.OleMainConnection
        Try
            Dim DestinationFileName As String = PrepareNewDatabaseFileName(txtDatabaseFileName.Text)
            Dim SourceFileName As String = txtImportedDatabaseFileName.Text

            Try
                DestinationConnection = EstablishConnection(DestinationFileName)
                SourceConnection = EstablishConnection(SourceFileName)
                Dim I As Integer

                ' Grows the import panel and the form by 50 pixels to reveal the progress bar.
                ' DoEvents lets the form repaint before the long copy starts.
                pnlImportData.Height += 50
                Me.Height += 50
                Application.DoEvents()
                Dim DatabaseSignature As DatabaseSignaturesEnum = GetDatabaseSignature(SourceConnection)
                ' The order is required: the list must exist before the destination is emptied,
                ' and the destination must be empty before rows are inserted.
                PrepareTablesList(DatabaseSignature, SourceConnection, DestinationConnection)
                DeleteDestinationDatabaseData(DestinationConnection)

                Dim TablesCount As Integer = gCopyTablesList.Count()
                For I = 0 To TablesCount - 1
                    If Not CopyTableData(SourceConnection, DestinationConnection, gCopyTablesList(I)) Then
                        Return False
                    End If
                    ' Each table adds CInt(100 / TablesCount) percent, capped at 100. With 20
                    ' tables each step is 5 and the bar ends at 100; with 30 tables each step
                    ' rounds to 3 and the bar ends at 90.
                    pbrImportData.Value = Math.Min(pbrImportData.Value + CInt(100 / TablesCount), 100)
                Next

                ' Floors are rebuilt only for embedded sources. This happens after RCON0BLD has
                ' been copied without its level link, because the new RCON0LVL rows refer to those
                ' buildings.
                If DatabaseSignature = DatabaseSignaturesEnum.EmbeddedFloorsHandling Then
                    ManageFloorIssues(SourceConnection, DestinationConnection)
                End If

                ' Runs after all copying and floor work, while both connections are still open.
                UpgradeDatabase(SourceConnection, DestinationConnection)

                MsgBoxEx("نجحت عملية استيراد المعطيات", "Import data is successful", MsgBoxStyle.Information)

                Return True
            Catch ex As Exception
                ErrorMessage(ex, True)
            End Try
        Finally
            CloseConnection(SourceConnection)
            CloseConnection(DestinationConnection)
            SharedLibraryResourcesManager.OleMainConnection = CurrentMainConnection
        End Try
    End Function

    ''' <summary>
    ''' Replaces every string cell that compares equal to Nothing with DBNull. In Visual Basic an
    ''' empty string compares equal to Nothing, so empty texts are stored as nulls, as are missing
    ''' values. CopyTableData applies this only to RCON0RHT.
    ''' </summary>
    Public Sub RepaireRCON0RHTTable(ByVal pTable As DataTable)
        For Each Row As DataRow In pTable.Rows
            For Each Column As DataColumn In pTable.Columns
                If Column.DataType Is GetType(String) Then
                    If nvString(Row(Column)) = Nothing Then Row(Column) = DBNull.Value
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Floors must be created before units are bound, because binding looks up the new RCON0LVL
    ''' rows by building and level.
    ''' </summary>
    Private Sub ManageFloorIssues(ByVal pSourceConnection As OleDbConnection, ByVal pDestinationConnection As OleDbConnection)
        ManageImportingFloors(pSourceConnection, pDestinationConnection)
        ManageBindingUnitsToFloors(pSourceConnection, pDestinationConnection)
    End Sub

    ''' <summary>
    ''' Creates destination RCON0LVL rows for each source building without a RCON0BLD_ID.
    ''' Above-ground levels come first from 1 upward, then basements from the deepest, then level 0.
    ''' Example: FloorNo 3, UndergroundFloorNo 2 and HasGroundFloor True add levels 1, 2, 3, -2, -1,
    ''' 0. Null counts become 0, so no floors of that kind are added.
    ''' </summary>
    Private Sub ManageImportingFloors(ByVal pSourceConnection As OleDbConnection, ByVal pDestinationConnection As OleDbConnection)
        Try
            Dim Table As DataTable = DlookupTable(pSourceConnection, "SELECT ID, FloorNo, UndergroundFloorNo, HasGroundFloor FROM RCON0BLD WHERE RCON0BLD_ID IS NULL")
            Dim ID As Guid
            Dim FloorNo As Integer
            Dim UndergroundFloorNo As Integer
            Dim HasGroundFloor As Boolean
            Dim Level As Integer

            For Each Row As DataRow In Table.Rows
                ID = nz(Row("ID"))
                FloorNo = nz(Row("FloorNo"), 0)
                For Level = 1 To FloorNo
                    AddFloor(pDestinationConnection, ID, Level)
                Next

                UndergroundFloorNo = nz(Row("UnderGroundFloorNo"), 0)
                ' Counting down from the basement count and negating gives the deepest first: a
                ' count of 2 adds -2 then -1.
                For Level = UndergroundFloorNo To 1 Step -1
                    AddFloor(pDestinationConnection, ID, -Level)
                Next

                HasGroundFloor = nz(Row("HasGroundFloor"), 0)
                If HasGroundFloor Then
                    AddFloor(pDestinationConnection, ID, 0)
                End If
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' For each source row with a RCON0BLD_ID, finds the destination RCON0LVL row with that
    ''' building and a Lvl equal to the row's Floor value. It then stores that level's ID in the
    ''' row's RCON0LVL_ID. The unit ID read from the source is used to update the destination, so
    ''' this relies on the copied RCON0BLD rows keeping their IDs.
    ''' </summary>
    Private Sub ManageBindingUnitsToFloors(ByVal pSourceConnection As OleDbConnection, ByVal pDestinationConnection As OleDbConnection)
        Try
            Dim Table As DataTable = DlookupTable(pSourceConnection, "SELECT ID, Floor, RCON0BLD_ID FROM RCON0BLD WHERE NOT RCON0BLD_ID IS NULL")
            Dim FloorID As Guid
            For Each Row As DataRow In Table.Rows
                FloorID = nz(DLookUp(pDestinationConnection, "SELECT ID FROM RCON0LVL WHERE RCON0BLD_ID = " & PrepareValue(Row("RCON0BLD_ID")) & " AND Lvl = " & nz(Row("Floor"))))
                BindUnitToFloor(pDestinationConnection, nz(Row("ID")), FloorID)
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Points one destination unit at its floor row.
    ''' </summary>
    Private Sub BindUnitToFloor(ByVal pDestinationConnection As OleDbConnection, ByVal pUnitID As Guid, ByVal pFloorID As Guid)
        Dim Sql As String = "UPDATE RCON0BLD SET RCON0LVL_ID = " & PrepareValue(pFloorID) & " WHERE ID = " & PrepareValue(pUnitID)
        RunSql(pDestinationConnection, Sql)
    End Sub

    ''' <summary>
    ''' Inserts one level for a building, with its display name taken from
    ''' frmBuildings.FormatLevelName for that level number.
    ''' </summary>
    Private Sub AddFloor(ByVal pDestinationConnection As OleDbConnection, ByVal pBuildingID As Guid, ByVal pLevel As Integer)
        Dim Sql As String = "INSERT INTO RCON0LVL (RCON0BLD_ID, Lvl, NameA) VALUES (" & PrepareValue(pBuildingID, ConditionTargetEnum.ctMDB) & ", " & pLevel & "," & PrepareValue(frmBuildings.FormatLevelName(pLevel), DataTypeEnum.dtString) & ")"
        RunSql(pDestinationConnection, Sql)
    End Sub

    ''' <summary>
    ''' Builds a DELETE for one list entry, with its criterion added through AddCondition, so the
    ''' two RCON0BLD entries each remove only their own rows.
    ''' </summary>
    Private Function BuildDeleteStatment(ByVal pTableName As String, Optional ByVal pCriteria As String = Nothing) As String
        Return AddCondition("DELETE FROM " & pTableName, pCriteria)
    End Function

    ''' <summary>
    ''' Walks gCopyTablesList from last to first, so tables are emptied in the opposite order to the
    ''' copy.
    ''' </summary>
    Private Sub DeleteDestinationDatabaseData(ByVal pDestinationConnection As OleDbConnection)
        Try
            Dim Sql As String
            Dim I, KeyCount As Integer
            KeyCount = gCopyTablesList.Count()
            For I = KeyCount - 1 To 0 Step -1
                Sql = BuildDeleteStatment(gCopyTablesList(I).TableName, gCopyTablesList(I).Criteria)
                RunSql(pDestinationConnection, Sql)
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the table from the source through the dbCopyData binder, copies its rows into a
    ''' schema-only clone, then points the binder's adapter at the destination and calls Update.
    ''' Rows added with Rows.Add are in the Added state, so Update issues inserts for all of them.
    ''' The originally loaded rows would be unchanged and produce no writes. The count Update
    ''' returns is the number of rows written.
    ''' </summary>
    Private Function CopyTableData(ByVal pSourceConnection As OleDbConnection, ByVal pDestinationConnection As OleDbConnection, ByVal pCopyTableInfo As CopyTableInfo) As Boolean
        Try
            Dim RowsDeleted As Integer
            Dim SelectStatment As String = BuildSelect(pCopyTableInfo.TableName, pCopyTableInfo.ColumnsList, pCopyTableInfo.Criteria)

            dbCopyData.OleConnection = pSourceConnection
            dbCopyData.SelectStatment = SelectStatment
            dbCopyData.InitializeControl()
            dbCopyData.LoadData()
            ' RCON0RHT rows go through RepaireRCON0RHTTable before the copy, so empty strings
            ' arrive as nulls.
            If pCopyTableInfo.TableName = "RCON0RHT" Then RepaireRCON0RHTTable(dbCopyData.DataTable)

            Dim OldTable As DataTable = dbCopyData.DataTable
            Dim NewTable As DataTable = OldTable.Clone
            Dim Rows As DataRowCollection = OldTable.Rows
            Dim RowCount As Integer = Rows.Count - 1
            Dim I As Integer
            For I = 0 To RowCount
                NewTable.Rows.Add(Rows(I).ItemArray)
            Next

            SetDataBinderConnection(dbCopyData, pDestinationConnection)
            RowsDeleted = dbCopyData.OleDataAdapter.Update(NewTable)
            Return True
        Catch ex As Exception
            ' The message naming the table is shown before the error itself is reported.
            MsgBoxEx("فشلت عملية نسخ البيانات" & vbCrLf & "اسم الجدول:" & pCopyTableInfo.TableName, MsgBoxStyle.Critical)
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Repoints all four adapter commands at the given connection. The select was built against the
    ''' source, while Update must use the insert command on the destination. Nothing is changed when
    ''' the binder has no adapter.
    ''' </summary>
    Private Sub SetDataBinderConnection(ByVal pDataBinder As SharedLibrary.DataBinder, ByVal pOleConnection As OleDbConnection)
        If pDataBinder.OleDataAdapter Is Nothing = False Then
            With pDataBinder.OleDataAdapter
                .SelectCommand.Connection = pOleConnection
                .DeleteCommand.Connection = pOleConnection
                .InsertCommand.Connection = pOleConnection
                .UpdateCommand.Connection = pOleConnection
            End With
        End If
    End Sub

    ''' <summary>
    ''' Opens a separate read-write connection to the given file, apart from the main connection.
    ''' ManageImportingDataFromDatabase closes it when done.
    ''' </summary>
    Private Function EstablishConnection(ByVal pDatabaseFileName As String) As OleDbConnection
        Try
            Dim ConnectionString As String = BuildOleConnectionString(pDatabaseFileName, "DATABASE_PASSWORD", "Admin", "", OleConnectionOpenModesEnum.ReadWrite)
            Dim Connection As New OleDbConnection(ConnectionString)
            Connection.Open()
            Return Connection
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Shows the current database version on the version label, passing a localized Unknown text to
    ''' nv as the fallback.
    ''' </summary>
    Private Sub ShowDatabaseProperties()
        Try
            lblDatabaseMainVersion.Caption = New Sharedlibrary.SharedLibraryShared.DualStrings(CStr(nv(GetCurrentDatabaseVersion, SwitchStrings("غير معروف", "Unknown"))))
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Adapts captions, tips and visible controls to gMode. Create keeps every panel. Backup and
    ''' connect hide the import panel and the connect-after-create checkbox. Show-current hides the
    ''' import and file name panels and the Cancel button.
    ''' </summary>
    Private Sub ChangeFormByOpenMode()
        Try
            Select Case gMode
                Case DatabaseFormModesEnum.Backup
                    Me.Caption = New DualStrings("نسخ احتياطي", "Backup")
                    Me.lblFileName.Text = SwitchStrings("اسم ومسار النسخة الاحتياطية", "Backup file name")
                    Me.lblTip.Text = SwitchStrings("يمكنك أن تنشأ نسخة احتياطية لقاعدة البيانات الحالية من هذه النافذة. اضغط (اقتراح اسم جديد) للحصول على اسم مناسب للنسخة الاحتياطية الجديدة, أو أدخل اسم ومسار النسخة الاحتياطية بنفسك", "You can create a backup copy of the current database, click 'suggest new name' or provide a name yourself")
                    HideControls(True, True, False)
                Case DatabaseFormModesEnum.CreateNew
                    Me.lblTip.Text = SwitchStrings("يمكنك أن تنشأ قاعدة بيانات جديدة وفارغة عن طريق هذه النافذة. اضغط (اقتراح اسم جديد) للحصول على اسم مناسب للنسخة الاحتياطية الجديدة, أو أدخل اسم ومسار القاعدة الجديدة بنفسك", "You can create a new database file, click 'suggest new name' or provide a name yourself")
                Case DatabaseFormModesEnum.ConnectToExisting
                    Me.lblNewDatabase.Hide()
                    Me.lblTip.Text = SwitchStrings("اختر قاعدة بيانات موجودة للارتباط بها, وستصبح هي القاعدة الحالية, التي سوف يقوم البرنامج بالارتباط بها عند تشغيله", "Choose a database to make the current database")
                    Me.lblFileName.Text = SwitchStrings("اسم ومسار قاعدة موجودة", "Database file name")
                    HideControls(True, True, False)
                Case DatabaseFormModesEnum.ShowCurrent
                    Me.Caption = New DualStrings("قاعدة البيانات الحالية", "Current Database")
                    Me.lblTip.Text = SwitchStrings("هذا اسم ومسار قاعدة البيانات الحالية حيث يتم تخزين كافة المعلومات فيها, يمكنك إنشاء قاعدة جديدة فارغة أو تغيير القاعدة الحالية أو عمل نسخة احتياطية لها وإمكانيات أخرى يمكن الوصول إليها من قائمة بيانات", "This is the file name of the current database where you can create a new database, change the current database or make a backup copy")
                    HideControls(True, False, True)
                    Me.btnCancel.Hide()
                    ' Centres OK in the client area: a 400-pixel client width and an 80-pixel
                    ' button give Left = 160.
                    Me.btnOK.Left = CInt((Me.ClientSize.Width - Me.btnOK.Width) / 2)
            End Select
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Hides parts of the form and shrinks it to match. Hiding the connect checkbox shrinks the
    ''' file name panel by the checkbox height plus 10 and, if the import panel stays visible, moves
    ''' that panel up by the same amount. The form shrinks by the checkbox height alone, and each
    ''' hidden panel removes its height plus 5. Example: a 20-pixel checkbox makes the file name
    ''' panel 30 pixels shorter and the form 20 pixels shorter.
    ''' </summary>
    Private Sub HideControls(ByVal pImportPanel As Boolean, ByVal pConnectToCreated As Boolean, ByVal pDatabaseFileName As Boolean)
        If pConnectToCreated Then
            Me.chkConnectToTheNewDatabase.Hide()
            Me.pnlDatabaseFilename.Height -= Me.chkConnectToTheNewDatabase.Height + 10
            If Not pImportPanel Then Me.pnlImportData.Top -= Me.chkConnectToTheNewDatabase.Height + 10
            Me.Height -= Me.chkConnectToTheNewDatabase.Height
        End If
        If pDatabaseFileName Then
            Me.pnlDatabaseFilename.Hide()
            Me.Height -= Me.pnlDatabaseFilename.Height + 5
        End If
        If pImportPanel Then
            Me.pnlImportData.Hide()
            Me.Height -= Me.pnlImportData.Height + 5
        End If
    End Sub

    ''' <summary>
    ''' Create and backup use the save dialog, filled in with the typed name, where
    ''' sfdDatabase_FileOk rejects existing files. Other modes use the open dialog, starting from
    ''' the typed file if there is one and otherwise from a folder. In connect mode the open dialog
    ''' also requires the file and path to exist.
    ''' </summary>
    Private Sub BrowseForDatabaseFile()
        Try
            If gMode = DatabaseFormModesEnum.CreateNew Or gMode = DatabaseFormModesEnum.Backup Then
                sfdDatabase.FileName = txtDatabaseFileName.Text

                If gMode = DatabaseFormModesEnum.CreateNew Then
                    sfdDatabase.Title = SwitchStrings("إنشاء قاعدة جديدة", "Create New Database")
                Else
                    sfdDatabase.Title = SwitchStrings("إنشاء نسخة احتياطية", "Create Backup")
                End If

                If sfdDatabase.ShowDialog() = DialogResult.OK Then
                    txtDatabaseFileName.Text = sfdDatabase.FileName
                End If
            Else
                If txtDatabaseFileName.Text <> "" Then
                    ofdDatabase.FileName = txtDatabaseFileName.Text
                Else
                    Select Case gMode
                        Case DatabaseFormModesEnum.ConnectToExisting
                            If gMode = DatabaseFormModesEnum.ConnectToExisting Then
                                ofdDatabase.CheckFileExists = True
                                ofdDatabase.CheckPathExists = True
                            End If
                            ofdDatabase.InitialDirectory = MRConstants.DataPath
                        Case DatabaseFormModesEnum.CreateNew
                            ofdDatabase.InitialDirectory = MRConstants.DataPath
                        Case DatabaseFormModesEnum.Backup
                            ofdDatabase.InitialDirectory = MRConstants.BackupPath
                    End Select
                End If
                If ofdDatabase.ShowDialog() = DialogResult.OK Then
                    txtDatabaseFileName.Text = ofdDatabase.FileName
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the current database file to the backup path, first creating its folder when
    ''' IsDirectoryExist reports it missing. An ArgumentException, which the message treats as
    ''' invalid path characters, becomes a message and False.
    ''' </summary>
    Private Function BackupCurrentDatabase(ByVal pBackupFileName As String) As Boolean
        Try
            Dim CurrentDatabaseFileName As String = MRConstants.DatabaseFileName

            If Not IsDirectoryExist(GetDirectoryName(pBackupFileName)) Then
                MkDir(GetDirectoryName(pBackupFileName))
            End If

            Copy(CurrentDatabaseFileName, pBackupFileName)
            Return True
        Catch ex As ArgumentException
            MsgBoxEx(SwitchStrings("اسم النسخة الاحتياطية", "Backup file name: ") & vbCrLf & vbCrLf & pBackupFileName & vbCrLf & vbCrLf & SwitchStrings("يحوي محارف غير صالحة", "Contains invalid characters"), MsgBoxStyle.Exclamation)
            Return False
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Mode chosen by the constructor. It drives validation, the action performed, the browse
    ''' dialog and the layout.
    ''' </summary>
    Private gMode As DatabaseFormModesEnum
    ''' <summary>
    ''' Checks a file to connect to: it must be named and must exist, otherwise a message is shown
    ''' and False returned.
    ''' </summary>
    Private Function ValidateDatabaseFile(ByVal pDatabaseFileName As String) As Boolean
        Dim Msg As String
        Try
            ValidateDatabaseFile = True
            If pDatabaseFileName = "" Then
                MsgBoxEx("أدخل اسماً لقاعدة البيانات", "Enter database name", MsgBoxStyle.Exclamation)
                ValidateDatabaseFile = False
                Exit Function
            Else
                If Not Exists(pDatabaseFileName) Then
                    Msg = SwitchStrings("الملف", "File:") & vbCrLf & vbCrLf & pDatabaseFileName & vbCrLf & vbCrLf & SwitchStrings("غير موجود, قد يكون نقل من مكانه أو تمت إعادة تسميته أو حذف, اختر ملف لقاعدة المعطيات", "Does not exist, it might be moved, renamed or deleted")
                    MsgBoxEx(Msg, MsgBoxStyle.Exclamation)
                    ValidateDatabaseFile = False
                    Exit Function
                End If
            End If
        Catch ex As ArgumentException
            MsgBoxEx(SwitchStrings("اسم ملف قاعدة البيانات", "Database file name:") & vbCrLf & vbCrLf & pDatabaseFileName & vbCrLf & vbCrLf & SwitchStrings("يحوي محارف غير صالحة", "Contains invalid characters"), MsgBoxStyle.Exclamation)
            ValidateDatabaseFile = False
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Checks a new database path after the extension is added: it must be non-empty and must not
    ''' name an existing file.
    ''' </summary>
    Private Function ValidateNewDatabaseFile(ByVal pFileName As String) As Boolean
        Try
            ValidateNewDatabaseFile = True
            If pFileName = "" Then
                MsgBoxEx("أدخل اسماً لقاعدة البيانات الجديدة", "Please specify database file name", MsgBoxStyle.Exclamation)
                ValidateNewDatabaseFile = False
                Exit Function
            End If

            If Exists(pFileName) Then
                MsgBoxEx(SwitchStrings("هناك ملف موجود حالياً باسم", "There is already a file named:") & vbCrLf & vbCrLf & pFileName & vbCrLf & vbCrLf & SwitchStrings("اختر اسماً آخر لقاعدة البيانات", "Specify another name for the database"), MsgBoxStyle.Exclamation)
                ValidateNewDatabaseFile = False
                Exit Function
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Same checks as ValidateNewDatabaseFile, worded for a backup file.
    ''' </summary>
    Private Function ValidateNewBackupDatabaseFile(ByVal pFileName As String) As Boolean
        Try
            ValidateNewBackupDatabaseFile = True
            If pFileName = "" Then
                MsgBoxEx("أدخل اسماً للنسخة الاحتياطية", "Please enter a name for the backup", MsgBoxStyle.Exclamation)
                ValidateNewBackupDatabaseFile = False
                Exit Function
            End If

            If Exists(pFileName) Then
                MsgBoxEx(SwitchStrings("هناك ملف موجود حالياً باسم", "There is already a file named:") & vbCrLf & vbCrLf & pFileName & vbCrLf & vbCrLf & SwitchStrings("اختر اسماً آخر للنسخة الاحتياطية", "Specify another name for the backup file"), MsgBoxStyle.Exclamation)
                ValidateNewBackupDatabaseFile = False
                Exit Function
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' A new database is a copy of the template file, so its tables and contents are exactly those
    ''' of the template. The target folder is created first when IsDirectoryExist reports it
    ''' missing. An ArgumentException shows an invalid-characters message.
    ''' </summary>
    Private Function CreateNewDatabase(ByVal pNewDatabaseFileName As String) As Boolean
        Try
            If Not IsDirectoryExist(GetDirectoryName(pNewDatabaseFileName)) Then
                MkDir(GetDirectoryName(pNewDatabaseFileName))
            End If
            Dim DatabaseTemplateFileName As String = MRConstants.DatabaseTemplateFileName
            Copy(DatabaseTemplateFileName, pNewDatabaseFileName)
            Return True
        Catch ex As ArgumentException
            MsgBoxEx(SwitchStrings("اسم قاعدة البيانات الجديدة", "New database file name:") & vbCrLf & vbCrLf & pNewDatabaseFileName & vbCrLf & vbCrLf & SwitchStrings("يحوي محارف غير صالحة", "Contains invalid characters"), MsgBoxStyle.Exclamation)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Treats the path as existing unless File.GetCreationTime throws for it.
    ''' </summary>
    Private Function IsDirectoryExist(ByVal pPath As String) As Boolean
        Try
            GetCreationTime(pPath)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the main connection on the chosen file. On success, if
    ''' ManageDemoModeLimitationsWhenConnectingToDatabase returns True, it calls
    ''' MainForm.ShowLoginForm and records the file as current. Otherwise, or if the connection does
    ''' not succeed, the main connection is closed and frmMain supplies the message. The third
    ''' argument to frmMain is True only in the first case.
    ''' </summary>
    Private Function MakeCurrentDatabase(ByVal pDatabaseFileName As String) As Boolean
        Try
            Dim EstablishConnectionResult As EstablishOleConnectionResultsEnum = EstablishMainConnection(pDatabaseFileName, OleConnectionOpenModesEnum.ReadWrite)
            If EstablishConnectionResult = EstablishOleConnectionResultsEnum.Success Then
                If ManageDemoModeLimitationsWhenConnectingToDatabase() Then
                    MainForm.ShowLoginForm()
                    MRConstants.DatabaseFileName = pDatabaseFileName
                    Return True
                Else
                    CloseConnection(SharedLibraryResourcesManager.OleMainConnection)
                    Dim Info As frmMain.MessageInfo = frmMain.GetConnectionFailedMessageInfo(EstablishOleConnectionResultsEnum.Success, pDatabaseFileName, True)
                    MsgBoxEx(Info.Message, Info.MessageStyle)
                    Return False 'False because we could not connect to database
                End If
            Else
                CloseConnection(SharedLibraryResourcesManager.OleMainConnection)
                Dim Info As frmMain.MessageInfo = frmMain.GetConnectionFailedMessageInfo(EstablishConnectionResult, pDatabaseFileName, False)
                MsgBoxEx(Info.Message, Info.MessageStyle)
                Return False 'False because we could not connect to database
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Builds candidate names in pPath until one neither exists nor equals the current database.
    ''' The counter starts at -1, and both -1 and 0 give the name without a number, so numbered
    ''' names start at _1. At most 101 candidates are tried (counters -1 to 99). When the counter
    ''' reaches 100, a message is shown and an empty string is returned.
    ''' </summary>
    Public Shared Function SuggestFileName(ByVal pPath As String, ByVal pPrefix As String) As String
        Try
            Dim Counter As Integer = -1
            Dim CurrentDatabaseFileName As String = MRConstants.DatabaseFileName
            Dim NewFileName As String

            Do
                NewFileName = Combine(pPath, GenerateNewDatabaseFileName(pPrefix, Counter))
                Counter += 1
            Loop While (Exists(NewFileName) Or NewFileName = CurrentDatabaseFileName) And Counter < 100

            If Counter = 100 Then
                MsgBoxEx("خطأ في اقتراح اسم ,الرجاء إدخال اسم بنفسك", "Error occures while suggesting file name, please enter the name manually", MsgBoxStyle.Exclamation)
                Return ""
            Else
                Return NewFileName
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Joins the prefix, an underscore, today's date as dd_MM_yyyy, a _n suffix only when n is
    ''' above 0, and the database extension. With prefix P and n = 2 the name is P_dd_MM_yyyy_2 plus
    ''' the extension, with the date filled in.
    ''' </summary>
    Private Shared Function GenerateNewDatabaseFileName(ByVal pPrefix As String, Optional ByVal pDistictNumber As Integer = 0) As String
        Return pPrefix & "_" & Date.Now.ToString("dd_MM_yyyy") & CStr(IIf(pDistictNumber > 0, "_" & CStr(pDistictNumber), "")) & MRConstants.DatabaseFileExtension
    End Function

    Private Sub lblNewDatabase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblNewDatabase.LinkClicked
        GenerateNewFileName()
    End Sub
    ''' <summary>
    ''' Backups get the application name plus _Backup as prefix, under the backup folder. New
    ''' databases get the plain application name under the data folder. Other modes leave both
    ''' values Nothing.
    ''' </summary>
    Private Sub GenerateNewFileName()
        Dim Path As String
        Dim Prefix As String

        If gMode = DatabaseFormModesEnum.Backup Then
            Path = MRConstants.BackupPath
            Prefix = MRConstants.ApplicationName & "_Backup"
        ElseIf gMode = DatabaseFormModesEnum.CreateNew Then
            Path = MRConstants.DataPath
            Prefix = MRConstants.ApplicationName
        End If

        txtDatabaseFileName.Text = SuggestFileName(Path, Prefix)
    End Sub

    ''' <summary>
    ''' Keeps the source path box and its browse button usable only while importing is ticked.
    ''' </summary>
    Private Sub chkImportExistingData_checkedchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImportExistingData.CheckedChanged
        txtImportedDatabaseFileName.Enabled = chkImportExistingData.Checked
        btnExploreImportedDatabase.Enabled = chkImportExistingData.Checked
    End Sub

    ''' <summary>
    ''' Picks the import source with the open dialog, starting in the data folder.
    ''' </summary>
    Private Sub btnExploreImportedDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExploreImportedDatabase.Click
        ofdDatabase.InitialDirectory = MRConstants.DataPath
        If ofdDatabase.ShowDialog() = DialogResult.OK Then
            txtImportedDatabaseFileName.Text = ofdDatabase.FileName
        End If
    End Sub

    ''' <summary>
    ''' Copy plan built by PrepareTablesList. The import loop reads it forward and
    ''' DeleteDestinationDatabaseData reads it backward; it starts with room for 20 entries and
    ''' grows as needed.
    ''' </summary>
    Private gCopyTablesList As New ArrayList(20)

    ''' <summary>
    ''' Sets the link text again after the layout direction changes, the same way the constructor
    ''' does.
    ''' </summary>
    Protected Overrides Sub OnRightToLeftChanged(ByVal e As System.EventArgs)
        MyBase.OnRightToLeftChanged(e)
        Me.lblNewDatabase.Text = SwitchStrings("اقتراح اسم جديد", "Suggest new name")
    End Sub

    ''' <summary>
    ''' Setting Cancel keeps the save dialog open, so the user must pick a name that does not exist
    ''' yet.
    ''' </summary>
    Private Sub sfdDatabase_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles sfdDatabase.FileOk
        Dim FileName As String = sfdDatabase.FileName
        If System.IO.File.Exists(FileName) Then
            MsgBoxEx("الملف موجود ولا يمكن الكتابة فوقه, الرجاء اختيار اسم آخر", "File already exists, Please enter a new name for the file", MsgBoxStyle.Exclamation)
            e.Cancel = True
        End If
    End Sub
End Class
