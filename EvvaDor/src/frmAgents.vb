' Edits agent records through the dbAgents data binder, either as a browsable list or, through the
' Guid constructor, as a single-record card dialog with OK and Cancel buttons. The binder drives
' the work by raising events. Before an insert, the demo limit is checked and a new code is
' assigned. Before an update, the entries are validated. Before a delete, the user must confirm,
' and database errors are turned into agent-specific messages. In card mode, OK commits and then
' closes. If the commit fails, the gCancelClose flag tells the Closing handler to keep the form
' open.
Imports System.ComponentModel
Imports EvvaDor.mdlShared
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.DataExceptionServer

Public Class frmAgents

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region " Code "

#Region " Procedures & Functions "

    ''' <summary>
    ''' Checks the name before the code and stops at the first empty field, so focus lands on that
    ''' field. It is shared by the OK button and the binder's update check.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Try
            ValidateEntries = True
            If txtNameA.Text = "" Then
                MsgBoxEx("يجب إدخال اسم العميل", "Please enter agent name", MsgBoxStyle.Exclamation)
                txtNameA.Focus()
                ValidateEntries = False
                Exit Function
            End If
            If txtCode.Text = "" Then
                MsgBoxEx("يجب إعطاء رقم للعميل", "Please enter agent code", MsgBoxStyle.Exclamation)
                txtCode.Focus()
                ValidateEntries = False
                Exit Function
            End If
        Catch myException As Exception
            ErrorMessage(myException, True)
        End Try
    End Function

    ''' <summary>
    ''' Only a non-empty selection writes the criteria and agent ID back through the ByRef
    ''' parameters and returns True. When nothing is chosen, the caller's filter and key keep their
    ''' values.
    ''' </summary>
    Private Function LookupAgent(ByRef pFilter As String, ByRef pAgentID As Guid) As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim myLookupAgent As New frmLookupAgent(frmLookupAgent.OpenTypeEnum.Agent, True)
            Dim myLookupAgentReturnStructure As frmLookupAgent.LookupAgentReturnStructure = myLookupAgent.ShowDialog
            If Not myLookupAgentReturnStructure.IsEmpty Then
                pFilter = myLookupAgentReturnStructure.Criteria
                pAgentID = myLookupAgentReturnStructure.AgentID
                Return True
            End If
        Catch myException As Exception
            ErrorMessage(myException, True)
        End Try
    End Function

#End Region

#Region " Special Card Mode "

    ''' <summary>
    ''' gCardMode is set only by the Guid constructor. gCancelClose is set by OK when a commit fails
    ''' and is consumed by the Closing handler.
    ''' </summary>
    Private gCardMode As Boolean
    Private gCancelClose As Boolean

    ''' <summary>
    ''' Hides the binder's navigation and the control box, so the card is closed through its own
    ''' buttons. A non-empty ID initializes the binder by hand and positions it on that row. An
    ''' empty ID starts new entry without instant commit, so the OK button's CommitChanges does the
    ''' save.
    ''' </summary>
    Public Sub New(ByVal pAgentID As Guid)
        Me.New()
        gCardMode = True
        dbAgents.Hide()
        pnlCardButtons.Show()
        ControlBox = False
        dbAgents.PerformCloseActions = False
        If pAgentID <> Guid.Empty Then
            dbAgents.AutoInitialize = False
            dbAgents.InitializeControl()
            dbAgents.SearchForRow(pAgentID)
        Else
            dbAgents.DataEntry = True
            dbAgents.IsInstantCommit = False
            Text &= SwitchStrings(" [عميل جديد]", " [New Agent]")
        End If
    End Sub

#End Region

#Region " Databinder Events "

    ''' <summary>
    ''' Card mode asks GetMaxPlusOne over RCON0AGN, filtered on the IsOwner and IsSpendDestination
    ''' columns. List mode uses only the loaded rows: codes 4 and 7 give 8.
    ''' </summary>
    Private Sub GenerateNewCode(ByVal pNewRow As DataRowView)
        Try
            If gCardMode = True Then                       ' Unique Serial Code
                pNewRow("Code") = GetMaxPlusOne("RCON0AGN", "Code", "IsOwner = 0 AND IsSpendDestination = 0", False)
            Else
                pNewRow("Code") = nvInteger(dbAgents.DataTable.Compute("MAX(Code)", ""), 0) + 1
            End If
        Catch myException As Exception
            ErrorMessage(myException, True)
        End Try
    End Sub

    Private Sub dbAgents_SearchRequested(ByVal sender As Object, ByRef Filter As String, ByRef KeyValue As System.Guid) Handles dbAgents.SearchRequested
        LookupAgent(Filter, KeyValue)
    End Sub

    Private Sub dbAgents_BeforeUpdateRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbAgents.BeforeUpdateRow
        Cancel = Not ValidateEntries()
    End Sub

    ''' <summary>
    ''' Only a referential violation on delete is handled here. RDAT0RCV gets the receipts message,
    ''' and any other related table gets the contracts message. A unique violation reports the
    ''' duplicate and returns focus to the code box. Other exception types pass through unhandled.
    ''' </summary>
    Private Sub dbAgents_DataExceptionOccured(ByVal DataException As System.Exception, ByVal DataOperation As SharedLibrary.SharedLibraryData.DataOperationsEnum, ByRef ShowDefaultMessage As Boolean) Handles dbAgents.DataExceptionOccured
        Try
            Select Case GetExceptionType(DataException)
                Case DataExceptionTypesEnum.ReferentialIntegrityViolation
                    If DataOperation = DataOperationsEnum.Delete Then
                        Select Case GetRelatedTableName(DataException)
                            Case "RDAT0RCV"
                                MsgBoxEx(SwitchStrings("العميل", "You cannot delete agent") & " (" & txtNameA.Text & ") " & SwitchStrings("له وصل أو أكثر باسمه لذا لا يمكن حذفه", "because he has one or more receipts, you must delete them first"), MsgBoxStyle.Exclamation)
                            Case Else
                                MsgBoxEx(SwitchStrings("العميل", "You cannot delete agent") & " (" & txtNameA.Text & ") " & SwitchStrings("له عقد أو أكثر باسمه لذا لا يمكن حذفه", "because he has on or more contracts, you must delete the first"), MsgBoxStyle.Exclamation)
                        End Select
                        Exit Sub
                    End If
                Case DataExceptionTypesEnum.UniqueConstraintViolation
                    MsgBoxEx("هناك عميل يحمل هذا الرقم والاسم", "There is already an agent with the same code and name", MsgBoxStyle.Exclamation)
                    txtCode.Focus()
            End Select
        Catch myException As Exception
            ErrorMessage(myException, True)
        End Try
    End Sub

#End Region

#Region " Controls Events "

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidateEntries() Then
            ' A failed commit resets DialogResult and raises the flag, so the Closing handler
            ' cancels the close that a dialog result would otherwise start.
            If dbAgents.CommitChanges Then gCancelClose = False : Me.Close() Else Me.DialogResult = DialogResult.None : gCancelClose = True
        Else
            Me.DialogResult = DialogResult.None
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Clearing the flag first lets Closing allow the close even after an earlier failed
        ' commit.
        gCancelClose = False
        Me.Close()
    End Sub

    Private Sub frmAgents_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The flag is cleared after each check, so a veto applies to one close attempt only.
        If gCardMode Then
            If gCancelClose Then e.Cancel = True
            gCancelClose = False
        End If
    End Sub

    Private Sub dbAgents_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbAgents.BeforeInsertRow
        ' The demo limit is checked before a code is generated, so a refused insert never receives
        ' a code.
        If ManageDemoModeLimitation() Then
            GenerateNewCode(Row)
        Else
            Cancel = True
        End If
    End Sub

    Private Sub dbAgents_BeforeDeleteRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbAgents.BeforeDeleteRow
        If MsgBoxEx("هل تريد بالتأكيد حذف هذا العميل؟", "Do you want to delete this agent?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Cancel = True
        End If
    End Sub


    ''' <summary>
    ''' Always allows inserts outside demo mode. In demo mode it counts the rows loaded in the
    ''' binder's table: with 3 rows, the next insert shows the limit message and is cancelled.
    ''' </summary>
    Private Function ManageDemoModeLimitation() As Boolean
        If MRConstants.IsDemoMode = False Then Return True
        ManageDemoModeLimitation = True
        Try
            If dbAgents.DataTable.Rows.Count >= 3 Then ShowDemoModeLimitationViolationMessageBox(DemoModeLimitationPointsEnum.Agents) : Return False
        Catch myException As Exception
            ErrorMessage(myException, True)
        End Try
    End Function

#End Region

#End Region

#Region " Properties & Overrides "

    ''' <summary>
    ''' Exposes dbAgents and the Agents form type to the base form.
    ''' </summary>
    Protected Overrides ReadOnly Property MasterDataBinder() As SharedLibrary.DataBinder
        Get
            Return dbAgents
        End Get
    End Property

    Protected Overrides ReadOnly Property FormType() As mdlShared.FormEnum
        Get
            Return mdlShared.FormEnum.Agents
        End Get
    End Property

#End Region

End Class
