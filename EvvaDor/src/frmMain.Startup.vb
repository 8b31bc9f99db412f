' Startup and shell logic for the main MDI window. The constructor shows the window, reacts to the
' outcome of the database connection attempt made before it existed, and then requires a login; a
' confirmed login sets menu permissions and the caption. Connection failures are turned into
' bilingual message text by GetConnectionFailedMessageInfo and shown through ManageEmergencyState.
' The remaining routines open report and data-entry screens as MDI children or modal dialogs, and
' guard whole-database work such as compact and repair by requiring that no child window is
' visible. Many routines catch exceptions and hand them to ErrorMessage instead of letting them
' reach the caller.
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibrarySharedComponents
Imports SharedLibrary.SharedLibraryAPI
Imports EvvaDor.MRConstants

Partial Public Class frmMain
    Inherits SharedLibrary.eForm

#Region " Windows Form Designer generated code "

#End Region

#Region " Implementation "

    ''' <summary>
    ''' Opens the agent lookup in owner mode as a non-modal MDI child of this window. The wait
    ''' cursor covers the child's construction, and a failure is reported through ErrorMessage
    ''' rather than raised to the caller.
    ''' </summary>
    Private Sub ShowOwnersReport()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim wOwnersReport As New frmLookupAgent(frmLookupAgent.OpenTypeEnum.Owner, False)
            wOwnersReport.MdiParent = Me
            wOwnersReport.Show()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as ShowOwnersReport, but the agent lookup is opened in spend-destination mode.
    ''' </summary>
    Private Sub ShowSpendDestinationsReport()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim wLookupDetinaitons As New frmLookupAgent(frmLookupAgent.OpenTypeEnum.SpendDestination, False)
            wLookupDetinaitons.MdiParent = Me
            wLookupDetinaitons.Show()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The caption pair, one Arabic and one English string, is assigned before Show, after which
    ''' the payments lookup becomes an MDI child like the other report screens.
    ''' </summary>
    Private Sub ShowPaymentsReportForm()
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim wPaymentAndSpendButtonsReport As New frmLookupPayments
            wPaymentAndSpendButtonsReport.Caption = New DualStrings("تقرير الدفعات", "Payment Report")
            wPaymentAndSpendButtonsReport.MdiParent = Me
            wPaymentAndSpendButtonsReport.Show()

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The contract lookup is opened in its StandAlone mode and parented to this window.
    ''' </summary>
    Private Sub ShowLookupContractsForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim wLookupContractsForm As New frmLookupContracts(frmLookupContracts.OpenModesEnum.StandAlone)
            wLookupContractsForm.MdiParent = Me
            wLookupContractsForm.Show()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' pEstablishConnectionResult is the outcome of a connection attempt made before this window
    ''' existed; pDatabaseFileName is used both in the messages and for reconnecting in the
    ''' read-only branch.
    ''' </summary>
    Public Sub New(ByVal pEstablishConnectionResult As EstablishOleConnectionResultsEnum, ByVal pDatabaseFileName As String)
        ' Chains to the parameterless constructor first, so the form's own initialization has run
        ' before the window is shown and its menu is walked by ApplyMenuPermissions.
        Me.New()
        ' The connection dialogs below reach this window (frmDatabase logs in through MainForm)
        ' before EntryPoint's assignment returns.
        EntryPoint.MainForm = Me
        Try
            ShowSplashScreen(False, IsTaj)

            ' Maximized before the first Show so the background image below is loaded at the final
            ' client size.
            Me.WindowState = FormWindowState.Maximized

            ' Redraw is suspended while the window is shown and its image set, so it appears once
            ' with its background; DoEvents then lets it paint before any modal dialog below holds
            ' up the message loop.
            SetRedraw(Me, False)
            Me.Show()
            SetBackgroundImage(BackgroundImageTempFileName, BackgroundImageStyle)
            SetRedraw(Me, True)
            Application.DoEvents()

            ' On success the demo limits are checked; if they are exceeded, the database dialog is
            ' shown with the demo flag True, so the demo message takes priority over the result
            ' code.
            If pEstablishConnectionResult = EstablishOleConnectionResultsEnum.Success Then
                If Not ManageDemoModeLimitationsWhenConnectingToDatabase() Then
                    ManageEmergencyState(pEstablishConnectionResult, pDatabaseFileName, True)
                End If
                ' Nobody logged in at the start ends the program.
                If Not ShowLoginForm() Then Close()
                ' This Return skips the ShowLoginForm call at the end of the Try, so a successful
                ' connection asks for login once; the Finally still resets the cursor.
                Return
            ElseIf pEstablishConnectionResult = EstablishOleConnectionResultsEnum.DatabaseReadOnly Then
                ' The window is shown and painted again before the read-only question is asked.
                Me.Show()
                Application.DoEvents()
                If MsgBoxEx(SwitchStrings("قاعدة البيانات للقراءة فقط", "Database file is marked as readonly") & vbNewLine & _
                SwitchStrings("هذا يعني أنك لن تستطيع إضافة أو حذف أو تعديل البيانات", "This means that you cannot modify, delete or add new data") & vbNewLine & _
                SwitchStrings("هل تريد جعلها للقراءة والكتابة؟", "Do yo want to make it writable?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) = MsgBoxResult.Yes Then
                    ' The attribute change decides the connection mode: when
                    ' SetDatabaseFileToReadWrite returns False after reporting its error, the file
                    ' is reopened read-only; when it succeeds, it is reopened in Exclusive mode.
                    If Not SetDatabaseFileToReadWrite(pDatabaseFileName) Then
                        MsgBoxEx(SwitchStrings("قاعدة البيانات", "Database file:") & vbNewLine & vbNewLine & pDatabaseFileName & vbNewLine & vbNewLine & _
                        SwitchStrings("موجودة على القرص الليزري", "Located on CD") & vbNewLine & _
                        SwitchStrings("لا يمكن جعلها للقراءة والكتابة", "It cannot be made writable"), MsgBoxStyle.Exclamation)
                        EstablishMainConnection(pDatabaseFileName, OleConnectionOpenModesEnum.Read)
                    Else
                        EstablishMainConnection(pDatabaseFileName, OleConnectionOpenModesEnum.Exclusive)
                    End If
                Else
                    ' Declining the change warns once more and keeps the database in read mode for
                    ' the session.
                    MsgBoxEx("لن يكون بإمكانك إضافة أو حذف أو تعديل أية بيانات", "You will not be able to Add, modify or delete data", MsgBoxStyle.Exclamation)
                    EstablishMainConnection(pDatabaseFileName, OleConnectionOpenModesEnum.Read)
                End If

            Else
                ' Every remaining result code goes to the database dialog with the demo flag
                ' False, so the message is chosen by the code alone.
                ManageEmergencyState(pEstablishConnectionResult, pDatabaseFileName, False)
            End If

            ' Reached after the read-only and failure branches; a login that is not confirmed
            ' closes the main window.
            If Not ShowLoginForm() Then Close()
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' Runs on every path, including the early Return on success, so the wait cursor set by
            ' earlier steps does not persist.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows and paints the main window before the modal database dialog, then passes it the text
    ''' and style from GetConnectionFailedMessageInfo. The third argument is True only when the
    ''' result is DatabaseVersionOlderThanApplication.
    ''' </summary>
    Private Sub ManageEmergencyState(ByVal pEstablishConnectionResult As EstablishOleConnectionResultsEnum, ByVal pDatabaseFileName As String, ByVal pDemoModeLimitationExceeded As Boolean)
        Cursor.Current = Cursors.WaitCursor
        Me.Show()
        Application.DoEvents()

        Dim wMessageInfo As MessageInfo = GetConnectionFailedMessageInfo(pEstablishConnectionResult, pDatabaseFileName, pDemoModeLimitationExceeded)
        frmDatabaseDialog.ShowDialog(wMessageInfo.Message, wMessageInfo.MessageStyle, pEstablishConnectionResult = EstablishOleConnectionResultsEnum.DatabaseVersionOlderThanApplication)
    End Sub

    Public Function ManageBackupDatabase(ByRef pCancel As Boolean) As Boolean
        Try
            ' pCancel is reset first so a value left by the caller is not mistaken for this
            ' answer; only the Cancel button sets it True, and No leaves it False without opening
            ' anything.
            pCancel = False

            Dim wResult As MsgBoxResult = MsgBoxEx("هل تريد عمل نسخة احتياطية لقاعدة البيانات؟", "Do you want to make a backup?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)

            If wResult = MsgBoxResult.Yes Then
                Cursor.Current = Cursors.WaitCursor
                ShowBackupDatabaseForm()
            ElseIf wResult = MsgBoxResult.Cancel Then
                pCancel = True
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' The GDI bitmap handle from LoadImage is kept in ghBackgroundImage so the next call can
    ''' delete the previous one; the test treats a zero handle as no image. The size is fixed at
    ''' load time, so a later resize shows the old size until this is called again.
    ''' </summary>
    Public Sub SetBackgroundImage(ByVal pImageFileName As String, ByVal pBackgroundImageStyle As MRConstants.BackgroundImageStylesEnum)
        Try
            If ghBackgroundImage Then
                DeleteObject(ghBackgroundImage) 'Delete previous background image
            End If

            Select Case pBackgroundImageStyle
                Case MRConstants.BackgroundImageStylesEnum.Stretched
                    ' Stretched passes the client width and height to LoadImage, so the file is
                    ' scaled while loading; for a 1280 by 1024 client area the bitmap is 1280 by
                    ' 1024 whatever the file's own size.
                    ghBackgroundImage = LoadImage(0, pImageFileName, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height, LR_LOADFROMFILE)
                    Dim wBackgroundImage As Bitmap = Bitmap.FromHbitmap(New IntPtr(ghBackgroundImage))
                    Me.BackgroundImage = wBackgroundImage
                Case MRConstants.BackgroundImageStylesEnum.Tiled
                    ' Tiled passes 0 for both sizes, so LoadImage keeps the file's own dimensions
                    ' and the form's tiling repeats the image across the window.
                    ghBackgroundImage = LoadImage(0, pImageFileName, 0, 0, 0, LR_LOADFROMFILE)
                    Dim wBackgroundImage As Bitmap = Bitmap.FromHbitmap(New IntPtr(ghBackgroundImage))
                    Me.BackgroundImage = wBackgroundImage
                Case MRConstants.BackgroundImageStylesEnum.None
                    Me.BackgroundImage = Nothing
            End Select
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Setting the attributes to Normal clears every attribute, not only read-only. On any
    ''' exception, such as a file on a CD, the error is shown and the function ends without reaching
    ''' Return True, so it yields False and the constructor falls back to read mode.
    ''' </summary>
    Private Function SetDatabaseFileToReadWrite(ByVal pDatabaseFileName As String) As Boolean
        Try
            System.IO.File.SetAttributes(pDatabaseFileName, System.IO.FileAttributes.Normal)
            Return True
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' If the login dialog is not confirmed, the menu permissions and the caption are left
    ''' unchanged and False is returned.
    ''' </summary>
    Public Function ShowLoginForm() As Boolean
        ' The login dialog is modal; any result other than OK skips the permission and caption
        ' steps below.
        Dim wLoginForm As New frmLogin
        If wLoginForm.ShowDialog = DialogResult.OK Then


            ' Permissions are applied before the caption; for an administrator
            ' ApplyMenuPermissions returns at once.
            ApplyMenuPermissions()

            If IsAdmin Then
                Me.Caption = New DualStrings("الميزان للعقارات - <المدير>", "EvvaDor - <Administrator>")
            Else
                ' Non-administrators get their UserName in both language versions of the caption.
                Me.Caption = New DualStrings("الميزان للعقارات - " & UserName, "EvvaDor - " & UserName)
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Administrators return at once, so every menu item keeps its current Enabled state. For other
    ''' users the privilege view is loaded once, shared by the whole recursive walk, and disposed
    ''' after it.
    ''' </summary>
    Private Sub ApplyMenuPermissions()
        If IsAdmin Then Return

        Dim wPrivilegesDV As DataView = GetPrivilegesDataView()
        ApplyMenuPermissionsCore(mnuMain.MenuItems, wPrivilegesDV)
        wPrivilegesDV.Dispose()

    End Sub

    ''' <summary>
    ''' Depth-first walk of the whole menu tree. Every item at any depth must be an MRMenuItem, or
    ''' CType throws and the exception reaches ShowLoginForm's caller. Items whose Form is None keep
    ''' their Enabled state but their submenus are still visited, so each child is judged by its own
    ''' Form and Action even under a disabled parent.
    ''' </summary>
    Private Sub ApplyMenuPermissionsCore(ByVal pItems As Menu.MenuItemCollection, ByVal pDataView As DataView)
        Dim wMenuItem As MenuItem
        Dim wMRMenuItem As MRMenuItem


        For Each wMenuItem In pItems
            wMRMenuItem = CType(wMenuItem, MRMenuItem)

            If wMRMenuItem.Form <> FormEnum.None Then
                wMenuItem.Enabled = IsActionAllowed(pDataView, wMRMenuItem.Form, wMRMenuItem.Action)
            End If

            ApplyMenuPermissionsCore(wMenuItem.MenuItems, pDataView)
        Next

    End Sub

    ''' <summary>
    ''' Shared, so the text can be built without a main form instance. The demo flag is checked
    ''' first and wins over any result code. Results not matched below, such as Success, return
    ''' Nothing; the constructor passes Success only together with the demo flag, which returns
    ''' before the Select.
    ''' </summary>
    Public Shared Function GetConnectionFailedMessageInfo(ByVal pEstablishConnectionResult As EstablishOleConnectionResultsEnum, ByVal pDatabaseFileName As String, ByVal pDemoModeLimitationExceeded As Boolean) As MessageInfo
        If pDemoModeLimitationExceeded Then
            Return New MessageInfo(SwitchStrings("قاعدة البيانات", "Database:") & vbNewLine & vbNewLine & pDatabaseFileName & vbNewLine & vbNewLine & _
                    SwitchStrings("تحتوي بيانات تتجاوز الحد المسموح في نمط التشغيل المحدود هذا", "Conatins data that exceeds the demo limitations"), MsgBoxStyle.Critical)
        End If

        Select Case pEstablishConnectionResult
            Case EstablishOleConnectionResultsEnum.FileNotFound
                Return New MessageInfo(SwitchStrings("تعذّر الوصول إلى ملف قاعدة البيانات", "Cannot open database file:") & vbNewLine & vbNewLine & pDatabaseFileName & vbNewLine & vbNewLine & _
                        SwitchStrings("قد يكون الملف نُقل أو تم إعادة تسميته أو حذف", "it might be moved, renamed or deleted") & vbNewLine & _
                        SwitchStrings("أو إذا كان الملف موجوداً على حاسب أخر على الشبكة فقد يكون هناك ما أعاق الوصول إلى الملف", "If the file is on a remote computer, the network might be inaccessable"), MsgBoxStyle.Critical)

            Case EstablishOleConnectionResultsEnum.BlankFileName
                Return New MessageInfo(SwitchStrings("هذه هي المرة الأولى التي تشغل فيها البرنامج بعد تنزيله", "This is the first time you run the application") & vbNewLine & _
                SwitchStrings("يمكنك أن تنشأ قاعدة بيانات جديدة أو أن تختار قاعدة بيانات موجودة مسبقاً", "You can create a new database, or connect to an existing database"), MsgBoxStyle.Information)

            ' The three version results share one branch: each is first mapped to a
            ' DatabaseVersionState, then the message is chosen by that state. The mapping covers
            ' exactly the three codes of this Case, so the state is always assigned.
            Case EstablishOleConnectionResultsEnum.DatabaseVersionOlderThanApplication, EstablishOleConnectionResultsEnum.DatabaseVersionNewerThanApplication, EstablishOleConnectionResultsEnum.DatabaseNotEvvaDor
                Dim wDatabaseVersionState As DatabaseVersionState

                Select Case pEstablishConnectionResult
                    Case EstablishOleConnectionResultsEnum.DatabaseNotEvvaDor
                        wDatabaseVersionState = DatabaseVersionState.NotEvvaDor
                    Case EstablishOleConnectionResultsEnum.DatabaseVersionNewerThanApplication
                        wDatabaseVersionState = DatabaseVersionState.NewerThanApplication
                    Case EstablishOleConnectionResultsEnum.DatabaseVersionOlderThanApplication
                        wDatabaseVersionState = DatabaseVersionState.OlderThanApplication
                End Select

                Select Case wDatabaseVersionState
                    Case DatabaseVersionState.OlderThanApplication
                        ' This message lists the application version, the version read from the
                        ' current database, and the DatabaseVersion the application requires.
                        Return New MessageInfo(SwitchStrings("إصدار قاعدة البيانات الحالية", "The version of the Current database") & vbNewLine & vbNewLine & pDatabaseFileName & vbNewLine & vbNewLine & _
                        SwitchStrings("أقدم من إصدار البرنامج", "is older than the application") & vbNewLine & vbNewLine & _
                        SwitchStrings("إصدار البرنامج :", "Application version: ") & GetApplicationVersion() & vbNewLine & _
                        SwitchStrings("إصدار قاعدة البيانات الحالية: ", "Current database version: ") & GetCurrentDatabaseVersion() & vbNewLine & _
                        SwitchStrings("إصدار قاعدة البيانات الملائم: ", "required database version: ") & DatabaseVersion, MsgBoxStyle.Critical)

                    Case DatabaseVersionState.NewerThanApplication
                        Return New MessageInfo(SwitchStrings("إصدار البرنامج أقدم من إصدار قاعدة البيانات الحالية", "Application's version is older than the version of the current database") & vbNewLine & _
                        SwitchStrings("إصدار البرنامج :", "Application version: ") & mdlShared.GetApplicationVersion() & vbNewLine & _
                        SwitchStrings("إصدار قاعدة البيانات الحالية: ", "Current database version: ") & mdlShared.GetCurrentDatabaseVersion() & vbNewLine & _
                        SwitchStrings("يجب تنزيل نسخة أحدث من البرنامج لاستعمال هذه القاعدة", "A newer version of the Application should be used"), MsgBoxStyle.Critical)

                    Case DatabaseVersionState.NotEvvaDor

                        Return New MessageInfo(SwitchStrings("قاعدة البيانات الحالية: ", "Current database: ") & vbNewLine & vbNewLine & pDatabaseFileName & vbNewLine & vbNewLine & _
                        SwitchStrings("ليست قاعدة بيانات لبرنامج الميزان للعقارات", "is not a EvvaDor database"), MsgBoxStyle.Critical)
                End Select

            Case EstablishOleConnectionResultsEnum.ConnectionFailed
                Return New MessageInfo(SwitchStrings("تعذّر الوصول إلى ملف قاعدة البيانات", "Cannot open database file:") & vbNewLine & vbNewLine & pDatabaseFileName, MsgBoxStyle.Critical)

            Case EstablishOleConnectionResultsEnum.UnrecognizedDatabaseFormat
                Return New MessageInfo(SwitchStrings("قاعدة البيانات", "Database:") & vbNewLine & vbNewLine & pDatabaseFileName & vbNewLine & vbNewLine & _
                            SwitchStrings("ليست قاعدة بيانات صالحة", "Is not a valid database"), MsgBoxStyle.Critical)

            Case EstablishOleConnectionResultsEnum.DatabaseOpenedExclusively
                Return New MessageInfo(SwitchStrings("قاعدة البيانات", "Database:") & vbNewLine & vbNewLine & pDatabaseFileName & vbNewLine & vbNewLine & _
                            SwitchStrings("مفتوحة من قبل مستخدم آخر بل حصري", "opened exclusivley by another user"), MsgBoxStyle.Critical)

            Case EstablishOleConnectionResultsEnum.InsufficientPermissions
                Return New MessageInfo(SwitchStrings("سماحيات غير كافية للتعامل مع ملف قاعدة البيانات", "Insufficient permissions for using database file") & vbNewLine & vbNewLine & pDatabaseFileName & vbNewLine & vbNewLine & _
                SwitchStrings("تأكد من أن مستخدم ويندوز الحالي لديه سماحيات قراءة وكتابة على هذا الملف", "Make sure current Windows user has read and write permissions on this file"), MsgBoxStyle.Critical)

            ' The constructor handles DatabaseReadOnly itself with a question and never sends it
            ' here, so this text serves only other callers.
            Case EstablishOleConnectionResultsEnum.DatabaseReadOnly
                Return New MessageInfo(SwitchStrings("ملف قاعدة البيانات", "Database file:") & vbNewLine & vbNewLine & pDatabaseFileName & vbNewLine & vbNewLine & _
                SwitchStrings("له خاصية للقراءة فقط, أزل هذه الخاصية أولاً", "Cannot be opened because it is marked as readonly"), MsgBoxStyle.Critical)

        End Select

    End Function

    ''' <summary>
    ''' Only visible children count; a hidden MDI child does not block. With no visible child,
    ''' including an empty or missing array, the loop falls through and the function returns False.
    ''' </summary>
    Public Function AnyChildrenOpen() As Boolean
        Dim wChildren As Form() = Me.MdiChildren
        If wChildren Is Nothing Then Return False

        For wCounter As Integer = 0 To wChildren.Length - 1
            If wChildren(wCounter).Visible Then Return True
        Next
    End Function

    ''' <summary>
    ''' Refuses while any child window is visible, since EnsureAllChildrenClosed has already shown
    ''' the reason. The database is compacted through the main OLE connection; with pShowMessages
    ''' False both success and failure pass without any message.
    ''' </summary>
    Public Sub ManageCompactAndRepairDatabase(ByVal pShowMessages As Boolean)
        Dim wResult As Boolean
        Try
            If Not EnsureAllChildrenClosed("ضغط وإصلاح قاعدة البيانات", "compact and repare database") Then Return
            Cursor.Current = Cursors.WaitCursor

            wResult = CompactAndRepairDatabase(SharedLibraryResourcesManager.OleMainConnection)
            If pShowMessages Then
                If wResult Then
                    MsgBoxEx("تم ضغط وإصلاح قاعدة البيانات", "Database compacted successfully", MsgBoxStyle.Information)
                Else
                    MsgBoxEx("فشلت عملية ضغط وإصلاح قاعدة البيانات. قد تكون نسخة أخرى من البرنامج تستعمل نفس القاعدة حالياً", "Failed to compact database, it might be opened by another instance of this application", MsgBoxStyle.Critical)
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns True at once when nothing is visible. Otherwise it warns in both languages with the
    ''' operation names given, then ends without a Return, so the result is False and the caller
    ''' stops.
    ''' </summary>
    Public Function EnsureAllChildrenClosed(ByVal pArabicOperationName As String, ByVal pEnglishOperationName As String) As Boolean
        If Not AnyChildrenOpen() Then Return True

        MsgBoxEx("يجب أن تغلق جميع نوافذ البرنامج المفتوحة قبل " & pArabicOperationName, "Please close all the windows in the application before " & pEnglishOperationName, MsgBoxStyle.Exclamation)
    End Function

    Private Sub mnuChangeDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeDatabase.Click
        ShowChangeDatabaseForm()
    End Sub

    Private Sub mnuCreateNewDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateNewDatabase.Click
        ShowCreateNewDatabaseForm()
    End Sub

    ''' <summary>
    ''' The contract type goes to the shared frmAllReceive_Spend in Receive mode; ShowAllSpendForm
    ''' and ShowBalanceForm open the same form in Spend and Balance modes without a contract type.
    ''' </summary>
    Private Sub ShowReceiveReportForm(ByVal pContarctType As ContractTypesEnum)
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim wReceiveReportForm As New frmAllReceive_Spend(frmAllReceive_Spend.OpenModesEnum.Receive, pContarctType)
            wReceiveReportForm.MdiParent = Me
            wReceiveReportForm.Show()

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' pNewCardMode is passed unchanged to frmSpend, and the form is shown as a non-modal child of
    ''' this window.
    ''' </summary>
    Private Sub ShowSpendForm(ByVal pNewCardMode As Boolean)
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim wSpendForm As New frmSpend(pNewCardMode)
            wSpendForm.MdiParent = Me
            wSpendForm.Show()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The open mode is passed unchanged to frmAlienations, which is then parented to this window.
    ''' </summary>
    Private Sub ShowAlienationsForm(ByVal pOpenMode As frmAlienations.OpenModeEnum)
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim wAlienationsForm As New frmAlienations(pOpenMode)
            wAlienationsForm.MdiParent = Me
            wAlienationsForm.Show()

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub ShowAllSpendForm()
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim wSpendReportForm As New frmAllReceive_Spend(frmAllReceive_Spend.OpenModesEnum.Spend)
            wSpendReportForm.MdiParent = Me
            wSpendReportForm.Show()

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub ShowBalanceForm()
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim wSpendReportForm As New frmAllReceive_Spend(frmAllReceive_Spend.OpenModesEnum.Balance)
            wSpendReportForm.MdiParent = Me
            wSpendReportForm.Show()

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Like the other menu handlers here, this one only delegates to a Show routine, so its error
    ''' handling is that routine's own.
    ''' </summary>
    Private Sub mnuBackupOnDiskettes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackupOnDiskettes.Click
        ShowBackupForm()
    End Sub

    Private Sub mnuRestoreFromDiskettes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestoreFromDiskettes.Click
        ShowRestoreForm()
    End Sub

    Private Sub mnuAllSpend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAllSpend.Click
        ShowAllSpendForm()
    End Sub
    Private Sub mnuChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangePassword.Click
        ShowChangePasswordForm()
    End Sub

    ''' <summary>
    ''' Modal and without a Try, unlike the other openers, so an exception here reaches the menu
    ''' click handler.
    ''' </summary>
    Private Sub ShowChangePasswordForm()
        Dim wChangePasswordForm As New frmChangePassword
        wChangePasswordForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens frmSpendDestinations with True as a modal dialog, whereas ShowAllSpendDestinationsForm
    ''' passes False and shows it as an MDI child.
    ''' </summary>
    Private Sub ShowNewSpendDestinationForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim wNewSpendDestinationForm As New frmSpendDestinations(True)
            wNewSpendDestinationForm.ShowDialog()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub ShowAllSpendDestinationsForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim wSpendDestinationsForm As New frmSpendDestinations(False)
            ' This parent comes from EntryPoint.MainForm rather than Me, unlike the other report
            ' screens.
            wSpendDestinationsForm.MdiParent = EntryPoint.MainForm

            wSpendDestinationsForm.Show()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

End Class
