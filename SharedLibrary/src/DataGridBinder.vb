' Binds an eDataGrid to a table loaded through an OleDb data adapter, and sits as a child control
' inside that grid. InitializeControl drives the setup. It builds an empty DataTable with its
' schema from the select statement, then builds an adapter whose insert, update and delete
' commands come from an OleDbCommandBuilder and are rewritten to find rows by an ID column. It
' then may fill the table and hands it to the grid. Detail rows for a master record load through
' LoadData with a key value, and edits go back to the database through CommitChanges. The grid's
' before-row events record the last operation so that a database error raised by the commit can be
' reported with it.
Imports System.Data
Imports OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel


<ToolboxItem(False)> _
Public Class DataGridBinder


    ''' <summary>
    ''' Created by ManageGeneratingDataTables and replaced on each call, so any earlier reference to
    ''' the table or its view goes stale.
    ''' </summary>
    Private gDataTable As DataTable
    Private gDataView As DataView

    ''' <summary>
    ''' Full statement used for the schema lookup and as the adapter's select text, while the write
    ''' commands come from the basic statement when one is set.
    ''' </summary>
    Private gSelectStatment As String
    Private gOleDataAdapter As OleDbDataAdapter
    Private gSqlDataAdapter As SqlDataAdapter
    Private gSqlConnection As SqlConnection = SharedLibrarySharedComponents.SharedLibraryResourcesManager.SqlMainConnection
    Private gOleConnection As OleDb.OleDbConnection = SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection
    Private gWhereClause As String
    Private gDataEntry As Boolean
    Private gMasterDataBinder As DataBinder
    Private gForiegnKeyName As String
    ''' <summary>
    ''' Starts at -2, a value no grid row index takes.
    ''' </summary>
    Private gPreviousDataGridRowIndex As Integer = -2

    ''' <summary>
    ''' Set from Parent in the ParentChanged handler, so the BeforeDeleteRow, BeforeUpdateRow and
    ''' BeforeInsertRow handlers follow whichever grid holds this control.
    ''' </summary>
    Private WithEvents gParentDataGrid As eDataGrid

    ''' <summary>
    ''' Written by the grid's before-row handlers and read only when a data exception is reported,
    ''' so it names the last operation the grid started.
    ''' </summary>
    Private gLastDataOperation As SharedLibraryData.DataOperationsEnum
    Private gReadOnly As Boolean
    Private gAutoFill As Boolean = True
    Private gBasicSelectStatment As String

    <NotifyParentProperty(True), DefaultValue(GetType(Object), "")> _
    Public Property SelectStatment() As String
        Get
            Return gSelectStatment
        End Get
        Set(ByVal value As String)
            ' The field is stored first because SetSelectStatment reads it; before an adapter
            ' exists the value is only kept for GenerateOleDataAdapter.
            gSelectStatment = value
            SetSelectStatment()
        End Set
    End Property

    Private Sub SetSelectStatment()
        Try
            If Not (IsNothing(gOleDataAdapter)) Then
                ' Only the select text changes; the insert, update and delete commands built
                ' earlier stay as they are.
                gOleDataAdapter.SelectCommand.CommandText = gSelectStatment
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    <Browsable(False)> _
    Public Property ParentDataGrid() As eDataGrid
        Get
            Return gParentDataGrid
        End Get
        Set(ByVal value As eDataGrid)
            gParentDataGrid = value
        End Set
    End Property

    <DefaultValue(GetType(Object), "")> _
    Public Property MasterDataBinder() As DataBinder
        Get
            Return gMasterDataBinder
        End Get
        Set(ByVal value As DataBinder)
            ' Called before the field is overwritten so that the old binder is still available to
            ' it.
            SharedLibraryShared.ManageControlRegisteration(Me, gMasterDataBinder, value)
            gMasterDataBinder = value
        End Set
    End Property

    <DefaultValue(GetType(Object), "")> _
    Public Property ForiegnKeyName() As String
        Get
            Return gForiegnKeyName
        End Get
        Set(ByVal value As String)
            gForiegnKeyName = value
        End Set
    End Property


    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DataTable() As DataTable
        Get
            Return gDataTable
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DataView() As DataView
        Get
            Return gDataView
        End Get
    End Property

    ''' <summary>
    ''' InitializeControl raises BeforeLoadData and AfterLoadData around the parameterless LoadData,
    ''' while LoadData with a key value raises them itself.
    ''' </summary>
    Public Event BeforeLoadData(ByVal sender As Object)
    Public Event AfterLoadData(ByVal sender As Object)
    Public Event DataExceptionOccured(ByVal DataException As Exception, ByVal DataOperation As SharedLibraryData.DataOperationsEnum, ByRef ShowDefaultMessage As Boolean)
    Public Event BeforeInitialize(ByVal sender As Object)
    Public Event AfterInitialize(ByVal sender As Object)

    <DefaultValue(False)> _
    Public Property [ReadOnly]() As Boolean
        Get
            Return gReadOnly
        End Get
        Set(ByVal value As Boolean)
            gReadOnly = value
        End Set
    End Property

    <DefaultValue(GetType(Object), "")> _
    Public Property BasicSelectStatment() As String
        Get
            Return gBasicSelectStatment
        End Get
        Set(ByVal value As String)
            gBasicSelectStatment = value
        End Set
    End Property

    <DefaultValue(False)> _
    Public Property DataEntry() As Boolean
        Get
            Return gDataEntry
        End Get
        Set(ByVal value As Boolean)
            gDataEntry = value
        End Set
    End Property

    <DefaultValue(True)> _
    Public Property AutoFill() As Boolean
        Get
            Return gAutoFill
        End Get
        Set(ByVal value As Boolean)
            gAutoFill = value
        End Set
    End Property

    ''' <summary>
    ''' The order matters: the adapter and the schema lookup both need the table and statements in
    ''' place, and the grid receives the table only after any fill and AfterInitialize. The fill
    ''' happens only when AutoFill is on, the grid has no DataBinder of its own and DataEntry is
    ''' off. A missing parent grid throws here and is reported by ErrorMessage.
    ''' </summary>
    Public Sub InitializeControl()
        Try
            RaiseEvent BeforeInitialize(Me)
            ManageGeneratingDataTables()
            ManageGeneratingDataAdapters()
            SharedLibraryData.ClearTableConstraints(gDataTable)
            If gAutoFill And IsNothing(gParentDataGrid.DataBinder) And Not gDataEntry Then
                RaiseEvent BeforeLoadData(Me)
                LoadData()
                RaiseEvent AfterLoadData(Me)
            End If
            RaiseEvent AfterInitialize(Me)
            ' This runs after the fill, so RefreshParentGridRows during the first load usually
            ' finds no data source yet and skips its refresh.
            gParentDataGrid.SetDataSource(gDataTable)
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Moves this control into the parent grid's own controls at its top-left corner, hidden while
    ''' it is moved; it does nothing when no grid is set.
    ''' </summary>
    Private Sub ManageAddingToDataGrid()
        Try
            If IsNothing(gParentDataGrid) Then
                Exit Sub
            End If
            Me.Hide()
            gParentDataGrid.Controls.Add(Me)
            Me.Location = New Point(0, 0)
            Me.Show()
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub


    Public Sub ManageGeneratingDataTables()
        Try
            Dim sSelectStatment As String = GetBasicSelectStatment()
            ' The table is named after the basic statement when one is set; otherwise it is named
            ' after the full statement.
            Dim sTableName As String = SharedLibraryData.GetTableName(sSelectStatment)
            gDataTable = New DataTable(sTableName)
            gDataView = gDataTable.DefaultView

            PrepareGeneratedDataTable()
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub PrepareGeneratedDataTable()
        Try
            ' Reads the columns of the full select statement over the OleDb connection into the
            ' new empty table.
            SharedLibraryData.DlookupSchema(gOleConnection, gDataTable, gSelectStatment)
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    Private Function GetBasicSelectStatment() As String
        ' In Visual Basic a Nothing string equals "", so an unset basic statement also falls back
        ' to the full one.
        If gBasicSelectStatment <> "" Then
            Return gBasicSelectStatment
        Else
            Return gSelectStatment
        End If
    End Function

    Public Sub ManageGeneratingDataAdapters()
        Try
            GenerateOleDataAdapter()
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The command builder derives the write commands from the adapter's select text, which at that
    ''' point is the basic statement. The select text is switched to the full statement only at the
    ''' end, so reads use the full statement and writes use the columns of the basic one. When
    ''' ReadOnly is set, no write commands are built.
    ''' </summary>
    Public Sub GenerateOleDataAdapter()
        Try
            Dim sBasicSelectStatment As String = GetBasicSelectStatment()
            Dim sPrimaryKeyColumn As String
            ' Every rewritten update and delete command finds its row by this column name.
            sPrimaryKeyColumn = "ID"
            If gWhereClause <> "" Then
                gSelectStatment = SharedLibraryData.UpdateSqlClause(gSelectStatment, gWhereClause, SharedLibraryData.SqlClauseEnum.scWhere)
            End If
            gOleDataAdapter = New OleDbDataAdapter(sBasicSelectStatment, gOleConnection)
            If Not gReadOnly Then
                Dim oOleCommandBuilder As OleDbCommandBuilder = New OleDbCommandBuilder(gOleDataAdapter)


                Dim oOleInsertCommand As New OleDbCommand()
                Dim oOleUpdateCommand As New OleDbCommand()
                Dim oOleDeleteCommand As New OleDbCommand()
                ' Each builder command is copied into a new command, so the later edits apply to
                ' commands the adapter owns rather than to the builder's, which is disposed below.
                AssignOleDataCommand(oOleInsertCommand, oOleCommandBuilder.GetInsertCommand)
                AssignOleDataCommand(oOleUpdateCommand, oOleCommandBuilder.GetUpdateCommand)
                AssignOleDataCommand(oOleDeleteCommand, oOleCommandBuilder.GetDeleteCommand)

                RepairOleUpdateCommand(oOleUpdateCommand, sPrimaryKeyColumn)
                RepairOleDeleteCommand(oOleDeleteCommand, sPrimaryKeyColumn)

                gOleDataAdapter.InsertCommand = oOleInsertCommand
                gOleDataAdapter.UpdateCommand = oOleUpdateCommand
                gOleDataAdapter.DeleteCommand = oOleDeleteCommand

                oOleCommandBuilder.Dispose()
                oOleCommandBuilder = Nothing
            End If
            gOleDataAdapter.SelectCommand.CommandText = gSelectStatment
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the connection and command text and rebuilds each parameter with every property of
    ''' its source, including name, type, size, direction, source column, version and value. Any
    ''' parameters already on the destination are cleared first.
    ''' </summary>
    Private Sub AssignOleDataCommand(ByVal pDestOleCommand As OleDbCommand, ByVal pSourceOleCommand As OleDbCommand)
        Dim iPar As Integer
        Dim iLastParameter As Integer = pSourceOleCommand.Parameters.Count - 1
        Dim oNewParameter As OleDb.OleDbParameter
        Dim oSourceParameter As OleDb.OleDbParameter
        With pDestOleCommand
            .Connection = pSourceOleCommand.Connection
            .CommandText = pSourceOleCommand.CommandText
            .Parameters.Clear()
            For iPar = 0 To iLastParameter Step 1
                oSourceParameter = pSourceOleCommand.Parameters.Item(iPar)
                oNewParameter = New OleDbParameter(oSourceParameter.ParameterName, oSourceParameter.OleDbType, oSourceParameter.Size, oSourceParameter.Direction, oSourceParameter.IsNullable, oSourceParameter.Precision, oSourceParameter.Scale, oSourceParameter.SourceColumn, oSourceParameter.SourceVersion, oSourceParameter.Value)
                .Parameters.Add(oNewParameter)
            Next
        End With
    End Sub


    ''' <summary>
    ''' Cuts the builder's delete text at the first "WHERE " (case-insensitive) and appends a test
    ''' on the key alone. Example: "DELETE FROM T WHERE ((ID = ?) AND (Name = ?))" becomes "DELETE
    ''' FROM T  WHERE (ID = ?)".
    ''' </summary>
    Private Sub RepairOleDeleteCommand(ByVal pOleDeleteCommand As OleDbCommand, ByVal pPrimaryKeyColumn As String)
        Dim i As Integer
        Try
            Dim sCommandText As String = pOleDeleteCommand.CommandText
            Dim count As Integer = pOleDeleteCommand.Parameters.Count
            Dim iIndex As Integer = InStr(sCommandText, "WHERE ", CompareMethod.Text)
            sCommandText = Mid(sCommandText, 1, iIndex - 1) & " WHERE (" & pPrimaryKeyColumn & " = ?)"
            pOleDeleteCommand.CommandText = sCommandText
            ' Only parameters whose source column is the key stay, matching the single ? left in
            ' the text. The index advances only when nothing is removed, because RemoveAt moves
            ' the next parameter into the same slot.
            Do While (i < count)
                If (pOleDeleteCommand.Parameters.Item(i).SourceColumn <> pPrimaryKeyColumn) Then
                    pOleDeleteCommand.Parameters.RemoveAt(i)
                    count -= 1
                Else
                    i += 1
                End If
            Loop
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Drops the key from the SET list, whether it comes later in the list (", ID = ?") or first ("
    ''' ID = ? ,"), so the key itself is never written. The WHERE part is then replaced with a test
    ''' on the key alone.
    ''' </summary>
    Private Sub RepairOleUpdateCommand(ByVal pOleUpdateCommand As OleDbCommand, ByVal pPrimaryKeyColumn As String)
        Dim i As Integer
        Try
            Dim oParameter As OleDb.OleDbParameter
            Dim count As Integer
            Dim sCommandText As String = pOleUpdateCommand.CommandText
            count = pOleUpdateCommand.Parameters.Count
            sCommandText = Replace(sCommandText, ", " & pPrimaryKeyColumn & " = ?", "", 1, -1, CompareMethod.Text)
            sCommandText = Replace(sCommandText, " " & pPrimaryKeyColumn & " = ? ,", "", 1, -1, CompareMethod.Text)
            Dim iIndex As Integer = InStr(sCommandText, "WHERE ", CompareMethod.Text)
            sCommandText = Mid(sCommandText, 1, iIndex - 1) & " WHERE (" & pPrimaryKeyColumn & " = ?)"
            pOleUpdateCommand.CommandText = sCommandText
            ' OleDb ? placeholders are matched by position, so the remaining parameters must line
            ' up with the new text. The Current values of non-key columns stay for the SET list
            ' and the Original value of the key stays for the WHERE. Key Current values and
            ' non-key Original values are removed.
            Do While (i < count)
                oParameter = pOleUpdateCommand.Parameters.Item(i)
                If (oParameter.SourceColumn = pPrimaryKeyColumn AndAlso oParameter.SourceVersion = DataRowVersion.Current) OrElse (oParameter.SourceColumn <> pPrimaryKeyColumn AndAlso oParameter.SourceVersion = DataRowVersion.Original) Then
                    pOleUpdateCommand.Parameters.Remove(oParameter)
                    count -= 1
                Else
                    i += 1
                End If
            Loop
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Collects the parameters whose source column equals the given key name, in collection order;
    ''' an empty collection means none matched.
    ''' </summary>
    Private Function GetSqlKeyParameters(ByVal pParamaters As SqlClient.SqlParameterCollection, ByVal pPrimaryKeyColumn As String) As Collection
        Try
            Dim oKeyParametersCollection As New Collection
            Dim oSqlParameter As SqlParameter
            For Each oSqlParameter In pParamaters
                If oSqlParameter.SourceColumn = pPrimaryKeyColumn Then
                    oKeyParametersCollection.Add(oSqlParameter)
                End If
            Next
            Return oKeyParametersCollection
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Loads the detail rows for one master key. The condition on the foreign key column goes into
    ''' the select text already on the adapter, so the text changes with every call. The table is
    ''' cleared before the fill, so rows of the previous master do not stay. On an error it is
    ''' reported and the function returns False, the Boolean default.
    ''' </summary>
    Public Function LoadData(ByVal pPrimaryKeyValue As Object) As Boolean
        Try
            RaiseEvent BeforeLoadData(Me)
            Dim sCondition As String = SharedLibraryData.AssembleCondition(gForiegnKeyName, pPrimaryKeyValue, SharedLibraryData.ComparisonOperatorEnum.EqualTo, SharedLibraryData.WildcardsEnum.None, SharedLibraryData.DataTypeConvertionEnum.tcNone, SharedLibraryData.ConditionTargetEnum.ctMDB, SharedLibraryShared.DataTypeEnum.None)
            gOleDataAdapter.SelectCommand.CommandText = SharedLibraryData.UpdateSqlClause(gOleDataAdapter.SelectCommand.CommandText, sCondition, SharedLibraryData.SqlClauseEnum.scWhere)
            gDataTable.Clear()
            gOleDataAdapter.Fill(gDataTable)
            RefreshParentGridRows()
            RaiseEvent AfterLoadData(Me)
            Return True
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function


    Public Function SetRelationRequirements(ByVal pPrimaryKeyValue As Object) As Boolean
        Try
            ' New rows added through the grid then take the master's key in the foreign key column
            ' without user input.
            gDataTable.Columns(gForiegnKeyName).DefaultValue = pPrimaryKeyValue
            Return True
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Public Function DeleteData() As Boolean
        Try
            Dim iRow As Integer
            ' Runs backwards because deleting a row that was added and never saved removes it from
            ' Rows, which would shift the indexes of the rows after it.
            For iRow = gDataTable.Rows.Count - 1 To 0 Step -1
                gDataTable.Rows(iRow).Delete()
            Next
            Return True
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing on success and the caught exception on failure, so callers test the result
    ''' rather than catch. The wait cursor is reset in Finally on both paths.
    ''' </summary>
    Public Function CommitChanges() As Exception
        Try
            ParentDataGrid.Cursor = Cursors.WaitCursor
            gOleDataAdapter.Update(gDataTable)
            CommitChanges = Nothing
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
            Call DataExceptionOccuredEventRaiser(ex)
            CommitChanges = ex
        Finally
            ParentDataGrid.Cursor = Cursors.Default
        End Try
    End Function

    Public Function LoadData() As Boolean
        Try
            ' Fill adds to whatever rows the table already holds and does not clear it first.
            gOleDataAdapter.Fill(gDataTable)
            RefreshParentGridRows()
            Return True
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Mono's grid keeps its own list of rows and is not told of the rows a Fill adds while the
    ''' table is in load mode (eDataGrid.SetDataSource); refreshing its list makes it read them.
    ''' </summary>
    Private Sub RefreshParentGridRows()
        ' Returns when nothing is bound yet, as happens during the first load in
        ' InitializeControl.
        If gParentDataGrid Is Nothing OrElse gParentDataGrid.DataSource Is Nothing OrElse gParentDataGrid.BindingContext Is Nothing Then Return
        ' Mono's grid refuses to move to a row before it has a window (e.g. on a hidden tab page) and
        ' then keeps its old rows; reading Handle creates the window.
        If Not gParentDataGrid.IsHandleCreated Then Dim lHandle As IntPtr = gParentDataGrid.Handle
        CType(gParentDataGrid.BindingContext(gParentDataGrid.DataSource, gParentDataGrid.DataMember), CurrencyManager).Refresh()
        ' Mono's grid moves to the first row while the Fill still runs, before it knows the rows; the
        ' move fails inside it and leaves its guard set, so it refused every later move (a click, the
        ' arrow keys) and only the first row could be chosen. The guard is cleared.
        Dim lGuard As Reflection.FieldInfo = GetType(DataGrid).GetField("setting_current_cell", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' The field is looked up by name and may be absent on other runtimes, so the value is set
        ' only when it was found.
        If lGuard IsNot Nothing Then lGuard.SetValue(gParentDataGrid, False)
    End Sub

    Private Sub DataExceptionOccuredEventRaiser(ByVal pException As Exception)
        Dim bDefaultMessage As Boolean
        Try
            ' Only OleDb and SQL Server errors raise the event; other exceptions are only shown by
            ' ErrorMessage in CommitChanges.
            If TypeOf (pException) Is OleDbException Or TypeOf (pException) Is SqlException Then
                ' Handlers get the operation the grid last started and a ShowDefaultMessage flag
                ' that starts as False.
                RaiseEvent DataExceptionOccured(pException, gLastDataOperation, bDefaultMessage)
            End If
        Catch ex As Exception
            SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub DataGridBinder_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        gParentDataGrid = Me.Parent
    End Sub

    Private Sub gParentDataGrid_BeforeDeleteRow(ByVal sender As Object, ByRef e As SharedLibraryData.BeforeDeleteRowEventArgs) Handles gParentDataGrid.BeforeDeleteRow
        gLastDataOperation = SharedLibraryData.DataOperationsEnum.Delete
    End Sub

    Private Sub gParentDataGrid_BeforeUpdateRow(ByVal sender As Object, ByRef e As SharedLibraryData.BeforeUpdateRowEventArgs) Handles gParentDataGrid.BeforeUpdateRow
        gLastDataOperation = SharedLibraryData.DataOperationsEnum.Update
    End Sub

    Private Sub gParentDataGrid_BeforeInsertRow(ByVal sender As Object, ByVal e As SharedLibraryData.BeforeInsertRowEventArgs) Handles gParentDataGrid.BeforeInsertRow
        gLastDataOperation = SharedLibraryData.DataOperationsEnum.Insert
    End Sub

End Class
