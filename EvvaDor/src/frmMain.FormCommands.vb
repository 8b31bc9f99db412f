' Holds the main MDI window's menu command layer: each menu Click handler passes control to a
' private Show method, which opens the matching child, lookup or report form with the mode and
' contract or building type the menu item stands for. Most Show methods follow one pattern: set
' the wait cursor, build the form, make this window its MdiParent, show it without blocking, and
' route any exception to ErrorMessage. Adding agents or contracts first goes through
' ManageDemoModeLimitation, which counts existing rows when the demo flag is on and can stop the
' command. Database-level commands first call EnsureAllChildrenClosed and open their forms
' modally. Initializer sets the window caption and menus, and PrepareCaption must run after the
' title is set because it can replace it.
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SLConstants

Partial Public Class frmMain
    Inherits SharedLibrary.eForm

#Region "Control Events Handlers"

    ''' <summary>
    ''' Each handler below only forwards to a Show method with fixed arguments, so changing what a
    ''' menu item opens means changing the arguments here, not the Show methods.
    ''' </summary>
    Private Sub mnuTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTree.Click
        ShowBuildingsTreeForm()
    End Sub

    ''' <summary>
    ''' OnlyOpenedContracts with the Rent type limits the contracts form to open rent contracts; the
    ''' same form serves every contract list through this mode and type pair.
    ''' </summary>
    Private Sub mnuOpenedRentContracts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenedRentContracts.Click
        ShowContractsForm(frmContracts.OpenModesEnum.OnlyOpenedContracts, EvvaDor.ContractTypesEnum.Rent)
    End Sub

    ''' <summary>
    ''' The demo check runs before the form is built, so when the contract limit is reached no
    ''' contracts form is created at all.
    ''' </summary>
    Private Sub mnuNewRentContract_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewRentContract.Click
        If ManageDemoModeLimitation(DemoModeLimitationPointsEnum.Contracts) = False Then Exit Sub
        ShowContractsForm(frmContracts.OpenModesEnum.AddNewContract, EvvaDor.ContractTypesEnum.Rent)
    End Sub

    ''' <summary>
    ''' Closed contracts go through ShowClosedContractsForm rather than ShowContractsForm, because
    ''' that path checks for an empty result before showing anything.
    ''' </summary>
    Private Sub mnuClosedRentContracts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClosedRentContracts.Click
        ShowClosedContractsForm(EvvaDor.ContractTypesEnum.Rent)
    End Sub

    ''' <summary>
    ''' Wired to mnuAllBuyContracts by its Handles clause; buy contracts use the Sell contract type
    ''' with AllContracts mode.
    ''' </summary>
    Private Sub mnuBuyContracts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllBuyContracts.Click
        ShowContractsForm(frmContracts.OpenModesEnum.AllContracts, EvvaDor.ContractTypesEnum.Sell)
    End Sub

    Private Sub mnuOpenedBuyContracts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenedBuyContracts.Click
        ShowContractsForm(frmContracts.OpenModesEnum.OnlyOpenedContracts, EvvaDor.ContractTypesEnum.Sell)
    End Sub

    ''' <summary>
    ''' Uses the same Contracts demo limit as new rent contracts, because the limit counts every row
    ''' in the contracts table whatever its type.
    ''' </summary>
    Private Sub mnuNewBuyContract_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewBuyContract.Click
        If ManageDemoModeLimitation(DemoModeLimitationPointsEnum.Contracts) = False Then Exit Sub
        ShowContractsForm(frmContracts.OpenModesEnum.AddNewContract, EvvaDor.ContractTypesEnum.Sell)
    End Sub

    Private Sub mnuClosedBuyContracts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClosedBuyContracts.Click
        ShowClosedContractsForm(EvvaDor.ContractTypesEnum.Sell)
    End Sub

    ''' <summary>
    ''' Opens the generic entry form in its Nationalities mode.
    ''' </summary>
    Private Sub mnuNationalities_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNationalities.Click
        ShowNatioanlitiesForm()
    End Sub

    Private Sub mnuGeneralConstants_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGeneralConstants.Click
        ShowConstantsForm()
    End Sub

    Private Sub mnuWarningTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWarningTypes.Click
        ShowWarningTypesForm()
    End Sub

    ''' <summary>
    ''' The Backup menu item opens the database form in Backup mode, which asks for all child
    ''' windows to be closed first.
    ''' </summary>
    Private Sub mnuBackup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackUp.Click
        ShowBackupDatabaseForm()
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        ShowAboutForm()
    End Sub

    Private Sub mnuBuildingsForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBuildingsForm.Click
        ShowBuildingsForm()
    End Sub

    Private Sub mnuShopsForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShopsForm.Click
        ShowShopsForm()
    End Sub

    Private Sub mnuShowOfficesForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShowOfficesForm.Click
        ShowOfficesForm()
    End Sub

    Private Sub mnuAllRentContracts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllRentContracts.Click
        ShowContractsForm(frmContracts.OpenModesEnum.AllContracts, EvvaDor.ContractTypesEnum.Rent)
    End Sub

    Private Sub mnuAllBuyContracts_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowContractsForm(frmContracts.OpenModesEnum.AllContracts, EvvaDor.ContractTypesEnum.Sell)
    End Sub

    Private Sub mnuFlatsForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFlatsForm.Click
        ShowFlatsForm()
    End Sub

    ''' <summary>
    ''' NewReceive opens the receive/spend form ready for a new rent receipt, while the handler
    ''' below uses NormalReceive to list the existing ones.
    ''' </summary>
    Private Sub mnuNewRentReceiveBill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewRentReceiveBill.Click
        ShowRecieveForm(frmReceiveSpend.OpenModeEnum.NewReceive, frmReceiveSpend.ReceiptType.Rent)
    End Sub

    Private Sub mnuAllRentReceiveBills_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllRentReceiveBills.Click
        ShowRecieveForm(frmReceiveSpend.OpenModeEnum.NormalReceive, frmReceiveSpend.ReceiptType.Rent)
    End Sub

    ''' <summary>
    ''' False opens the agents form through its parameterless constructor to browse records; True
    ''' passes Guid.Empty to start a new card.
    ''' </summary>
    Private Sub mnuAllAgents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllAgents.Click
        ShowAgentsForm(False)
    End Sub

    ''' <summary>
    ''' Only the agents and contracts commands are gated by the demo limit; new owners, warnings,
    ''' spend bills and alienations are not.
    ''' </summary>
    Private Sub mnuNewAgent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewAgent.Click
        If ManageDemoModeLimitation(DemoModeLimitationPointsEnum.Agents) = False Then Exit Sub
        ShowAgentsForm(True)
    End Sub

    ''' <summary>
    ''' Owners follow the same True/False rule as agents: True starts a new card, False opens the
    ''' list.
    ''' </summary>
    Private Sub mnuNewOwner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewOwner.Click
        ShowOwnersForm(True)
    End Sub

    Private Sub mnuAllOwners_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllOwners.Click
        ShowOwnersForm(False)
    End Sub

    ''' <summary>
    ''' The flag is passed straight to the warnings form constructor as its card mode.
    ''' </summary>
    Private Sub mnuNewWarning_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewWarning.Click
        ShowWarningsForm(True)
    End Sub

    Private Sub mnuAllWarnings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllWarnings.Click
        ShowWarningsForm(False)
    End Sub

    ''' <summary>
    ''' Passes the Rent contract type so the receive report covers rent receipts.
    ''' </summary>
    Private Sub mnuRentReceive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRentReceive.Click
        ShowReceiveReportForm(EvvaDor.ContractTypesEnum.Rent)
    End Sub

    ''' <summary>
    ''' True opens the spend form for a new bill; False shows the existing spend bills.
    ''' </summary>
    Private Sub mnuNewSpendBill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewSpendBill.Click
        ShowSpendForm(True)
    End Sub

    Private Sub mnuAllSpendBills_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllSpendBills.Click
        ShowSpendForm(False)
    End Sub

    ''' <summary>
    ''' NewCard and Normal are the two alienations form modes: a new card or the normal list.
    ''' </summary>
    Private Sub mnuNewAlienation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewAlienation.Click
        ShowAlienationsForm(frmAlienations.OpenModeEnum.NewCard)
    End Sub

    Private Sub mnuAllAlienations_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllAlienations.Click
        ShowAlienationsForm(frmAlienations.OpenModeEnum.Normal)
    End Sub

    ''' <summary>
    ''' The True argument is passed to ManageCompactAndRepairDatabase unchanged from the menu
    ''' command.
    ''' </summary>
    Private Sub mnuCompactAndRepairDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCompactAndRepairDatabase.Click
        ManageCompactAndRepairDatabase(True)
    End Sub

    Private Sub mnuOwnersReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOwnersReport.Click
        ShowOwnersReport()
    End Sub

    Private Sub mnuAgentsReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAgentsReport.Click
        ShowAgentsReport()
    End Sub

    ''' <summary>
    ''' The bad agents report has no lookup form of its own; it goes straight to the report viewer.
    ''' </summary>
    Private Sub mnuBadAgents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBadAgents.Click
        ShowBadAgentsReport()
    End Sub

    ''' <summary>
    ''' The property reports share one lookup form, which is given the building type to report on.
    ''' </summary>
    Private Sub mnuBuildingReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBuildingReport.Click
        ShowBuildingsReportForm()
    End Sub

    Private Sub mnuFlatsReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFlatsReport.Click
        ShowFlatsReportForm()
    End Sub

    Private Sub mnuShopsReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShopsReport.Click
        ShowShopsReportForm()
    End Sub

    Private Sub mnuOfficesReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOfficesReport.Click
        ShowOfficesReportForm()
    End Sub

    Private Sub mnuPaymentsReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaymentsReport.Click
        ShowPaymentsReportForm()
    End Sub

    ''' <summary>
    ''' The contracts report menu item calls ShowLookupContractsForm.
    ''' </summary>
    Private Sub mnuContractsReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContractsReport.Click
        ShowLookupContractsForm()
    End Sub

    Private Sub mnuAccountStatmentReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAccountStatmentReport.Click
        ShowAccountStatmentForm()
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    End Sub

#End Region

#Region "Initialization"

    ''' <summary>
    ''' The order matters: Text is first set to the application title, then PrepareCaption may
    ''' replace it in demo mode, so swapping these steps would lose the demo suffix.
    ''' </summary>
    Private Sub Initializer()
        Text = ApplicationTitle.ToString
        ' The form's Menu is passed to ApplyMenuCaptions to set the menu item captions.
        ApplyMenuCaptions(Menu)
        PrepareCaption()
        ' Menu preparation by debug mode runs last, after the captions are applied.
        PrepareMainMenuByDebugMode()
    End Sub

    ''' <summary>
    ''' In demo mode the caption is rebuilt from Caption rather than appended to Text, so whatever
    ''' Text held before is replaced; outside demo mode Text stays as Initializer set it.
    ''' </summary>
    Private Sub PrepareCaption()
        ' SwitchStrings is given an Arabic text and an English text for the demo suffix.
        If MRConstants.IsDemoMode Then Text = Caption.ToString + " - " + SwitchStrings("نمط التشغيل المحدود", "Demo mode")
    End Sub

#End Region

#Region "Functions Managing"

#Region "Demo mode actions"
    '******************************************************************************************************************************************************************************************************************
    '********************************************************************************      Demo mode actions      *********************************************************************************************
    '******************************************************************************************************************************************************************************************************************
    Private Function ManageDemoModeLimitation(ByVal pLimitationPoint As DemoModeLimitationPointsEnum) As Boolean
        ''''''''''''''''''''''''''''''''''''   Do not add anything until you end by returning the value to true or false at the end of the function   ''''''''''''''''''''''''''''''''''''''''
        Dim val As Boolean = True
        ' Outside demo mode the method returns True straight away, before any database query runs.
        If MRConstants.IsDemoMode = False Then Return True

        Try
            ' Only Agents and Contracts have limits; any other limitation point falls through and
            ' returns True.
            Select Case pLimitationPoint
                Case DemoModeLimitationPointsEnum.Agents
                    ' Counts only agents that are neither owners nor spend destinations, so owner
                    ' and spend-destination rows in the same table do not use up the limit. With
                    ' two such agents, 2 >= 3 is false and a third may be added; with three, the
                    ' message box is shown and the add is refused.
                    If CInt(nz(DLookUp("SELECT COUNT(*) FROM RCON0AGN WHERE (IsOwner = 0 AND IsSpendDestination = 0)"), 0)) >= 3 Then
                        ShowDemoModeLimitationViolationMessageBox(DemoModeLimitationPointsEnum.Agents)
                        ' Exit Try jumps past the rest of the Select to the final Return, so val,
                        ' now False, is what the caller gets.
                        val = False : Exit Try
                    End If
                Case DemoModeLimitationPointsEnum.Contracts
                    ' Counts every contract row of any type: with four contracts the fifth is
                    ' allowed, and at five or more both new rent and new sell contracts are
                    ' refused.
                    If CInt(nz(DLookUp("SELECT COUNT(*) FROM RDAT0CNT"), 0)) >= 5 Then
                        ShowDemoModeLimitationViolationMessageBox(DemoModeLimitationPointsEnum.Contracts)
                        val = False : Exit Try
                    End If
            End Select

        Catch ex As Exception
            ' If the count query fails, the error is reported but val is still True, so the caller
            ' goes on with the command.
            ErrorMessage(ex, True)
        End Try

        ' A single return point carries the result of every branch; the caller exits its handler
        ' when this is False.
        Return val
    End Function

#End Region

#Region "Forms Commands"

#Region "Main Forms Redirections"
    '******************************************************************************************************************************************************************************************************************
    '********************************************************************************    Forms Commands   Main Forms Redirections    **********************************************************************************
    '******************************************************************************************************************************************************************************************************************

    Private Sub ShowBuildingsTreeForm()
        ' Every Show method wraps its work in Try so that a failure while building or showing a
        ' form is reported through ErrorMessage instead of escaping the menu handler.
        Try
            ' The wait cursor is set before the form is constructed, because constructing a form
            ' can take noticeable time.
            Cursor.Current = Cursors.WaitCursor
            With New frmBuildingsTree
                .MdiParent = Me
                ' The tree form is placed at the top right of the client area with a 10 pixel
                ' margin: with a client width of 1000 and a form width of 300 the form lands at x
                ' = 690, y = 10.
                .Location = New Point(ClientRectangle.Width - .Width - 10, 10)
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowAgentsForm(ByVal pNewCard As Boolean)
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Both branches build a frmAgents, so the If picks only the constructor: Guid.Empty
            ' for a new card, none for the normal list.
            With If(pNewCard, New frmAgents(Guid.Empty), New frmAgents)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowOwnersForm(ByVal pNewCard As Boolean)
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Same new-card rule as the agents form, using the owners form constructors.
            With If(pNewCard, New frmOwners(Guid.Empty), New frmOwners)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowContractsForm(ByVal pOpenMode As frmContracts.OpenModesEnum, ByVal pContractType As Evvador.ContractTypesEnum)
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The open mode and contract type are passed to the constructor unchanged, so one
            ' contracts form serves all the rent and sell menu entries.
            With New frmContracts(pOpenMode, pContractType)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowClosedContractsForm(ByVal pContractType As Evvador.ContractTypesEnum)
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The form is built in OnlyClosedContracts mode but not shown yet, so its data can be
            ' checked first.
            With New frmContracts(frmContracts.OpenModesEnum.OnlyClosedContracts, pContractType)
                ' InitializeControl is called before the count check so the DataView is filled;
                ' without it the count would not reflect the closed contracts.
                .dbContracts.InitializeControl()
                ' An empty result shows a message and disposes the unshown form, so no empty child
                ' window appears and the form is not left behind.
                If .dbContracts.DataView.Count = 0 Then
                    MsgBoxEx("لا توجد عقود مغلقة", "There arn't closed leases", MsgBoxStyle.Information)
                    .Dispose()
                    ' Exit Sub leaves from inside the With block; the Else branch is the only path
                    ' that attaches and shows the form.
                    Exit Sub
                Else
                    .MdiParent = Me
                    .Show()
                End If
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowRecieveForm(ByVal pOpenMode As frmReceiveSpend.OpenModeEnum, ByVal pReceiptType As frmReceiveSpend.ReceiptType)
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The receive/spend form takes both an open mode and a receipt type; the rent menu
            ' items pass Rent with either NewReceive or NormalReceive.
            With New frmReceiveSpend(pOpenMode, pReceiptType)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowAccountStatmentForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            With New frmAccountStatment
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region "Lookup Forms Commands"
    '******************************************************************************************************************************************************************************************************************
    '****************************************************************************    Forms Commands   Lookup Forms Commands    ****************************************************************************
    '******************************************************************************************************************************************************************************************************************

    Private Sub ShowNatioanlitiesForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Nationalities are edited in the generic entry form, chosen by its open mode rather
            ' than by a form of their own.
            With New frmEntry(frmEntry.OpenModesEnum.Nationalities)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowConstantsForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            With New frmConstants
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowChangeDatabaseForm()
        Try
            ' The database form is opened only after EnsureAllChildrenClosed returns True; the two
            ' texts passed describe the action for the user.
            If EnsureAllChildrenClosed("تغيير قاعدة البيانات", "changing the database") = False Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            ' Unlike most forms here, the database form is modal and not an MDI child, so the main
            ' window waits until it closes.
            With New frmDatabase(frmDatabase.DatabaseFormModesEnum.ConnectToExisting)
                .ShowDialog()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowCreateNewDatabaseForm()
        Try
            If EnsureAllChildrenClosed("إنشاء قاعدة بيانات جديدة", "creating a new database") = False Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            ' CreateNew mode follows the same gate and modal pattern as connecting to an existing
            ' database.
            With New frmDatabase(frmDatabase.DatabaseFormModesEnum.CreateNew)
                .ShowDialog()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowBackupDatabaseForm()
        Try
            If EnsureAllChildrenClosed("عمل النسخ الاحتياطي", "making a backup") = False Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            ' Backup mode of the database form; the Backup menu item reaches this method, not
            ' ShowBackupForm.
            With New frmDatabase(frmDatabase.DatabaseFormModesEnum.Backup)
                .ShowDialog()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowWarningTypesForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            With New frmWarningTypes
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowFlatsForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Flats, buildings, shops and offices all open frmBuildings; only the BuildingTypeEnum
            ' value differs between the four methods.
            With New frmBuildings(BuildingTypeEnum.Flat)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowBuildingsForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            With New frmBuildings(BuildingTypeEnum.Building)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowShopsForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            With New frmBuildings(BuildingTypeEnum.Shop)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowOfficesForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            With New frmBuildings(BuildingTypeEnum.Office)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowWarningsForm(ByVal pCardMode As Boolean)
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The card-mode flag from the menu handler goes to the warnings form constructor
            ' unchanged.
            With New frmWarnings(pCardMode)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowAboutForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim frmAbout As Form
            ' The IsTaj check comes first and decides the about form on its own; the distributor
            ' is looked at only when it is False.
            If MRConstants.IsTaj Then
                frmAbout = New frmAboutFenvoTix
            Else
                ' Each distributor case builds its own about form class, so a new distributor
                ' needs a new case here.
                Select Case mdlShared.Distributer
                    Case EvvaDor.DistributorType.Soldevia
                        frmAbout = New frmAboutEvvaDor_Soldevia
                    Case EvvaDor.DistributorType.Melriren
                        frmAbout = New frmAboutEvvaDor_Melriren
                    Case EvvaDor.DistributorType.DallaFen
                        frmAbout = New frmAboutEvvaDor_DallaFen
                    Case EvvaDor.DistributorType.Syria
                        frmAbout = New frmAboutEvvaDor_Syria
                End Select
            End If
            ' The about form is shown modally, not as an MDI child.
            frmAbout.ShowDialog()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowBackupForm()
        Try
            ' Backup here uses frmBackupRestore after the same all-children-closed gate, but shows
            ' it as a non-modal MDI child and sets no wait cursor.
            If EnsureAllChildrenClosed("النسخ الاحتياطي", "making a backup") = False Then Exit Sub
            With New frmBackupRestore(frmBackupRestore.FormModesEnum.Backup)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowRestoreForm()
        Try
            If EnsureAllChildrenClosed("استعادة قاعدة البيانات", "restoring a database") = False Then Exit Sub
            ' Restore mode of the same backup/restore form, with its own text passed to the gate.
            With New frmBackupRestore(frmBackupRestore.FormModesEnum.Restore)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowTextReportHeaderForm()
        ' Try and With share one line; the report header editor opens as an MDI child with no wait
        ' cursor.
        Try : With New frmEditReportHeader
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region "Reports Forms Commands"
    '******************************************************************************************************************************************************************************************************************
    '****************************************************************************    Forms Commands   Reports Forms Commands    ***************************************************************************
    '******************************************************************************************************************************************************************************************************************

    Private Sub ShowAgentsReport()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Opens the agent lookup in Agent mode, with False as its second constructor argument.
            With New frmLookupAgent(frmLookupAgent.OpenTypeEnum.Agent, False)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowBuildingsReportForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Building, shop, flat and office reports share frmLookupBuildings; the
            ' BuildingTypeEnum value picks what it reports.
            With New frmLookupBuildings(BuildingTypeEnum.Building)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowShopsReportForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            With New frmLookupBuildings(BuildingTypeEnum.Shop)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowBadAgentsReport()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' MdiParent is set before Show, because the report type is given through the Show call
            ' rather than the constructor.
            With New frmReportViewer
                .MdiParent = Me
                ' The BadAgents report is requested with an empty string and Nothing as its other
                ' two arguments.
                .Show(frmReportViewer.ReportTypeEnum.BadAgents, "", Nothing)
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowFlatsReportForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            With New frmLookupBuildings(BuildingTypeEnum.Flat)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowOfficesReportForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            With New frmLookupBuildings(BuildingTypeEnum.Office)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub ShowContractsReportForm()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' StandAlone mode opens the contracts lookup as an MDI child of its own.
            With New frmLookupContracts(frmLookupContracts.OpenModesEnum.StandAlone)
                .MdiParent = Me
                .Show()
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
