''' <summary>
''' Edits landlord records through the dbOwners data binder, either as a general editor or, through
''' the Guid constructor, as a single-record card with OK and Cancel buttons. Binder events are
''' routed to the helpers: a search opens the owner lookup dialog, an insert marks the row as an
''' owner and assigns a code, an update is vetoed when validation fails, and data exceptions become
''' bilingual messages. In card mode, OK validates and then commits before closing. A failed commit
''' sets gCancelClose, so the next Closing event cancels the close once and then clears the flag.
''' </summary>
Public Class frmOwners

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub dbOwners_SearchRequested(ByVal sender As Object, ByRef Filter As String, ByRef KeyValue As System.Guid) Handles dbOwners.SearchRequested
        LookupOwner(Filter, KeyValue)
    End Sub

    Private Sub dbOwners_BeforeUpdateRow(ByVal CurrentRow As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbOwners.BeforeUpdateRow
        ' A failed validation cancels the update, so the binder keeps the row in edit.
        Cancel = Not ValidateEntries()
    End Sub

    Private Sub dbOwners_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbOwners.BeforeInsertRow
        ' -1 is nonzero, so the new row matches the IsOwner <> 0 filter that GenerateNewCode uses.
        Row("IsOwner") = -1
        GenerateNewCode(Row)
    End Sub

    Private Sub dbOwners_DataExceptionOccured(ByVal DataException As System.Exception, ByVal DataOperation As SharedLibrary.SharedLibraryData.DataOperationsEnum, ByRef ShowDefaultMessage As Boolean) Handles dbOwners.DataExceptionOccured
        Try
            Select Case SharedLibrary.DataExceptionServer.GetExceptionType(DataException)
                Case SharedLibrary.DataExceptionServer.DataExceptionTypesEnum.ReferentialIntegrityViolation
                    ' A referential integrity error is only explained for deletes; on any other
                    ' operation this case shows nothing.
                    If DataOperation = SharedLibrary.SharedLibraryData.DataOperationsEnum.Delete Then
                        MsgBoxEx(SharedLibrary.SharedLibraryShared.SwitchStrings("المالك", "You cannot delete the landlord") & " (" & txtNameA.Text & ") " & SharedLibrary.SharedLibraryShared.SwitchStrings("يملك عقاراً أو أكثر لذا لا يمكن حذفه", "because he has one or more realties"), MsgBoxStyle.Exclamation)
                    End If
                Case SharedLibrary.DataExceptionServer.DataExceptionTypesEnum.UniqueConstraintViolation
                    MsgBoxEx("رقم المالك يجب أن لا يتكرر, هناك مالك يحمل هذا الرقم", "Code must be unique, there is already a landlord having this code", MsgBoxStyle.Exclamation)
                    ' Focus goes to the code box so the user can change the duplicate code.
                    txtCode.Focus()
            End Select
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidateEntries() Then
            If dbOwners.CommitChanges Then
                gCancelClose = False
                Close()
            Else
                ' Clearing DialogResult keeps the form open, and gCancelClose makes the Closing
                ' handler cancel any close that follows until the flag is cleared.
                Me.DialogResult = Windows.Forms.DialogResult.None
                gCancelClose = True
            End If
        Else
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The flag is cleared before Close, so Cancel always gets past the Closing handler, even
        ' after a failed commit.
        gCancelClose = False
        Close()
    End Sub


    Private Sub frmOwners_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Outside card mode, closing is never blocked here.
        If gCardMode Then
            If gCancelClose Then
                e.Cancel = True
            End If
            gCancelClose = False
        End If
    End Sub

#Region " Helper Routines "
    ''' <summary>
    ''' The criteria and ID are written back to the binder's ByRef arguments only when a selection
    ''' was made, so an empty result leaves them as they came in.
    ''' </summary>
    Private Function LookupOwner(ByRef pFilter As String, ByRef pAgentID As System.Guid) As Boolean
        Try
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Dim typLookup As New frmLookupAgent(frmLookupAgent.OpenTypeEnum.Owner, True)
            Dim fncReturn As frmLookupAgent.LookupAgentReturnStructure
            fncReturn = typLookup.ShowDialog()
            If Not fncReturn.IsEmpty Then
                pFilter = fncReturn.Criteria
                pAgentID = fncReturn.AgentID
            End If
        Catch ex As Exception
            Call SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Checks the name before the code and stops at the first empty field, focusing it. Returns
    ''' True only when both are filled.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Try
            ValidateEntries = True
            If txtNameA.Text = "" Then
                MsgBoxEx("يجب إدخال اسم المالك", "Enter landlord name", MsgBoxStyle.Exclamation)
                txtNameA.Focus()
                ValidateEntries = False
                Exit Function
            End If
            If txtCode.Text = "" Then
                MsgBoxEx("يجب إعطاء رقم للمالك", "Enter landlord No.", MsgBoxStyle.Exclamation)
                txtCode.Focus()
                ValidateEntries = False
                Exit Function
            End If
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function
    Private gCardMode As Boolean
    Public Sub New(ByVal pOwnerID As System.Guid)
        MyClass.New()

        gCardMode = True
        Me.ControlBox = False

        Me.dbOwners.Hide()
        Me.pnlCardButtons.Show()

        ' With a non-void ID, the binder is set up by hand and moved to that owner's row. With a
        ' void ID, it opens in data entry without instant commit, so the new row is saved only by
        ' CommitChanges from OK.
        dbOwners.PerformCloseActions = False

        If Not SharedLibrary.SharedLibraryData.IsVoid(pOwnerID) Then
            dbOwners.AutoInitialize = False
            dbOwners.InitializeControl()
            dbOwners.SearchForRow(pOwnerID)
        Else
            dbOwners.DataEntry = True
            dbOwners.IsInstantCommit = False
            Text = Text & SharedLibrary.SharedLibraryShared.SwitchStrings(" [مالك جديد]", " [New Landlord]")
        End If
    End Sub
    Private Sub GenerateNewCode(ByVal pNewRow As System.Data.DataRowView)
        Try
            If gCardMode Then
                ' Card mode asks mdlShared for the next code using the owner filter, not the
                ' locally loaded rows.
                pNewRow("Code") = mdlShared.GetMaxPlusOne("RCON0AGN", "Code", "IsOwner <> 0", False)
                Exit Sub
            End If
            ' The highest loaded code plus one: if the top loaded code is 17, the new code is 18.
            ' When no row has a code, MAX gives DBNull, nvInteger falls back to 0, and the code
            ' becomes 1.
            pNewRow("Code") = SharedLibrary.SharedLibraryData.nvInteger(dbOwners.DataTable.Compute("MAX(Code)", ""), 0) + 1
        Catch ex As Exception
            Call SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    Private gCancelClose As Boolean

    Protected Overrides ReadOnly Property MasterDataBinder() As SharedLibrary.DataBinder
        Get
            Return Me.dbOwners
        End Get
    End Property

    Protected Overrides ReadOnly Property FormType() As mdlShared.FormEnum
        Get
            Return mdlShared.FormEnum.Owners
        End Get
    End Property

#End Region

End Class
