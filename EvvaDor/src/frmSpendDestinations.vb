' Maintains spend destination records through a form whose data binder drives the logic. It runs
' either as a normal editing screen or, through the Boolean constructor, as a card-mode dialog for
' entering one new record. Binder events handle the record life cycle: new rows get a generated
' code and a flag, saves are validated, deletes are confirmed, and data exceptions become
' bilingual messages. In card mode the OK button validates and commits, and a shared flag tells
' the Closing handler whether to keep the dialog open after a failed commit.
Option Strict On
Option Explicit On 
Option Compare Binary 

Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.DataExceptionServer
Imports SharedLibrary.ApplicationServer
Imports System.Data
Imports System.Data.SqlClient
Imports SharedLibrary.SystemColors
Imports SharedLibrary

Public Class frmSpendDestinations
    Inherits MRForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region
    ''' <summary>
    ''' Set only by the Boolean constructor. It chooses where new codes come from and whether the
    ''' Closing handler acts at all.
    ''' </summary>
    Private gCardMode As Boolean
    ''' <summary>
    ''' Set to True by btnOK_Click after a failed commit, then read and reset by the Closing
    ''' handler, so only the close that follows that failure is blocked.
    ''' </summary>
    Private gCancelClose As Boolean

    ''' <summary>
    ''' Checks the name before the code, so only the first empty field is reported and focused.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Try
            ValidateEntries = True
            If txtNameA.Text = "" Then
                MsgBoxEx("يجب إدخال اسم جهة الصرف", "Please enter name", MsgBoxStyle.Exclamation)
                txtNameA.Focus()
                ValidateEntries = False
                Exit Try
            End If
            If txtCode.Text = "" Then
                MsgBoxEx("يجب إعطاء رقم لجهة الصرف", "Please enter code", MsgBoxStyle.Exclamation)
                txtCode.Focus()
                ValidateEntries = False
                Exit Try
            End If
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' On a non-empty lookup result, writes the criteria and agent ID back through the ByRef
    ''' parameters and returns True. Otherwise the parameters are untouched and the function returns
    ''' the default False.
    ''' </summary>
    Private Function LookupSpendDestination(ByRef pFilter As String, _
        ByRef pAgentID As System.Guid) As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim frmLookup As New frmLookupAgent(frmLookupAgent.OpenTypeEnum.SpendDestination, True)
            Dim LookupResult As frmLookupAgent.LookupAgentReturnStructure = frmLookup.ShowDialog()
            If Not LookupResult.IsEmpty Then
                pFilter = LookupResult.Criteria
                pAgentID = LookupResult.AgentID
                Return True
            End If
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' With False this behaves like the parameterless constructor. With True the binder is hidden
    ''' and set to data entry with deferred commit and no close actions, so nothing is saved until
    ''' OK calls CommitChanges. Removing the control box leaves OK and Cancel as the ways out.
    ''' </summary>
    Public Sub New(ByVal pCardMode As Boolean)
        Me.New()
        If Not pCardMode Then Return

        Try
            gCardMode = True
            pnlCardButtons.Show()
            dbSpendDestination.Hide()

            dbSpendDestination.DataEntry = True
            dbSpendDestination.IsInstantCommit = False
            dbSpendDestination.PerformCloseActions = False
            Me.ControlBox = False
            Me.Text = Me.Text & SwitchStrings(" [جهة صرف جديدة]", " [New Pay Account]")

        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Card mode asks the database for the next code among spend destination rows, because the
    ''' binder holds only the new row. Otherwise the code is taken from the loaded rows: codes 3, 7
    ''' and 5 give MAX 7, so the new code is 8. On an empty table the null result falls back to 0
    ''' and the first code is 1.
    ''' </summary>
    Private Sub GenerateNewCode(ByVal pNewRow As DataRowView)
        Try
            If gCardMode Then
                pNewRow.Item("Code") = GetMaxPlusOne("RCON0AGN", "Code", "IsSpendDestination <> 0", False)
            Else
                pNewRow.Item("Code") = nvInteger(dbSpendDestination.DataTable.Compute("MAX(Code)", ""), 0) + 1
            End If

        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub dbSpendDestination_SearchRequested(ByVal sender As Object, _
        ByRef Filter As String, _
        ByRef KeyValue As System.Guid) Handles dbSpendDestination.SearchRequested
        LookupSpendDestination(Filter, KeyValue)
    End Sub

    Private Sub dbSpendDestination_BeforeUpdateRow(ByVal Row As System.Data.DataRowView, _
        ByRef Cancel As Boolean) Handles dbSpendDestination.BeforeUpdateRow
        ' A failed validation cancels the binder's save.
        Cancel = Not ValidateEntries()
    End Sub

    Private Sub dbSpendDestination_DataExceptionOccured(ByVal DataException As System.Exception, ByVal DataOperation As SharedLibrary.SharedLibraryData.DataOperationsEnum, ByRef ShowDefaultMessage As Boolean) Handles dbSpendDestination.DataExceptionOccured

        Try
            Dim TableName As String
            ' Only these two exception types get a custom message here; ShowDefaultMessage is left
            ' as the binder passed it.
            Select Case GetExceptionType(DataException)
                Case DataExceptionTypesEnum.ReferentialIntegrityViolation
                    If DataOperation = DataOperationsEnum.Delete Then
                        TableName = GetRelatedTableName(DataException)
                        Select Case TableName
                            ' Only references from RDAT0RCV get this message; other related tables
                            ' fall through with no message from this handler.
                            Case "RDAT0RCV"
                                MsgBoxEx(SwitchStrings("جهة الصرف", "You cannot delete the spend destination") & _
                                    " (" & txtNameA.Text & ") " & _
                                    SwitchStrings("لها سند صرف أو أكثر باسمها لذا لا يمكن حذفها", _
                                    "because it has one or more vouchers"), MsgBoxStyle.Exclamation)
                        End Select
                    End If

                Case DataExceptionTypesEnum.UniqueConstraintViolation
                    MsgBoxEx("هناك جهة صرف تحمل هذا الرقم", "There is already a spend destination with this number", MsgBoxStyle.Exclamation)
                    ' Focus moves to the code box so the duplicate number can be changed at once.
                    txtCode.Focus()

            End Select
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult to None keeps a modal dialog open while the entry is corrected.
        If Not ValidateEntries() Then
            Me.DialogResult = DialogResult.None
            Exit Sub
        End If
        ' A failed commit sets gCancelClose, so the Closing event that still follows is cancelled.
        If dbSpendDestination.CommitChanges() Then
            gCancelClose = False
            Me.Close()
        Else
            Me.DialogResult = DialogResult.None
            gCancelClose = True
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        gCancelClose = False
        Me.Close()
    End Sub

    Private Sub frmSpendDestinations_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Only card mode blocks closing. The flag is reset each time, so the next close attempt
        ' goes through.
        If gCardMode Then
            If gCancelClose Then e.Cancel = True
            gCancelClose = False
        End If
    End Sub

    Private Sub dbSpendDestination_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbSpendDestination.BeforeInsertRow
        GenerateNewCode(Row)
        ' A value of -1 is non-zero, so the row matches the "IsSpendDestination <> 0" filter used
        ' when generating card-mode codes.
        Row.Item("IsSpendDestination") = -1
    End Sub

    Private Sub dbSpendDestination_BeforeDeleteRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbSpendDestination.BeforeDeleteRow
        ' Answering No cancels the delete; any other answer lets it proceed.
        If MsgBoxEx("هل تريد بالتأكيد حذف هذه الجهة؟", "Do you want to delete this spend destination", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) = MsgBoxResult.No Then
            Cancel = True
        End If
    End Sub

    Protected Overrides ReadOnly Property FormType() As FormEnum
        Get
            Return FormEnum.SpendDestination
        End Get
    End Property

    ''' <summary>
    ''' Hands this form's binder to the base form as its master binder.
    ''' </summary>
    Protected Overrides ReadOnly Property MasterDataBinder() As DataBinder
        Get
            Return dbSpendDestination
        End Get
    End Property

End Class
