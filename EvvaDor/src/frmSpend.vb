' A pay-voucher entry form whose fields are bound through the dbSpend binder to rows of RDAT0RCV
' marked IsRCV = 0. The binder's events drive the work: BeforeInsertRow fills defaults and a bill
' number, BeforeUpdateRow copies the amount in words and runs ValidateEntries, and
' DataExceptionOccured reports duplicate voucher numbers. Picking a building sets gidRCON0BLD_ID,
' and its change handler fills the building name and, if empty, the description. Built with True,
' the form runs in NewCard mode: the binder is hidden and OK/Cancel commit or discard. The check
' panel follows the check radio button, and the form height changes with it.
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData

Public Class frmSpend

#Region " Constants "
    Private Enum ControlPanelWidthsEnum
        TwoButtonsWidth = 160
        ThreeButtonsWidth = 250
        FourButtonsWidth = 338
    End Enum

    ''' <summary>
    ''' Normal is the default; only the Boolean constructor changes it, to NewCard, and
    ''' GenerateNewBillNo treats any mode other than Normal as needing a database-wide number.
    ''' </summary>
    Private Enum OpenModeEnum
        Normal
        FilteredOnAPayment
        NewCard
    End Enum

#End Region

#Region " Structures "
    ''' <summary>
    ''' Pairs a dialog result with the data row it refers to.
    ''' </summary>
    Structure RecieveCardReturn
        Dim DialogResult As System.Windows.Forms.DialogResult
        Dim DataRow As DataRow
    End Structure
#End Region

#Region " Variables "

    ''' <summary>
    ''' Holds the payee name as it was at the last SetAgentName call, so that call can tell an
    ''' auto-filled name from one the user typed.
    ''' </summary>
    Private gPreviousAgentName As String

#Region " Saved form height to deal with the check panel's visibility "
    Private gHeightWithCheckPanel As Integer = 466
    Private gHeightWithoutCheckPanel As Integer = 392
#End Region

    Private gOpenMode As OpenModeEnum = OpenModeEnum.Normal
    Private gPaymentRow As DataRow
    Private gAgentID As Guid

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' With False the form stays in Normal mode and none of the NewCard setup runs. With True the
    ''' binder's instant-commit and close-action flags are turned off and data entry is turned on,
    ''' and the title gets a bilingual suffix.
    ''' </summary>
    Public Sub New(ByVal pAddNewCard As Boolean)
        Me.New()
        Try
            If pAddNewCard = False Then Exit Sub
            gOpenMode = OpenModeEnum.NewCard
            PrepareForm()
            dbSpend.IsInstantCommit = False
            dbSpend.PerformCloseActions = False
            dbSpend.DataEntry = True
            Me.Text = Me.Text + SwitchStrings(" [سند جديد]", " [New Pay Voucher]")
        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try
    End Sub
#End Region

#Region " Private Procedures "

    ''' <summary>
    ''' Only NewCard mode changes anything here. Layout is suspended while the binder is hidden and
    ''' the OK/Cancel panel shown, and ResumeLayout sits in Finally so it runs even if a step
    ''' throws.
    ''' </summary>
    Private Sub PrepareForm()
        Try
            SuspendLayout()


            Select Case gOpenMode

                Case OpenModeEnum.NewCard

                    dbSpend.Hide()
                    pnlOKCancel.Show()
                    Me.ControlBox = False
            End Select
        Catch excp As Exception
            ErrorMessage(excp, True)
        Finally
            ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the required fields in a fixed order and stops at the first empty one: it shows a
    ''' bilingual warning, focuses that field and returns False. Check number, date and bank are
    ''' required only when the payment group's value equals the check radio's option value. If an
    ''' exception is raised, it is reported and the True set at the start is returned.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        ValidateEntries = True
        Try
            If txtBillNo.Text = "" Then
                MsgBoxEx("يجب إدخال رقم السند", "You should enter voucher No.", MsgBoxStyle.Exclamation)
                txtBillNo.Focus()
                Return False
            End If

            If txtBillDate.Text = "" Then
                MsgBoxEx("يحب إدخال تاريخ السند", "You should enter voucher Date", MsgBoxStyle.Exclamation)
                txtBillDate.Focus()
                Return False
            End If

            If cboAgent.Text = "" Then
                MsgBoxEx("يجب تحديد العميل", "You should select agent", MsgBoxStyle.Exclamation)
                cboAgent.Focus()
                Return False
            End If

            If txtFromAgentName.Text = "" Then
                MsgBoxEx("يجب تحديد العميل", "You should select agent", MsgBoxStyle.Exclamation)
                txtFromAgentName.Focus()
                Return False
            End If

            If txtTheValue.Text = "" Then
                MsgBoxEx("يجب إدخال قيمة السند", "You should enter voucher value", MsgBoxStyle.Exclamation)
                txtTheValue.Focus()
                Return False
            End If

            If txtVoucherNo.Text = "" Then
                MsgBoxEx("يجب إدخال رقم الفاتورة", "You should enter invoice No.", MsgBoxStyle.Exclamation)
                txtVoucherNo.Focus()
                Return False
            End If

            If txtVoucherDate.Text = "" Then
                MsgBoxEx("يجب إدخال تاريخ الفاتورة", "You should enter invoice date", MsgBoxStyle.Exclamation)
                txtVoucherDate.Focus()
                Return False
            End If


            If CType(grpPaymentType.Value, Integer) = rdbCheck.OptionValue Then
                If txtCheckNo.Text = "" Then
                    MsgBoxEx("الدفع من خلال شيك, لذا يجب إدخال رقم الشيك", "You should enter check No.", MsgBoxStyle.Exclamation)
                    txtCheckNo.Focus()
                    Return False
                End If

                ' An empty check date fails here, and so does text that IsDate cannot parse.
                If txtCheckDate.Text = "" OrElse Not IsDate(txtCheckDate.Text) Then
                    txtCheckDate.Focus()
                    MsgBoxEx("الدفع من خلال شيك, لذا يجب تحديد تاريخ الشيك", "You should enter check date", MsgBoxStyle.Exclamation)
                    Return False
                End If

                If txtBankName.Text = "" Then
                    txtBankName.Focus()
                    MsgBoxEx("الدفع من خلال شيك, أدخل اسم البنك", "You should enter bank name", MsgBoxStyle.Exclamation)
                    Return False
                End If
            End If
        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try
    End Function
    ''' <summary>
    ''' Overwrites the payee name with the agent combo text only when the name is empty or still
    ''' equals the recorded name. For example, choosing agent A fills and records A; if the user
    ''' then types B, choosing agent C leaves B in place, and B becomes the recorded name.
    ''' </summary>
    Private Sub SetAgentName()
        Try
            If (txtFromAgentName.Text = "") Or (txtFromAgentName.Text = gPreviousAgentName) Then
                txtFromAgentName.Value = cboAgent.Text
            End If
            gPreviousAgentName = txtFromAgentName.Text
        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try
    End Sub
    ''' <summary>
    ''' Reaches the building through the contract table: the contract's RCON0BLD_ID selects the
    ''' RCON0BLD row. The GUID is formatted by PrepareValue and embedded in the SQL. On an exception
    ''' the error is shown and Nothing is returned.
    ''' </summary>
    Private Function GetBuildingRow(ByVal pContractID As Guid) As DataRow
        Try
            Return DLookUpRow("SELECT * FROM RCON0BLD WHERE ID IN (SELECT RCON0BLD_ID FROM RDAT0CNT WHERE ID = " & PrepareValue(pContractID, DataTypeEnum.dtGUID) & ")")
        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try
    End Function

    ''' <summary>
    ''' Selects RCON0BLD rows whose own RCON0BLD_ID column equals the given building ID.
    ''' </summary>
    Private Function GetParentBuildingRow(ByVal pBuildingID As Guid) As DataRow
        Try
            Return DLookUpRow("SELECT * FROM RCON0BLD WHERE RCON0BLD_ID = " & PrepareValue(pBuildingID, DataTypeEnum.dtGUID))
        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try
    End Function
    ''' <summary>
    ''' Each call adds or subtracts pnlCheck.Height whatever the panel's current visibility, so the
    ''' form's other controls keep their size. Load calls it with False, which subtracts the panel
    ''' height from the designed height.
    ''' </summary>
    Private Sub ShowCheckPanel(ByVal pShow As Boolean)
        Try
            If pShow = True Then
                Me.Height = Me.Height + pnlCheck.Height
                Me.pnlCheck.Visible = True
            Else
                Me.Height = Me.Height - pnlCheck.Height
                Me.pnlCheck.Visible = False
            End If

        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try
    End Sub

    ''' <summary>
    ''' Only unique-constraint failures get a specific message, which names the bill number and
    ''' agent. DialogResult is reset to None on every data error, so btnOK_Click does not close the
    ''' form after a failed commit.
    ''' </summary>
    Private Sub dbSpend_DataExceptionOccured(ByVal DataException As System.Exception, ByVal DataOperation As SharedLibrary.SharedLibraryData.DataOperationsEnum, ByRef ShowDefaultMessage As Boolean) Handles dbSpend.DataExceptionOccured
        Try
            If DataExceptionServer.GetExceptionType(DataException) = DataExceptionServer.DataExceptionTypesEnum.UniqueConstraintViolation Then
                MsgBoxEx(SwitchStrings("هناك سند آخر ( قبض أو صرف ) يحمل الرقم ", "There is a pay voucher or a receipt with number: ") & _
                                    txtBillNo.Text & SwitchStrings(" للعميل ", " for the agent ") & cboAgent.Text & SwitchStrings(", الرجاء اختيار رقم أخر للسند", ", Please enter another number"), MsgBoxStyle.Exclamation)
                txtBillNo.Focus()
            End If
            Me.DialogResult = System.Windows.Forms.DialogResult.None
        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try
    End Sub
    ''' <summary>
    ''' In any mode other than Normal, the number comes from GetMaxPlusOne on RDAT0RCV, limited to
    ''' spend rows (IsRCV = 0). In Normal mode it is one more than the largest BillNo in the loaded
    ''' table, and a null MAX counts as 0: an empty table gives 1, and a maximum of 41 gives 42.
    ''' </summary>
    Private Sub GenerateNewBillNo(ByVal pNewRow As DataRowView)
        Try
            If gOpenMode <> OpenModeEnum.Normal Then
                pNewRow("BillNo") = GetMaxPlusOne("RDAT0RCV", "BillNo", "IsRCV = 0 ", False)
            Else
                pNewRow("BillNo") = 1 + CType(nvInteger(dbSpend.DataTable.Compute("MAX(BillNo)", ""), 0), Integer)
            End If
        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try
    End Sub
    ''' <summary>
    ''' A Nothing row leaves the fields unchanged. The description is filled with the building name
    ''' only when it is empty, so text the user entered is kept.
    ''' </summary>
    Private Sub SetBuildingInfo(ByVal pBuildingRow As DataRow)
        Try
            If Not IsNothing(pBuildingRow) Then
                txtBuilding.Text = FormatBuildingName(CType(pBuildingRow("BuildingID"), Guid))
                If txtDescription.Text = "" Then txtDescription.Value = txtBuilding.Text
            End If

        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the spend-card report as an MDI child of this form's parent. Its SELECT is limited to
    ''' spend rows and to the current record's ID from gidID.
    ''' </summary>
    Private Sub ShowSpendCardReport()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim ReceiveCardReport As crpSpendCardReport = New crpSpendCardReport

            Dim f As New frmReportViewer()
            f.MdiParent = Me.MdiParent

            Dim filterString As String
            filterString = "SELECT BankName, BillDate, BillNo, CheckDate, CheckNo, Description, ID, " & _
                        "IsPaid, IsRCV, PaymentType, TheValue, TheValueText, FromAgentName " & _
                        "FROM RDAT0RCV " & _
                        "WHERE (IsRCV = 0) And ID = " & PrepareValue(gidID.Value, ConditionTargetEnum.ctMDB)

            f.Show(frmReportViewer.ReportTypeEnum.SpendCard, filterString, Nothing)

        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try

    End Sub

#End Region

#Region " Event-handling Methods "
    ''' <summary>
    ''' Keeps the amount-in-words field in step with the numeric amount; BeforeUpdateRow later
    ''' writes it into TheValueText.
    ''' </summary>
    Private Sub txtTheValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTheValue.TextChanged
        If txtTheValue.Text <> "" Then
            txtTheValueText.Value = NumberToText(txtTheValue.Text)
        Else
            txtTheValueText.Value = ""
        End If
    End Sub
    Private Sub frmSpend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowCheckPanel(False)
    End Sub
    Private Sub rdbCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbCheck.CheckedChanged
        ShowCheckPanel(rdbCheck.Checked)
    End Sub
    ''' <summary>
    ''' The words text is written into the row before validation runs, so the row holds it even when
    ''' validation cancels the update.
    ''' </summary>
    Private Sub dbSpend_BeforeUpdateRow(ByVal CurrentRow As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbSpend.BeforeUpdateRow
        CurrentRow("TheValueText") = txtTheValueText.Text
        Cancel = (Not ValidateEntries())
    End Sub
    ''' <summary>
    ''' DefaultButton2 makes No the default answer, and only No cancels the delete.
    ''' </summary>
    Private Sub dbSpend_BeforeDeleteRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbSpend.BeforeDeleteRow
        If MsgBoxEx("هل تريد بالتأكيد حذف هذا السند؟", "Do you want to delete this voucher certainly?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
            Cancel = True
        End If
    End Sub
    Private Sub cboAgent_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAgent.SelectedValueChanged
        SetAgentName()
    End Sub
    ''' <summary>
    ''' If DialogResult is still set after CommitChanges, the form closes. The data-error handler
    ''' resets it to None after a failed commit, and failed validation does the same, so in either
    ''' case the form stays open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidateEntries() = True Then
            dbSpend.CommitChanges()
            If Me.DialogResult <> System.Windows.Forms.DialogResult.None Then Me.Close()
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A chosen building's ID goes into gidRCON0BLD_ID, whose ValueChanged handler fills the name.
    ''' If the tree returns Nothing, the current building is kept.
    ''' </summary>
    Private Sub btnLookupBuilding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLookupBuilding.Click
        Try
            Dim currentRow As DataRow = frmBuildingsTree.ShowBuildingTree(Nothing, False, True, True, False)
            If Not IsNothing(currentRow) Then
                gidRCON0BLD_ID.Value = currentRow("BuildingID")
            End If

        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try

    End Sub
    ''' <summary>
    ''' The report reads the record from the database, so a new detached row or unsaved edits block
    ''' the preview.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            If dbSpend.CurrentRowView.Row.RowState = DataRowState.Detached Or dbSpend.IsDirty = True Then
                MsgBoxEx("ينبغي حفظ معلومات السند أولاً", "You should save vouchar data first", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ShowSpendCardReport()
        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try
    End Sub

    Private Sub btnCommit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCommit.Click
        If ValidateEntries() Then dbSpend.CommitChanges()
    End Sub
    ''' <summary>
    ''' Runs for each new row. It sets the bill number, IsRCV = 0 to mark a spend voucher, the
    ''' selected payment type, today's date for both the bill and invoice dates, and a cleared
    ''' agent.
    ''' </summary>
    Private Sub dbSpend_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbSpend.BeforeInsertRow
        GenerateNewBillNo(Row)
        Row("IsRCV") = 0
        Row("PaymentType") = grpPaymentType.Value
        Row("BillDate") = Now.Date
        Row("VoucherDate") = Now.Date
        Row("RCON0AGN_ID") = System.DBNull.Value
    End Sub
    ''' <summary>
    ''' Shows the lookup dialog in Spend mode. Only on OK with at least one row are the criteria and
    ''' the selected ID written back through the ByRef arguments; otherwise they are left unchanged.
    ''' No value is assigned to the function's own result.
    ''' </summary>
    Private Function LookupSpend(ByRef pFilter As String, ByRef pSpendID As Guid) As String

        Try
            Cursor.Current = Cursors.WaitCursor
            Dim f As New frmLookupReceive_Spend(frmLookupReceive_Spend.OpenModesEnum.Spend)
            Dim lReturnStruct As frmLookupReceive_Spend.LookupReceiveReturnStructure

            lReturnStruct = f.ShowDialog
            If lReturnStruct.DialogResult = System.Windows.Forms.DialogResult.OK And lReturnStruct.RowsCount > 0 Then
                pFilter = lReturnStruct.Criteria
                pSpendID = lReturnStruct.ReceiveID
            End If


        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try
    End Function


    ''' <summary>
    ''' A search is refused while there are unsaved changes, and Filter and KeyValue then stay as
    ''' they were passed in.
    ''' </summary>
    Private Sub dbSpend_SearchRequested(ByVal sender As Object, ByRef Filter As String, ByRef KeyValue As System.Guid) Handles dbSpend.SearchRequested
        If dbSpend.IsDirty = False Then
            LookupSpend(Filter, KeyValue)
        Else
            MsgBoxEx("ينبغي حفظ معلومات السند أولاً", "You should  save vouchar data first", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' A void ID clears the building text; any other ID is looked up in the buildings tree and
    ''' applied through SetBuildingInfo.
    ''' </summary>
    Private Sub gidRCON0BLD_ID_ValueChanged(ByVal sender As SharedLibrary.IEControl) Handles gidRCON0BLD_ID.ValueChanged
        Try
            If Not SharedLibrary.SharedLibraryData.IsVoid(gidRCON0BLD_ID.Value) Then
                Dim row As DataRow = frmBuildingsTree.GetBuildingInfo(CType(gidRCON0BLD_ID.Value, Guid))
                SetBuildingInfo(row)
            Else : txtBuilding.Value = Nothing
            End If

        Catch excp As Exception
            ErrorMessage(excp, True)
        End Try
    End Sub
    ''' <summary>
    ''' Clears both the building ID and its displayed name.
    ''' </summary>
    Private Sub btnEmptyBuilding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmptyBuilding.Click

        gidRCON0BLD_ID.Value = Nothing
        txtBuilding.Text = ""

    End Sub

#End Region

    Protected Overrides ReadOnly Property FormType() As mdlShared.FormEnum
        Get
            Return FormEnum.SpendDestination
        End Get
    End Property

    Protected Overrides ReadOnly Property MasterDataBinder() As SharedLibrary.DataBinder
        Get
            Return dbSpend
        End Get
    End Property
End Class
