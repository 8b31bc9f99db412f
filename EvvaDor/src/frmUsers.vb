' Keeps user records and their per-form privileges. A hidden grid table gets one row per FormEnum
' value, each with four permission flags, and is bound to the privileges grid. Each time dbMain
' moves to a user, the password boxes and the grid are refilled from the database. Before a commit
' the entries are checked and the password is encrypted. After the commit the user's privilege
' rows are written again from the grid. Two flags stop dirty marking while the code itself fills
' the password box or the grid.
Option Strict On
Option Explicit On 

Imports OleDb
Imports System.Security
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryDataStructures
Imports SharedLibrary.SharedLibrarySharedComponents


Public Class frmUsers

#Region " Helping Members "

	''' <summary>
	''' One row per form. The ColumnChanged handler is attached in InitializeGridTable, so the table
	''' must be built before any grid edit can mark the record dirty.
	''' </summary>
	Private gGridTable As DataTable
	''' <summary>
	''' True while FillPrivilegesTable writes flags, so GridTableColumnChangedEventHandler does not
	''' treat loaded values as user edits.
	''' </summary>
	Private gGridTableChangedInternally As Boolean

#End Region

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		InitializeGridTable()
		' The same handling is applied to all four boolean privilege columns of the grid.
		For Each lColumn As DataGridBoolColumn In New DataGridBoolColumn() {dgcShowAllowed, dgcAdditionAllowed, dgcUpdateAllowed, dgcDeleteAllowed}
			SharedLibrary.eDataGrid.ClearEditingRow(lColumn)
		Next

	End Sub

#Region " Grid Resources "

	' Description:
	'	Creates a GridTable that holds the Forms Privileges data
	Private Sub InitializeGridTable()

		' Create the table
		gGridTable = New DataTable()
		' Add the form column (id column)
		gGridTable.Columns.Add(New DataColumn("Form", GetType(Integer), Nothing, MappingType.Hidden))
		' add the form caption column
		gGridTable.Columns.Add(New DataColumn("FormCaption", GetType(String)))
		' Add the other boolean values
		gGridTable.Columns.Add(CreateBoolenDataColumn("ShowAllowed"))
		' Columns are added as Show, Delete, Addition, Update. Rows are built from arrays that
		' give only Form and FormCaption, so these four flags get their values from the column
		' defaults.
		gGridTable.Columns.Add(CreateBoolenDataColumn("DeleteAllowed"))
		gGridTable.Columns.Add(CreateBoolenDataColumn("AdditionAllowed"))
		gGridTable.Columns.Add(CreateBoolenDataColumn("UpdateAllowed"))
		' Add all forms into the table
		Dim vFormIDs As FormEnum() = CType([Enum].GetValues(GetType(FormEnum)), FormEnum())
		' The loop below starts at index 1, so the first value in the sorted array from
		' [Enum].GetValues gets no row.
		Dim vIDsMaxIndex As Integer = vFormIDs.Length - 1
		With gGridTable.Rows
			Dim FormIndex As Integer
			For FormIndex = 1 To vIDsMaxIndex
				' Only Form and FormCaption are supplied. The four flags take the column default
				' True, so a form with no stored privilege starts fully allowed.
				.Add(New Object() {CInt(vFormIDs(FormIndex)), GetFormCaption(vFormIDs(FormIndex))})
			Next
		End With

		Dim vDataTable As DataTable
		' No user filter is applied here. Every form row is seeded from whatever row Find locates
		' for that form, before any user is current.
		vDataTable = DlookupTable("SELECT Form, ShowAllowed, DeleteAllowed, AdditionAllowed, UpdateAllowed FROM RCON0PRV")
		If Not vDataTable Is Nothing Then
			Dim vDataView As DataView = vDataTable.DefaultView
			' Find searches on the sort key, so the view must be sorted on Form before the
			' lookups.
			vDataView.Sort = "Form"

			Dim vRow As DataRow
			Dim vRowDataIndex As Integer
			Dim vRowDataView As DataRowView
			' Initialize the privileges
			For Each vRow In gGridTable.Rows
				' Fine the form in the User's data
				vRowDataIndex = vDataView.Find(vRow("Form"))
				' Find returns -1 when the form has no stored row. The row then keeps its default
				' True flags.
				If vRowDataIndex <> -1 Then
					vRowDataView = vDataView.Item(vRowDataIndex)
					' copy the privilege from the user's data
					vRow("ShowAllowed") = vRowDataView("ShowAllowed")
					vRow("DeleteAllowed") = vRowDataView("DeleteAllowed")
					vRow("AdditionAllowed") = vRowDataView("AdditionAllowed")
					vRow("UpdateAllowed") = vRowDataView("UpdateAllowed")
				End If
			Next
		End If
		' Cancel the new and delete actions from grid behavior
		gGridTable.DefaultView.AllowNew = False
		' The grid can edit flags but cannot add or remove forms, so the row set always matches
		' the list built above.
		gGridTable.DefaultView.AllowDelete = False
		' Bind the grid table to the grid
		dgPrivilege.DataSource = gGridTable.DefaultView
		' Monitor when the grid data are changed in the case of the dirty string doesn't affected
		AddHandler gGridTable.ColumnChanged, AddressOf GridTableColumnChangedEventHandler
	End Sub

	Private Function CreateBoolenDataColumn(ByVal pName As String) As DataColumn
		' The name is used exactly as given. The grid and the INSERT in SavePrivilegesGrid both
		' look these columns up by name.
		CreateBoolenDataColumn = New DataColumn(pName, GetType(Boolean))
		' With AllowDBNull False and DefaultValue True, each flag is always a Boolean. The CInt
		' conversions in SavePrivilegesGrid therefore never see DBNull.
		CreateBoolenDataColumn.AllowDBNull = False
		CreateBoolenDataColumn.DefaultValue = True
	End Function

	Private Function GetFormCaption(ByVal pForm As FormEnum) As String
		' Each case passes an Arabic and an English caption to SwitchStrings. A FormEnum value
		' with no case leaves the function without a Return, so the caption is Nothing.
		Select Case pForm
			Case FormEnum.AccountStatmentReport
				Return SwitchStrings("كشف حساب", "Account Statment")
			Case FormEnum.AgentsReport
				Return SwitchStrings("تقرير العملاء", "Agents Report")
			Case FormEnum.Agents
				Return SwitchStrings("العملاء", "Agents")
			Case FormEnum.Alienations
				Return SwitchStrings("التنازلات", "Alienations")
			Case FormEnum.BuyContracts
				Return SwitchStrings("عقود البيع", "Sell Contracts")
			Case FormEnum.BuyReceipt
				Return SwitchStrings("وصولات البيع", "Sell Receipts")
			Case FormEnum.Contracts
				Return SwitchStrings("العقود", "Contracts")
			Case FormEnum.FreeReceipt
				Return SwitchStrings("وصولات القبض", "Receipts")
			Case FormEnum.Owners
				Return SwitchStrings("نافذة المالكين", "Landlord")
			Case FormEnum.RentContracts
				Return SwitchStrings("عقود الإيجار", "Rent Contracts")
			Case FormEnum.RentReceipt
				Return SwitchStrings("وصولات الإيجار", "Rent Receipts")
			Case FormEnum.SpendBills
				Return SwitchStrings("سندات الصرف", "Vouchers")
			Case FormEnum.SpendDestination
				Return SwitchStrings("جهات الصرف", "Pay Accounts")
			Case FormEnum.Warnings
				Return SwitchStrings("الإنذارات", "Warnings")
			Case FormEnum.BackupDatabase
				Return SwitchStrings("نسخ احتياطي", "Backup")
			Case FormEnum.BadAgentsReport
				Return SwitchStrings("تقرير العملاء غير الجيدين", "Inconvenient Agents Report")
			Case FormEnum.Buildings
				Return SwitchStrings("الأبنية", "Buildings")
			Case FormEnum.BuildingSites
				Return SwitchStrings("مواقع الأبنية", "Building Sites")
			Case FormEnum.BuildingsReport
				Return SwitchStrings("تقرير الأبنية", "Buildings Report")
			Case FormEnum.BuildingStates
				Return SwitchStrings("حالات البناء", "Building States")
			Case FormEnum.BuildingTree
				Return SwitchStrings("شجرة الأبنية", "Realties Tree")
			Case FormEnum.BuyReceiptReport
				Return SwitchStrings("تقرير وصولات البيع", "Sell Receipts Report")
			Case FormEnum.ChangeDatabase
				Return SwitchStrings("تغيير قاعدة البيانات", "Change Database")
			Case FormEnum.ClosedBuyCotracts
				Return SwitchStrings("عقود البيع المغلقة", "Closed Sell Contracts")
			Case FormEnum.ClosedRentContracts
				Return SwitchStrings("عقود الإيجار المغلقة", "Closed Rent Contracts")
			Case FormEnum.CompactAndRepairDatabase
				Return SwitchStrings("ضغط وإصلاح قاعدة البيانات", "Compact and Repair Database")
			Case FormEnum.ContractsReport
				Return SwitchStrings("تقرير العقود", "Contratcs Report")
			Case FormEnum.CopyToDiskettes
				Return SwitchStrings("نسخ القاعدة إلى الأقراص", "Backup to Diskettes")
			Case FormEnum.CreateNewDatabase
				Return SwitchStrings("إنشاء قاعدة بيانات جديدة", "Create New Database")
			Case FormEnum.CurrentDatabase
				Return SwitchStrings("القاعدة الحالية", "Current Database")
			Case FormEnum.Flats
				Return SwitchStrings("الشقق", "Flats")
			Case FormEnum.FlatsReport
				Return SwitchStrings("تقرير الشقق", "Flats Report")
			Case FormEnum.FreeReceiptReport
				Return SwitchStrings("تقرير وصولات القبض", "Receipts Report")
			Case FormEnum.GeneralConstants
				Return SwitchStrings("الثوابت العامة", "General Opetions")
			Case FormEnum.GeneralStatmentReport
				Return SwitchStrings("تقرير كشف عام بالأموال", "General Statment")
			Case FormEnum.GenerateBuyReceipt
				Return SwitchStrings("توليد وصولات البيع", "Generate Sell Receipts")
			Case FormEnum.GenerateRentReceipt
				Return SwitchStrings("توليد وصولات الإيجار", "Generate Rent Receipts")
			Case FormEnum.Lands
				Return SwitchStrings("الأراضي", "Lands")
			Case FormEnum.Nationalities
				Return SwitchStrings("الجنسيات", "Nationalities")
			Case FormEnum.Offices
				Return SwitchStrings("المكاتب", "Offices")
			Case FormEnum.OfficesReport
				Return SwitchStrings("تقرير المكاتب", "Offices Report")
			Case FormEnum.OpenBuyContracts
				Return SwitchStrings("عقود البيع المفتوحة", "Open Sell Contracts")
			Case FormEnum.OpenRentContracts
				Return SwitchStrings("عقود الإيجار المفتوحة", "Open Rent Contracts")
			Case FormEnum.OwnersReport
				Return SwitchStrings("تقرير المالكين", "Landlord Report")
			Case FormEnum.PaymentsReport
				Return SwitchStrings("تقرير الدفعات", "Payments Report")
			Case FormEnum.RealtyUsage
				Return SwitchStrings("أنواع استخدام العقار", "Realty Usage")
			Case FormEnum.RentReceiptReport
				Return SwitchStrings("تقرير وصولات الإيجار", "Rent Receipts Report")
			Case FormEnum.RestoreFromDiskettes
				Return SwitchStrings("استعادة القاعدة من الأقراص", "Restore Database From Diskettes")
			Case FormEnum.Shops
				Return SwitchStrings("المحلات", "Shops")
			Case FormEnum.ShopsReport
				Return SwitchStrings("تقرير المحلات", "Shops Report")
			Case FormEnum.SpendBillsReport
				Return SwitchStrings("تقرير سندات الصرف", "Vouchers Report")
			Case FormEnum.SpendDestinationReport
				Return SwitchStrings("تقرير جهات الصرف", "Pay Accounts Report")
			Case FormEnum.WarningTypes
				Return SwitchStrings("أنواع الإنذارات", "Warning Types")
		End Select
	End Function

	Private Sub GridTableColumnChangedEventHandler(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
		' Programmatic refills set the flag first, so only real grid edits mark dbMain dirty.
		If gGridTableChangedInternally Then Exit Sub
		' Mark the form as dirty
		dbMain.SetDirty(True)
	End Sub
#End Region

	Private Sub dbMain_BeforeCommit(ByRef Cancel As Boolean) Handles dbMain.BeforeCommit
		' Validate the entries
		If Not ValidateEntries() Then
			' Setting Cancel stops the commit, so the password is not encrypted and AfterCommit
			' does not rewrite the privileges.
			Cancel = True
			Exit Sub
		End If
		' Set the password
		If txtPassword.Text <> vbNullString Then
			' Encrypt and save the password
			dbMain.CurrentRowView("UserPassword") = EncryptString(txtPassword.Text)
		Else
			' An empty password is stored as DBNull. dbMain_Current then shows an empty box for
			' it.
			dbMain.CurrentRowView("UserPassword") = System.DBNull.Value
		End If
	End Sub

	Private Function ValidateEntries() As Boolean
		' A delete skips every check, because the name and password of a removed row no longer
		' matter.
		If dbMain.LastDataOperation = DataOperationsEnum.Delete Then
			Return True
		End If
		' Check the user name
		If txtUserName.Text = vbNullString Then
			MsgBoxEx("الرجاء إدخال اسم المستخدم", "Please enter user name", MsgBoxStyle.Exclamation)
			txtUserName.Focus()
			Return False
		End If
		' Check password confirmation
		If txtPassword.Text <> txtPasswordConfirmation.Text Then
			MsgBoxEx("تأكيد كلمة المرور لا يطابق كلمة المرور", "Password confirmation does not match the password", MsgBoxStyle.Exclamation)
			txtPassword.Focus()
			Return False
		End If
		' Check the existance of user name
		If Not IsVoid(DLookUp("SELECT UserName FROM RCON0USR WHERE UserName = '" & Replace(txtUserName.Text, "'", "''") & "' AND ID <> " & PrepareValue(dbMain.CurrentRowView("ID")))) Then
			MsgBoxEx("اسم المستخدم موجود مسبقاً", "Duplicated user name", MsgBoxStyle.Exclamation)
			txtUserName.Focus()
			Return False
		End If
		Return True
	End Function

	Private Sub dbMain_Current(ByVal CurrentRow As System.Data.DataRowView) Handles dbMain.Current
		Try
			' The flag stops txtPassword_TextChanged from marking the record dirty while the
			' stored password is loaded. The Finally clause clears the flag even if decryption
			' throws.
			gSettingPassword = True
			If Not IsNull(CurrentRow("UserPassword")) Then
				' Decrypt the password
				txtPassword.Text = DecryptString(CType(CurrentRow("UserPassword"), Byte()))
			Else
				txtPassword.Text = vbNullString
			End If
			' The confirmation box is filled with the loaded password, so ValidateEntries passes
			' unless the user edits one of the two boxes.
			txtPasswordConfirmation.Text = txtPassword.Text
		Finally
			gSettingPassword = False
		End Try
		' Selection the privileges
		FillPrivilegesTable()
	End Sub

	Private Sub FillPrivilegesTable()
		Try
			SetRedraw(dgPrivilege, False)
			' Get the privileges columns
			Dim vShowColumn As DataColumn = gGridTable.Columns("ShowAllowed")
			Dim vDeleteColumn As DataColumn = gGridTable.Columns("DeleteAllowed")
			Dim vAdditionColumn As DataColumn = gGridTable.Columns("AdditionAllowed")
			Dim vUpdateColumn As DataColumn = gGridTable.Columns("UpdateAllowed")
			Dim vRow As DataRow
			' A new user has nothing stored, so every flag is set to True. Exit Sub inside Try
			' still runs the Finally block, which restores redraw.
			If dbMain.CurrentRowView.Row.RowState = DataRowState.Added Then
				For Each vRow In gGridTable.Rows
					vRow(vShowColumn) = True
					vRow(vDeleteColumn) = True
					vRow(vAdditionColumn) = True
					vRow(vUpdateColumn) = True
				Next
				Exit Sub
			End If
			' Get the privileges data of the current user
			Dim vDataTable As DataTable
			' Only this user's rows are read. Any form missing from the result is reset to True
			' below, so flags from the previous user never carry over.
			vDataTable = DlookupTable("SELECT Form, ShowAllowed, DeleteAllowed, AdditionAllowed, UpdateAllowed FROM RCON0PRV WHERE RCON0USR_ID = " & PrepareValue(dbMain.CurrentRowView("ID")))
			Dim vDataView As DataView = vDataTable.DefaultView
			vDataView.Sort = "Form"
			Dim vGridView As DataView = gGridTable.DefaultView
			' The flag is raised before any flag is written, so none of the assignments below mark
			' dbMain dirty.
			gGridTableChangedInternally = True
			Dim vRowDataIndex As Integer
			Dim vRowDataView As DataRowView
			For vGridRowIndex As Integer = 0 To vGridView.Count - 1
				' Fine the form in the User's data
				vRowDataIndex = vDataView.Find(vGridView(vGridRowIndex)("Form"))
				vRow = vGridView(vGridRowIndex).Row
				If vRowDataIndex <> -1 Then
					vRowDataView = vDataView.Item(vRowDataIndex)
					' copy the privilege from the user's data
					vRow(vShowColumn) = vRowDataView("ShowAllowed")
					vRow(vDeleteColumn) = vRowDataView("DeleteAllowed")
					vRow(vAdditionColumn) = vRowDataView("AdditionAllowed")
					vRow(vUpdateColumn) = vRowDataView("UpdateAllowed")
				Else
					vRow(vShowColumn) = True
					vRow(vDeleteColumn) = True
					vRow(vAdditionColumn) = True
					vRow(vUpdateColumn) = True
				End If
			Next
		Finally
			' Cleared in Finally so a failed query cannot leave grid edits permanently ignored.
			gGridTableChangedInternally = False
			' Set the redraw option to true will invalidate the grid automatically
			SetRedraw(dgPrivilege, True)
			' Show the data in grid
			dgPrivilege.Invalidate()
		End Try
	End Sub

	Private Sub SavePrivilegesGrid()
		' After a delete there is nothing to save. The privileges were already removed in
		' dbMain_BeforeDeleteRow.
		If dbMain.LastDataOperation = DataOperationsEnum.Delete Then
			Exit Sub
		End If
		' The stored rows are cleared before each grid row is inserted, so the grid replaces the
		' stored privileges. DeletePrivileges only deletes when the row state is Modified or
		' Unchanged, so the outcome depends on the state dbMain leaves the row in after the
		' commit.
		Me.DeletePrivileges(CType(dbMain.CurrentRowView("ID"), Guid))
		Dim vRow As DataRow
		Dim vUserID As String = PrepareValue(dbMain.CurrentRowView("ID"))
		For Each vRow In gGridTable.Rows
			' CInt of a Boolean gives -1 for True and 0 for False. For example, a row with Form 5
			' and all flags True inserts (id, 5, -1, -1,-1, -1).
			RunSql(SharedLibraryResourcesManager.OleMainConnection, "INSERT INTO RCON0PRV(RCON0USR_ID, Form, ShowAllowed, DeleteAllowed, AdditionAllowed, UpdateAllowed) VALUES (" & vUserID & ", " & CStr(vRow("Form")) & ", " & CInt(vRow("ShowAllowed")) & ", " & CInt(vRow("DeleteAllowed")) & "," & CInt(vRow("AdditionAllowed")) & ", " & CInt(vRow("UpdateAllowed")) & ")")
		Next
	End Sub

	Private Sub DeletePrivileges(ByVal pID As Guid)
		Select Case dbMain.CurrentRowView.Row.RowState
			' A row in the Added state has no saved privileges yet, so no DELETE is issued for it.
			Case DataRowState.Modified, DataRowState.Unchanged
				' delete the old privileges
				RunSql(SharedLibraryResourcesManager.OleMainConnection, "DELETE FROM RCON0PRV WHERE RCON0USR_ID = " & PrepareValue(pID))
		End Select
	End Sub

	Private Sub dbMain_AfterCommit(ByVal sender As Object) Handles dbMain.AfterCommit
		SavePrivilegesGrid()
	End Sub

	Private Sub dbMain_BeforeDeleteRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbMain.BeforeDeleteRow
		' DefaultButton2 makes Cancel the default choice. Privileges are deleted only after the
		' user confirms, and before dbMain removes the user row.
		If MsgBoxEx("هل تريد حذف هذا المستخدم؟", "Are you sure you want to delete this user?", MsgBoxStyle.OKCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Cancel Then
			Cancel = True
		Else
			Me.DeletePrivileges(CType(Row("ID"), Guid))
		End If
	End Sub

	''' <summary>
	''' True while dbMain_Current loads the stored password into the text boxes.
	''' </summary>
	Private gSettingPassword As Boolean

	Private Sub txtPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
		If gSettingPassword Then Exit Sub
		' Password edits are not bound to a column, so the record is marked dirty by hand. Without
		' this, a password-only change could be lost.
		dbMain.SetDirty(True)
	End Sub

	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		MyBase.OnLoad(e)

		' Captions depend on SwitchStrings, so they are set at load and set again whenever
		' RightToLeft changes.
		SetColumnCaptions()
	End Sub

	Private Sub SetColumnCaptions()
		' Only the grid caption and two column headers are switched here. The Delete, Addition and
		' Update headers keep whatever text they already have.
		dgPrivilege.CaptionText = SwitchStrings("السماحيات", "Privileges")
		dgcCaption.HeaderText = SwitchStrings("اسم النافذة", "Form Name")
		dgcShowAllowed.HeaderText = SwitchStrings("إظهار", "Show")
	End Sub

	Protected Overrides Sub OnRightToLeftChanged(ByVal e As System.EventArgs)
		MyBase.OnRightToLeftChanged(e)

		' A RightToLeft change refreshes the captions through the same method used at load.
		SetColumnCaptions()
	End Sub
End Class
