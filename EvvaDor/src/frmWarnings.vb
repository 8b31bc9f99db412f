' Edits warning records through the dbWarnings binder. Each warning is tied to a contract and
' carries a subject built from a warning-type template. Picking a contract in the lookup dialog,
' or picking a warning type, puts the template in the current row's Subject. ManageSetSubject then
' fills the template's parameters from the contract's Q_Warning_Parameters row into rtbSubject, or
' shows the grey read-only placeholder. Before a row is saved, BeforeUpdateRow copies the editor
' text back into the row and ValidateEntries can cancel the save. In card mode the form becomes a
' new-warning entry dialog with its own commit button.
Option Explicit On
Option Strict Off

Imports SharedLibrary
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared

Public Class frmWarnings
    Inherits EvvaDor.MRForm

#Region " User added variable declaration "
    Private gDataGridView As DataView
    ''' <summary>
    ''' Set to True only by the New(pCardMode) constructor when card mode is requested.
    ''' </summary>
    Private gCardMode As Boolean
    ''' <summary>
    ''' True only while ManageSetSubject rewrites rtbSubject, so rtbSubject_TextChanged can tell
    ''' code-driven text from typing. The Finally block resets it, so an exception cannot leave it
    ''' set.
    ''' </summary>
    Private gSubjectChangedByMe As Boolean
    ''' <summary>
    ''' True only around the contract assignment in ShowLookupContractForm, so the ValueChanged
    ''' handler rebuilds the subject for lookup picks and for no other change of the contract value.
    ''' </summary>
    Private gSetSubjectNow As Boolean
    ''' <summary>
    ''' Grey read-only placeholder shown when there is no template or no contract. ValidateEntries
    ''' refuses it as a missing subject, so it is never saved.
    ''' </summary>
    Private Shared ReadOnly cEmptySubject As DualStrings = New DualStrings("السادة/ إدارة المرفق")
#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent must run before Initializer, because LoadSubjectParameters writes into
    ''' rtbSubject, which the designer code creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Initializer()
    End Sub

    ''' <summary>
    ''' Lists every contract, open or closed, with a status column, and preselects the current
    ''' contract ID. Contract_ID is the value column returned from the dialog.
    ''' </summary>
    Private Sub ShowLookupContractForm()
        Try
            Const cRowSource As String = _
                "SELECT RDAT0CNT.ID AS Contract_ID," & _
                " RCON0AGN.Code AS Agent_Code," & _
                " RCON0AGN.NameA AS Agent_Name," & _
                " RDAT0CNT.ContractNo," & _
                " IIf(RDAT0CNT.IsClosed,""مغلق"",""مفتوح"") AS Contract_IsClosed," & _
                " ParentBuildingNameA & "" - "" & FloorNumber & "" - "" & BuildingNameA AS Building_NameA" & _
                " FROM Q_BuildingInfo INNER JOIN (RCON0AGN INNER JOIN RDAT0CNT ON RCON0AGN.ID = RDAT0CNT.RCON0AGN_ID) ON Q_BuildingInfo.BuildingID = RDAT0CNT.RCON0BLD_ID" & _
                " ORDER BY RCON0AGN.NameA"

            Dim lColumns() As String = New String() _
                    {"رقم العميل", _
                     "اسم العميل", _
                     "رقم العقد", _
                     "حالة العقد", _
                     "اسم العقار"}

            Dim DialogReturn As ValueListReturn = ShowValueList(cRowSource, "Contract_ID", gidRDAT0CNT_ID.Value, lColumns, "اختيار عقد", "لا يوجد عملاء لهم عقود مفتوحة", False, FlatStyle.Flat)

            ' A void Row means nothing was chosen, so the current contract and subject stay as
            ' they are.
            If Not IsVoid(DialogReturn.Row) Then
                gSetSubjectNow = True
                gidRDAT0CNT_ID.Value = DialogReturn.Value
                gSetSubjectNow = False
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the agent, contract and building row for one contract, or Nothing if the query
    ''' fails. In Building_Name the code part is added only when CODE is not Null; otherwise the
    ''' Null is absorbed by the Jet &amp; operator and the name appears alone.
    ''' </summary>
    Private Function GetWarningInfo(ByVal pContractID As Guid) As DataRow
        Try
            Dim lSQL As String = _
            "SELECT " & _
                "RDAT0CNT.ID AS Contract_ID," & _
                " RCON0AGN.Code AS Agent_Code," & _
                " RCON0AGN.NameA AS Agent_Name," & _
                " RDAT0CNT.ContractNo," & _
                " IIF(RDAT0CNT.IsClosed,""مغلق"",""مفتوح"") AS Contract_IsClosed," & _
                " RCON0BLD.NameA & IIf(Not RCON0BLD.CODE Is Null,"" رقم "" & RCON0BLD.CODE,NULL) AS Building_Name" & _
            " FROM RCON0BLD INNER JOIN (RCON0AGN INNER JOIN RDAT0CNT ON RCON0AGN.ID = RDAT0CNT.RCON0AGN_ID) ON RCON0BLD.ID = RDAT0CNT.RCON0BLD_ID"

            lSQL &= " WHERE RDAT0CNT.ID = " & PrepareValue(pContractID, ConditionTargetEnum.ctMDB)

            Return DLookUpRow(lSQL)

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Passing Nothing, for example from a void contract or a failed lookup, blanks all three
    ''' labels. Otherwise null columns show as empty text.
    ''' </summary>
    Private Sub SetWarningInfo(ByVal pWarningInfoRow As DataRow)
        Try
            If Not IsNothing(pWarningInfoRow) Then
                With pWarningInfoRow
                    lblAgentName.Text = nvString(.Item("Agent_Name"), "")
                    lblAgentCode.Text = nvString(.Item("Agent_Code"), "")

                    lblContractNo.Text = nvString(.Item("ContractNo"), "")
                End With
            Else
                lblAgentName.Text = ""
                lblAgentCode.Text = ""
                lblContractNo.Text = ""
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the template Subject of a warning type. It falls through to Nothing when the ID is
    ''' void or no row matches. A null Subject fails the String cast and also ends with Nothing,
    ''' after the error message is shown.
    ''' </summary>
    Private Function GetSubject(ByVal pWarningTypeID As Guid) As String
        Try
            If Not IsVoid(pWarningTypeID) Then
                Dim lRow As DataRow = DLookUpRow("SELECT Subject FROM RCON0WRN WHERE ID = " & PrepareValue(pWarningTypeID, ConditionTargetEnum.ctMDB))

                If Not IsNothing(lRow) Then
                    Return CType(lRow.Item("Subject"), String)
                End If
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Returns the placeholder values for one contract, which FillOutParameters consumes. It
    ''' returns Nothing when the contract is void.
    ''' </summary>
    Private Function GetSubjectParameters(ByVal pContractID As Guid) As DataRow
        Try
            If Not IsVoid(pContractID) Then
                Return DLookUpRow("SELECT * FROM Q_Warning_Parameters WHERE ContractID = " & PrepareValue(pContractID, ConditionTargetEnum.ctMDB))
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Opens the report viewer as an MDI child, filtered to the current warning's gidID. It refuses
    ''' while the binder has unsaved changes, because the report reads the stored record.
    ''' </summary>
    Private Sub ShowWarningCardReport()
        Try
            If dbWarnings.IsDirty = False Then
                Cursor.Current = Cursors.WaitCursor

                Dim lSQL As String = "SELECT * FROM QR_Warning_Card WHERE RDAT0WRN_ID= " & PrepareValue(gidID.Value, ConditionTargetEnum.ctMDB)

                Dim mdiChild As frmReportViewer

                Dim lWarningCardReport As New crpWarningCardReport
                mdiChild = New frmReportViewer
                With mdiChild
                    .MdiParent = MainForm

                    .Show(frmReportViewer.ReportTypeEnum.WarningCard, lSQL, Nothing)

                End With
            Else
                MsgBoxEx( _
                    "ينبغي حفظ معلومات الإنذار أولاً", _
                    "You should save warning information first", _
                    MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Checks, in this order, the contract, then the subject, then the date. It stops at the first
    ''' failure with a message and, for subject and date, focuses the offending control. The grey
    ''' placeholder counts as a missing subject.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Try
            ValidateEntries = True

            If IsVoid(gidRDAT0CNT_ID.Value) Then

                MsgBoxEx( _
                    "يجب تحديد العميل الذي سيوجه إليه الإنذار, (اضغط رز 'العملاء' لاختيار عميل من القائمة", _
                    "You should select the agent whom delivered the warning", _
                    MsgBoxStyle.Exclamation)

                ValidateEntries = False
                Exit Function
            End If

            If rtbSubject.Text = "" OrElse rtbSubject.Text = cEmptySubject.ToString Then

                MsgBoxEx( _
                    "يجب تحديد موضوع الإنذار", _
                    "You should select warning subject", _
                    MsgBoxStyle.Exclamation)

                rtbSubject.Focus()

                ValidateEntries = False
                Exit Function
            End If

            If txtWDate.Text = "" OrElse Not IsDate(txtWDate.Text) Then

                MsgBoxEx( _
                    "يجب تحديد تاريخ الإنذار", _
                    "You should select warning date", _
                    MsgBoxStyle.Exclamation)

                txtWDate.Focus()

                ValidateEntries = False
                Exit Function
            End If


        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Me.New runs first so all controls exist before they are reconfigured. The panel is centred
    ''' by arithmetic: with a client width of 600 and no commit button, Left = (600 - 162) / 2 =
    ''' 219.
    ''' </summary>
    Public Sub New(ByVal pCardMode As Boolean)
        Me.New()

        Try
            If pCardMode = False Then

                Me.SuspendLayout()

                btnCommit.Hide()

                pnlControlPanel.Width = ControlPanelWidthsEnum.WithoutCommitButton
                pnlControlPanel.Left = (ClientRectangle.Width - pnlControlPanel.Width) / 2


                Me.ResumeLayout(False)

            Else
                ' Card mode shows the card buttons and hides the binder's own navigator. It sets
                ' the binder to data entry with deferred commit and removes the control box, so
                ' the form is left only through OK or Cancel.
                gCardMode = True
                pnlCardButtons.Show()
                dbWarnings.Hide()

                Me.SuspendLayout()

                btnCommit.Show()

                pnlControlPanel.Width = ControlPanelWidthsEnum.WithCommitButton
                pnlControlPanel.Left = (ClientRectangle.Width - pnlControlPanel.Width) / 2

                Me.ResumeLayout(False)

                dbWarnings.DataEntry = True

                dbWarnings.IsInstantCommit = False
                dbWarnings.PerformCloseActions = False

                Me.ControlBox = False

                Text &= SwitchStrings(" [إنذار جديد]", " [New Warning]")
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region


    Private Sub btnLookupContract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLookupContract.Click
        ShowLookupContractForm()
    End Sub

    ''' <summary>
    ''' lWarningInfoRow stays Nothing when the contract is void, so SetWarningInfo clears the
    ''' labels. The subject is rebuilt only during a lookup pick.
    ''' </summary>
    Private Sub gidRDAT0CNT_ID_ValueChanged(ByVal IEControl As SharedLibrary.IEControl) Handles gidRDAT0CNT_ID.ValueChanged
        Try
            Dim lWarningInfoRow As DataRow
            If Not IsVoid(gidRDAT0CNT_ID.Value) Then lWarningInfoRow = Me.GetWarningInfo(CType(gidRDAT0CNT_ID.Value, Guid))

            Me.SetWarningInfo(lWarningInfoRow)

            If gSetSubjectNow Then Me.ManageSetSubject()

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#Region " User generated subjects handling code "

    ''' <summary>
    ''' Pixel widths of the button panel for the two layouts, used to centre it in the constructor.
    ''' </summary>
    Private Enum ControlPanelWidthsEnum
        WithCommitButton = 248
        WithoutCommitButton = 162
    End Enum

    ''' <summary>
    ''' Makes the editor black and editable, then replaces the template's parameters with values
    ''' from the contract's parameter row. Callers must ensure the contract is not void, because its
    ''' value is cast to Guid here.
    ''' </summary>
    Private Sub FillSubjectText(ByVal pParameterizedSubject As String)
        Try
            rtbSubject.ForeColor = Color.Black
            rtbSubject.ReadOnly = False
            rtbSubject.Text = rtbSubject.FillOutParameters(pParameterizedSubject, Me.GetSubjectParameters(CType(gidRDAT0CNT_ID.Value, Guid)))

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub Initializer()
        LoadSubjectParameters()
    End Sub

    ''' <summary>
    ''' ReDim .Parameters(5) gives six slots, indexes 0 through 5. Adding a parameter means raising
    ''' this bound as well.
    ''' </summary>
    Private Sub LoadSubjectParameters()
        With rtbSubject

            ReDim .Parameters(5)

            .Parameters(0) = New eRichTextBox.Parameter("AgentName", "اسم العميل")
            .Parameters(1) = New eRichTextBox.Parameter("ContractNo", "رقم العقد")
            .Parameters(2) = New eRichTextBox.Parameter("BuildingName", "اسم العقار")
            .Parameters(3) = New eRichTextBox.Parameter("Floor", "الدور")
            .Parameters(4) = New eRichTextBox.Parameter("ParentBuildingName", "اسم البناء")
            .Parameters(5) = New eRichTextBox.Parameter("ParentBuildingAddress", "عنوان البناء")
        End With
    End Sub

    ''' <summary>
    ''' Shows the shared placeholder in grey and locks the editor. ValidateEntries and
    ''' BeforeUpdateRow recognise this exact text.
    ''' </summary>
    Private Sub EmptySubjectText()
        rtbSubject.ForeColor = Color.Gray
        rtbSubject.ReadOnly = True
        rtbSubject.Text = cEmptySubject.ToString
    End Sub

    ''' <summary>
    ''' Confirmation is asked only when the editor holds real text; a blank or placeholder subject
    ''' is replaced silently. A type with no template leaves the row's Subject as DBNull through
    ''' CDBNull, and ManageSetSubject then shows the placeholder.
    ''' </summary>
    Private Sub cboRCON0WRN_ID_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRCON0WRN_ID.SelectionChangeCommitted
        Try
            If rtbSubject.Text <> "" AndAlso rtbSubject.Text <> cEmptySubject.ToString Then

                If MsgBoxEx("هل تريد حذف الموضوع وإعادة إنشائه من جديد؟", "Do you want to clear subject?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) = MsgBoxResult.No Then Exit Sub

            End If


            dbWarnings.CurrentRowView.Item("Subject") = CDBNull(GetSubject(CType(cboRCON0WRN_ID.SelectedValue, Guid)))

            ManageSetSubject()

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the editor from the row's Subject, which is either a fresh template or previously
    ''' saved text, and fills parameters in both cases. For example, an empty Subject, or a Subject
    ''' with no contract, both end in the placeholder.
    ''' </summary>
    Private Sub ManageSetSubject()
        Try
            Dim lSubject As String = nvString(dbWarnings.CurrentRowView.Item("Subject"))


            gSubjectChangedByMe = True
            If lSubject <> "" And Not IsVoid(gidRDAT0CNT_ID.Value) Then

                FillSubjectText(lSubject)

            Else

                EmptySubjectText()

            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            gSubjectChangedByMe = False
        End Try
    End Sub

    Private Sub btnPreviewWarningReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviewWarningReport.Click
        ' A newly added row is refused even when it is not dirty, because the report looks up the
        ' warning by its stored ID.
        If dbWarnings.IsDirty Or dbWarnings.CurrentRowView.Row.RowState = DataRowState.Added Then

            MsgBoxEx(
                "يجب حفظ معلومات الإنذار أولاً",
                "You must save the warning first",
                MsgBoxStyle.Exclamation)

            Exit Sub

        End If

        ShowWarningCardReport()

    End Sub

    ''' <summary>
    ''' The editor text reaches the row only here, with the placeholder stored as DBNull. The copy
    ''' happens before validation, so the save always carries what the user sees. Setting Cancel
    ''' stops the save when validation fails.
    ''' </summary>
    Private Sub dbWarnings_BeforeUpdateRow(ByVal CurrentRow As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbWarnings.BeforeUpdateRow
        If rtbSubject.Text = cEmptySubject.ToString Then
            CurrentRow.Item("Subject") = DBNull.Value
        Else
            CurrentRow.Item("Subject") = CDBNull(rtbSubject.Text)
        End If

        Cancel = Not ValidateEntries()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidateEntries() Then
            If dbWarnings.CommitChanges() Then
                Me.Close()
            Else
                ' Resetting DialogResult keeps the form open after a failed commit, so the user
                ' can correct the entries.
                Me.DialogResult = Windows.Forms.DialogResult.None
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Commits in place without closing, so several saves can happen in one card session.
    ''' </summary>
    Private Sub btnCommit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCommit.Click
        If ValidateEntries() Then dbWarnings.CommitChanges()
    End Sub

    ''' <summary>
    ''' Each row change redraws the subject. For a new row the type combo is cleared so no previous
    ''' row's type is shown.
    ''' </summary>
    Private Sub dbWarnings_Current(ByVal CurrentRow As System.Data.DataRowView) Handles dbWarnings.Current
        Try
            Me.ManageSetSubject()

            If dbWarnings.CurrentRowView.Row.RowState = DataRowState.Added Then
                cboRCON0WRN_ID.SelectedIndex = -1
                cboRCON0WRN_ID.Text = ""
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

    Private Sub rtbSubject_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbSubject.TextChanged
        'Just need to activate this event
        If Not gSubjectChangedByMe Then
            gidID.Value = gidID.Value

        End If
    End Sub

    ''' <summary>
    ''' After an undo the row's Subject is restored, so the editor is redrawn from it; otherwise it
    ''' would keep the discarded text.
    ''' </summary>
    Private Sub dbWarnings_AfterUndo(ByVal sender As Object, ByVal RowAfterUndo As System.Data.DataRowView) Handles dbWarnings.AfterUndo
        ManageSetSubject()
    End Sub

    Private Sub dbWarnings_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbWarnings.BeforeInsertRow
        ' New rows default to the current date and time, so the date check passes unless the user
        ' clears the field.
        Row.Item("WDate") = DateTime.Now
    End Sub

    ''' <summary>
    ''' Identifies this form to the MRForm base class.
    ''' </summary>
    Protected Overrides ReadOnly Property FormType() As EvvaDor.mdlShared.FormEnum
        Get
            Return FormEnum.Warnings
        End Get
    End Property

    ''' <summary>
    ''' Gives the MRForm base class the binder that drives this form's records.
    ''' </summary>
    Protected Overrides ReadOnly Property MasterDataBinder() As SharedLibrary.DataBinder
        Get
            Return dbWarnings
        End Get
    End Property
End Class
