' Base form that applies per-user rights. Derived forms supply the form type and the master
' binder. Loading copies the add, delete and update rights into that binder, and showing is
' refused without the Show right. A form whose user cannot add and whose loaded data has no rows
' closes during load.
Option Explicit On
Option Strict On

Imports System
Imports System.Reflection
Imports SharedLibrary
Imports SharedLibrary.DataBinder
Imports SharedLibrary.mdlSharedId
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared

Public Class MRForm
    Inherits eForm
    '================================================================

    Private gShouldNotOpen As Boolean

    ''' <summary>
    ''' Derived forms must override this, because the base getter throws at run time and returns
    ''' Nothing in the designer.
    ''' </summary>
    Protected Overridable ReadOnly Property MasterDataBinder() As DataBinder
        Get
            If Not SLConstants.DesignTime Then
                Throw New Exception("Execution should never reach this line")
            End If
        End Get
    End Property

    Protected Overridable ReadOnly Property FormType() As FormEnum
        Get
            If Not SLConstants.DesignTime Then
                Throw New Exception("Execution should never reach this line")
            End If
        End Get
    End Property

    Private Sub ApplyPermissions()
        If MRConstants.IsAdmin Then
            Exit Sub
        End If

        Dim lDataRow As System.Data.DataRow = _
                DLookUpRow("SELECT DeleteAllowed, AdditionAllowed, UpdateAllowed" & _
               " FROM RCON0PRV WHERE RCON0USR_ID = " & _
                PrepareValue(GetCurrentUserID) & _
                " AND Form = " & PrepareValue(CInt(FormType)))

        ' Without a row the binder keeps its flags, and the assertion expects this to happen only
        ' in the designer.
        If lDataRow Is Nothing Then
            Debug.Assert(SLConstants.DesignTime)
            Exit Sub
        End If

        With MasterDataBinder
            .IsAdditionAllowed = CBool(lDataRow("AdditionAllowed"))
            .IsDeletingAllowed = CBool(lDataRow("DeleteAllowed"))
            .IsUpdatingAllowed = CBool(lDataRow("UpdateAllowed"))
        End With

        lDataRow.Table.Dispose()
    End Sub
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Rights are set before the base load runs. Administrators skip the RCON0PRV lookup and
        ' keep the binder's own flags.
        ApplyPermissions()

        MyBase.OnLoad(e)

        ' VB reads this as ((Not add-allowed) And loaded) AndAlso zero rows, so the form closes
        ' only when all three hold.
        If (Not MasterDataBinder.IsAdditionAllowed() And MasterDataBinder.DataLoaded() AndAlso MasterDataBinder.DataTable.Rows.Count = 0) Then
            gShouldNotOpen = True
            MsgBoxEx("المستخدم الحالي لا يملك السماحية لإضافة بيانات, ولا توجد بيانات مدخلة, لذا لن تفتح النافذة", "The current user doesn't have the permission to add data, The form have No data, the form will not be open", MsgBoxStyle.Critical)
            GetType(Control).InvokeMember("SetState", BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.InvokeMethod, Nothing, Me, New Object() {262144, False})
            Me.Close()
            Exit Sub
        End If

    End Sub

    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        ' Only showing is checked. A refused form returns without the base call and stays hidden,
        ' while hiding always goes through. Exceptions from the base call are discarded.
        If value AndAlso Not IsActionAllowed(FormType, ActionEnum.Show) Then
            MsgBoxEx("المستخدم الحالي لا يملك السماحية لفتح النافذة", "The current user doesn't have the permission to open the form", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Try
            MyBase.SetVisibleCore(value)
        Catch
        End Try
    End Sub

End Class
