' Menu, keyboard and window-message handlers for the main MDI form. Most menu items create a child
' form with an enum argument that sets its mode or record type, make this form its MdiParent and
' show it without blocking. A few items forward to another item through PerformClick, so two menu
' entries run the same action. Popup handlers adjust a submenu each time it opens: the papers
' submenu is rebuilt from a table, and the users item is shown only to admins. F12 reveals a
' hidden repair item, and choosing Close from the window's system menu exits the whole
' application.
#Region "Imports"
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SLConstants
Imports SharedLibrary.SharedLibraryAPI
Imports SharedLibrary.SharedComputerInfo
Imports EvvaDor.MRConstants
Imports EvvaDor.mdlBuildings
Imports EvvaDor.mdlParty
Imports EvvaDor.frmTrafficAccount
Imports SharedLibrary.frmText
Imports SharedLibrary.gPictPrevForm
Imports EvvaDor.mdlRotations
Imports SharedLibrary.clsBankAccounts
Imports EvvaDor.clsGenerateReceive
Imports EvvaDor.mdlParams
Imports EvvaDor.mdlCalculate
Imports EvvaDor.frmGenerateReceive
Imports EvvaDor.clsBalance
Imports EvvaDor.clsTrafficAccount
#End Region

Partial Public Class frmMain
	Inherits SharedLibrary.eForm

	Public Enum OpenModesEnum
		Normal
		OpenDatabaseForm
	End Enum

	Public Enum EnableMenuModesEnum
		Normal
		DatabaseProblem
	End Enum

	''' <summary>
	''' Pairs a message text with the MsgBox style to show it with; the constructor sets both
	''' fields.
	''' </summary>
	Public Structure MessageInfo
		Public Message As String
		Public MessageStyle As MsgBoxStyle

		Public Sub New(ByVal pMessage As String, ByVal pMessageStyle As MsgBoxStyle)
			Message = pMessage
			MessageStyle = pMessageStyle
		End Sub
	End Structure

	''' <summary>
	''' Opens the receive-generation window as a non-modal MDI child for the given contract type.
	''' The wait cursor is set through Cursor.Current and is not reset here. Any exception from the
	''' constructor or Show goes to ErrorMessage.
	''' </summary>
	Private Sub ShowGenerateReceiveForm(ByVal pContractType As ContractTypesEnum)
		Try
			Cursor.Current = Cursors.WaitCursor

			With New frmGenerateReceive(pContractType)
				.MdiParent = Me
				.Show()
			End With

		Catch ex As Exception
			ErrorMessage(ex, True)
		End Try
	End Sub

	''' <summary>
	''' Shows the database form modally in its ShowCurrent mode, so the main form is blocked until
	''' the dialog closes.
	''' </summary>
	Private Sub ShowCurrentDatabaseForm()
		Try
			Cursor.Current = Cursors.WaitCursor

			With New frmDatabase(frmDatabase.DatabaseFormModesEnum.ShowCurrent)
				' Keeps the dialog from getting its own taskbar button next to the main window.
				.ShowInTaskbar = False
				.ShowDialog()
			End With

		Catch ex As Exception
			ErrorMessage(ex, True)
		End Try
	End Sub

	''' <summary>
	''' Forwards to mnuAllSpend, so the report entry and the main entry share one click handler.
	''' </summary>
	Private Sub mnuAllSpendReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllSpendReport.Click
		mnuAllSpend.PerformClick()
	End Sub

	''' <summary>
	''' Handles mnuRentReceiveReport despite the handler's name, and forwards the click to
	''' mnuRentReceive.
	''' </summary>
	Private Sub mnuReceiveReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRentReceiveReport.Click
		mnuRentReceive.PerformClick()
	End Sub

	Private Sub mnuNewSpendDestination_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewSpendDestination.Click
		ShowNewSpendDestinationForm()
	End Sub

	Private Sub mnuAllSpendDestinations_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllSpendDestinations.Click
		ShowAllSpendDestinationsForm()
	End Sub

	Private Sub mnuBalanceReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBalanceReport.Click
		ShowBalanceForm()
	End Sub

	Private Sub mnuGenerateRentReceive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGenerateRentReceive.Click
		ShowGenerateReceiveForm(ContractTypesEnum.Rent)
	End Sub

	Private Sub mnuCurrentDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCurrentDatabase.Click
		ShowCurrentDatabaseForm()
	End Sub

	Private Sub mnuSpendDestinations_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSpendDestinations.Click
		ShowSpendDestinationsReport()
	End Sub

	''' <summary>
	''' The base paint runs first. The menu bar is then redrawn through DrawMenuBar with the window
	''' handle on every paint. Failures are reported through ErrorMessage without the second flag.
	''' </summary>
	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		MyBase.OnPaint(e)
		Try
			DrawMenuBar(Me.Handle.ToInt32)
		Catch ex As Exception
			ErrorMessage(ex)
		End Try
	End Sub

	''' <summary>
	''' Hides the exception-log item and its separator when DebugMode is False. In debug mode their
	''' visibility is left as designed.
	''' </summary>
	Private Sub PrepareMainMenuByDebugMode()
		If DebugMode = False Then
			mnuOpenExceptionLogFile.Visible = False
			mnuOpenExceptionLogFileSeparator.Visible = False
		End If
	End Sub

	Private Sub mnuOpenExceptionLogFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenExceptionLogFile.Click
		OpenExceptionLogFile()
	End Sub

	''' <summary>
	''' An empty ExceptionLogFileName means nothing has been logged since start-up. In that case the
	''' user gets an information box saying no error file exists. Otherwise the log opens in
	''' Notepad, and a launch failure is sent to ErrorMessage.
	''' </summary>
	Private Sub OpenExceptionLogFile()
		Try
			If ExceptionLogFileName <> "" Then
				Process.Start("Notepad.exe", ExceptionLogFileName)
			Else
				MsgBoxEx("لم تحدث أخطاء منذ تشغيل البرنامج. لا يوجد ملف أخطاء", MsgBoxStyle.Information)
			End If

		Catch ex As Exception
			ErrorMessage(ex, True)

		End Try
	End Sub

	Private Sub OpenGeneralInfoForm()
		Try
			With New frmGeneralInfo()
				.ShowDialog()
			End With

		Catch ex As Exception
			ErrorMessage(ex, True)
		End Try
	End Sub

	Private Sub mnuGeneralInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGeneralInfo.Click
		OpenGeneralInfoForm()
	End Sub

	Private Sub mnuChangeLanguage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChangeLanguage.Click

		' Flips IsArabic.
		If SharedLibrary.SLConstants.IsArabic Then
			SharedLibrary.SLConstants.IsArabic = False
		Else
			SharedLibrary.SLConstants.IsArabic = True
		End If
		' Persists the new language flag to the registry so the choice survives a restart. This
		' handler does not redraw any captions itself.
		WriteRegistryValue(RegistryRootKey, RegistryValue.IsArabic, SharedLibrary.SLConstants.IsArabic)

	End Sub

	Private Sub OpenTestsForm()
		With New frmTests
			.Show()
		End With

	End Sub

	Private Sub mnuBuildingStates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBuildingStates.Click
		OpenBuildingInfoForm(frmEntry.OpenModesEnum.BuildingState)
	End Sub

	''' <summary>
	''' Shared by the building-state and building-site items. The open mode is passed straight to
	''' frmEntry, which opens as a non-modal MDI child.
	''' </summary>
	Private Sub OpenBuildingInfoForm(ByVal pOpenMode As frmEntry.OpenModesEnum)
		Try
			With New frmEntry(pOpenMode)
				.MdiParent = Me
				.Show()
			End With

		Catch ex As Exception
			ErrorMessage(ex, True)
		End Try
	End Sub

	Private Sub mnuBuildingSites_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBuildingSites.Click
		OpenBuildingInfoForm(frmEntry.OpenModesEnum.BuildingSite)
	End Sub

	Private Sub mnuBuyReceive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBuyReceive.Click
		' Opens the receive report with ContractTypesEnum.Sell, although the item is named "Buy".
		ShowReceiveReportForm(ContractTypesEnum.Sell)
	End Sub

	Private Sub mnuNewBuyReceiveBill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewBuyReceiveBill.Click
		' The receive form opens only when ManageDemoModeLimitation returns True for the Contracts
		' limit point. Otherwise nothing happens in this handler.
		If ManageDemoModeLimitation(DemoModeLimitationPointsEnum.Contracts) = True Then ShowRecieveForm(frmReceiveSpend.OpenModeEnum.NewReceive, frmReceiveSpend.ReceiptType.Sell)
	End Sub

	Private Sub mnuAllBuyReceiveBills_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllBuyReceiveBills.Click
		ShowRecieveForm(frmReceiveSpend.OpenModeEnum.NormalReceive, frmReceiveSpend.ReceiptType.Sell)
	End Sub

	Private Sub mnuGenerateBuyReceive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGenerateBuyReceive.Click
		ShowGenerateReceiveForm(ContractTypesEnum.Sell)
	End Sub

	Private Sub mnuBuyReceiveReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBuyReceiveReport.Click
		' Forwards to mnuBuyReceive, so both items open the same Sell receive report.
		mnuBuyReceive.PerformClick()
	End Sub

	Private Sub ShowRepairDatabaseMenuItem()
		mnuRepairDatabase.Visible = True
	End Sub

	Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		ManageKeyDown(e.KeyCode)
	End Sub

	''' <summary>
	''' Only F12 is acted on. It makes the repair item visible, and nothing in this code hides it
	''' again during the session.
	''' </summary>
	Private Sub ManageKeyDown(ByVal pKeyCode As Keys)
		Select Case pKeyCode
			Case Keys.F12
				ShowRepairDatabaseMenuItem()
		End Select
	End Sub

	Private Sub mnuRepairDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRepairDatabase.Click
		' Runs the repair, then shows the completion message without checking any result. There is
		' no Try block here.
		mdlRepairReceiptAgentNames.Repair()
		MsgBoxEx("تم تصحيح أخطاء البيانات", MsgBoxStyle.Information)
	End Sub

	''' <summary>
	''' Captions and the window title are re-applied before the base call raises RightToLeftChanged,
	''' so handlers of that event already see the updated text.
	''' </summary>
	Protected Overrides Sub OnRightToLeftChanged(ByVal e As System.EventArgs)
		ApplyMenuCaptions(Menu)
		PrepareCaption()
		MyBase.OnRightToLeftChanged(e)
	End Sub

	Private Sub mnuRealtyUsage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRealtyUsage.Click
		With New frmEntry(frmEntry.OpenModesEnum.BuildingUsage)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	''' <summary>
	''' Opens the receipt form in new-entry mode for Free receipts. mnuAllReceives opens the same
	''' form in browse mode.
	''' </summary>
	Private Sub mnuNewFreeReceive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewFreeReceive.Click
		With New frmReceiveSpend(frmReceiveSpend.OpenModeEnum.NewFreeReceive, frmReceiveSpend.ReceiptType.Free)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuAllReceives_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAllReceives.Click
		With New frmReceiveSpend(frmReceiveSpend.OpenModeEnum.NormalFreeReceive, frmReceiveSpend.ReceiptType.Free)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuFreeReceiveReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFreeReceiveReport.Click
		ShowFreeReceiveReport()
	End Sub

	''' <summary>
	''' Shared by mnuFreeReceiveReport and mnuReceiptFreeReceiveReport, so both show the FreeReceive
	''' report.
	''' </summary>
	Private Sub ShowFreeReceiveReport()
		With New frmAllReceive_Spend(frmAllReceive_Spend.OpenModesEnum.FreeReceive)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuUsersAccounts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUsersAccounts.Click
		With New frmUsers
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuConstants_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConstants.Popup
		' Checked each time the Constants submenu opens, so a change to IsAdmin takes effect at
		' the next popup.
		mnuUsersAccounts.Visible = IsAdmin
	End Sub

	Private Sub mnuReceiptFreeReceiveReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReceiptFreeReceiveReport.Click
		ShowFreeReceiveReport()
	End Sub

	''' <summary>
	''' The new-building, flat, shop, office and land items differ only in the BuildingTypeEnum
	''' value. Each opens frmBuildings in CardAddNew mode, while mnuLands uses Normal mode.
	''' </summary>
	Private Sub mnuNewBuilding_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewBuilding.Click
		With New frmBuildings(BuildingTypeEnum.Building, OpenBuildingsFormModesEnum.CardAddNew)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuNewFlat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewFlat.Click
		With New frmBuildings(BuildingTypeEnum.Flat, OpenBuildingsFormModesEnum.CardAddNew)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuNewShop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewShop.Click
		With New frmBuildings(BuildingTypeEnum.Shop, OpenBuildingsFormModesEnum.CardAddNew)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuNewOffice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewOffice.Click
		With New frmBuildings(BuildingTypeEnum.Office, OpenBuildingsFormModesEnum.CardAddNew)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuHelpTemplateParamters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpTemplateParamters.Click
		With New frmTemplateParametersInfo
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuNewLand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewLand.Click
		With New frmBuildings(BuildingTypeEnum.Land, OpenBuildingsFormModesEnum.CardAddNew)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuLands_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLands.Click
		With New frmBuildings(BuildingTypeEnum.Land, OpenBuildingsFormModesEnum.Normal)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuLandReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLandReport.Click
		With New frmLookupBuildings(BuildingTypeEnum.Land)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuEmployees_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEmployees.Click
		With New frmEntry(frmEntry.OpenModesEnum.Employees)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuPapers_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPapers.Popup
		ManageDefinedDocumentTypesMenuItems()
	End Sub

	''' <summary>
	''' Rebuilds the user-defined document-type items that follow the separator. Items are
	''' repeatedly removed at index separator+1 until nothing follows it. For example, with the
	''' separator at index 4 and 7 items, the removals happen at index 5 twice. One item is then
	''' added per RCON0DTP row. A Nothing result or an empty table hides the separator, leaving the
	''' submenu without dynamic items.
	''' </summary>
	Private Sub ManageDefinedDocumentTypesMenuItems()
		While mnuPapers.MenuItems.Count > mnuDefinedDocumentSeparator.Index + 1
			mnuPapers.MenuItems.RemoveAt(mnuDefinedDocumentSeparator.Index + 1)
		End While

		Dim DT As DataTable = DlookupTable("SELECT ID, NameA FROM RCON0DTP")
		If DT Is Nothing = True OrElse DT.Rows.Count = 0 Then
			mnuDefinedDocumentSeparator.Visible = False
		Else
			mnuDefinedDocumentSeparator.Visible = True

			Dim Row As DataRow
			For Each Row In DT.Rows
				' The caption comes from the NameA column, and the item keeps the row's ID as a
				' Guid to open the matching documents later.
				Dim DefineDocumentCaption As New DualStrings(CStr(Row("NameA")))
				mnuPapers.MenuItems.Add(New DefinedDocumentTypeMenuItem(CType(Row("ID"), Guid), DefineDocumentCaption))
			Next
		End If
	End Sub

	''' <summary>
	''' A menu item bound to one document-type ID. Clicking it runs the base click, then opens
	''' frmDocuments for that ID. The nested class is not a form, so the MDI parent is taken from
	''' EntryPoint.MainForm.
	''' </summary>
	Private Class DefinedDocumentTypeMenuItem
		Inherits MRMenuItem


		Private gTypeID As Guid

		Public Sub New(ByVal pTypeID As Guid, ByVal pCaption As DualStrings)
			gTypeID = pTypeID
			Caption = pCaption
		End Sub

		Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
			MyBase.OnClick(e)
			With New frmDocuments(gTypeID)
				.MdiParent = EntryPoint.MainForm
				.Show()
			End With
		End Sub

	End Class

	Private Sub mnuDocumentTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDocumentTypes.Click
		With New frmDocumentTypes
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuIDTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIDTypes.Click
		With New frmEntry(frmEntry.OpenModesEnum.IDType)
			.MdiParent = Me
			.Show()
		End With
	End Sub

	Private Sub mnuSalesReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSalesReport.Click
		With New frmLookupSales()
			.MdiParent = Me
			.Show()
		End With
	End Sub

	''' <summary>
	''' Intercepts system-menu commands. Win32 uses the low four bits of the WM_SYSCOMMAND wParam
	''' internally, so the value is masked with &amp;HFFF0 before comparing. For example, SC_CLOSE
	''' with 3 in the low bits masks back to SC_CLOSE. On close, Application.Exit ends the whole
	''' application, and the base WndProc still processes the message afterwards.
	''' </summary>
	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		Select Case m.Msg
			Case WM_SYSCOMMAND
				Dim command As Integer = m.WParam.ToInt32() And &HFFF0
				If command = SC_CLOSE Then
					Application.Exit()
				End If
		End Select

		MyBase.WndProc(m)
	End Sub

End Class
