' Edits the document records of one document type and turns the current record into a file built
' from that type's RTF template. The constructor reads the type's caption columns into an
' in-memory two-column table that backs the extra-fields grid. dbMain's Current event copies the
' record's fieldvalueN columns into that table, and BeforeCommit validates the entries and copies
' the table back. CreateDocument requires a saved record, loads the template, has
' AssignParameterValues replace each placeholder, saves the result into the type's folder, then
' stores the path and commits. Two flags keep programmatic loads from marking the record dirty.
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared

Public Class frmDocuments
    Inherits SharedLibrary.eForm

    ''' <summary>
    ''' Holds the type's NameA column; it is used as the window title and as the first part of each
    ''' generated file name.
    ''' </summary>
    Private gDocumentTypeName As String

    Private Const cFieldCaptionColumnName As String = "FieldCaption"
    ''' <summary>
    ''' Compared against lower-cased column names, so matching is case-insensitive. For example,
    ''' "FieldCaption3" matches.
    ''' </summary>
    Public Const cFieldCaptionColumnNameBase As String = "fieldcaption"
    Private Const cFieldValueColumnName As String = "FieldValue"
    ''' <summary>
    ''' The record columns are this prefix plus a 1-based index, so the third grid row maps to
    ''' "fieldvalue3".
    ''' </summary>
    Private Const cFieldValueColumnNameBase As String = "fieldvalue"
    Public Const cFieldsCount As Integer = 10


    Private gDocumentTypeID As Guid
    Private gAdditionalFieldDataTable As DataTable
    ''' <summary>
    ''' Set while dbMain_Current pushes stored IDs into the building and contract pickers, so their
    ''' change events do not mark the record dirty.
    ''' </summary>
    Private gChangedInternally As Boolean


    ''' <summary>
    ''' Filled by AssignParameterValues and read afterwards by CreateDocument to build the output
    ''' file name.
    ''' </summary>
    Private gAgentName As String


    Public Sub New(ByVal pDocumentTypeID As Guid)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        gDocumentTypeID = pDocumentTypeID
        ' The type ID is fixed for the life of the form; every later query and new record uses it.
        gDocumentTypeName = SharedLibraryData.DLookUp("SELECT NameA FROM RCON0DTP WHERE ID = " & SharedLibraryData.PrepareValue(gDocumentTypeID))
        ' The title is kept in Caption, which eForm writes back into Text when the direction changes.
        Me.Caption = New DualStrings(gDocumentTypeName)

        ' Must run before the grid is bound below, because it creates gAdditionalFieldDataTable.
        PrepairAdditionalFieldsTable()

        ' Limits dbMain to records of this document type. dbMain_BeforeInsertRow stamps the same
        ' ID on new rows so they stay within this filter.
        Me.dbMain.SelectStatment = "SELECT * FROM RDAT0DCT WHERE RCON0DTP_ID = " & SharedLibraryData.PrepareValue(gDocumentTypeID)

        Me.dbMain.InitializeControl()

        Dim ts As DataGridTableStyle
        ts = New DataGridTableStyle
        With ts
            .BackColor = Me.dgAdditionalFieldValues.BackColor
            .AlternatingBackColor = Me.dgAdditionalFieldValues.AlternatingBackColor
        End With

        Dim dgFieldCaptionColumn As DataGridTextBoxColumn
        dgFieldCaptionColumn = New DataGridTextBoxColumn
        With dgFieldCaptionColumn
            ' MappingName must equal the in-memory table's column name, or the grid will not use
            ' this style.
            .MappingName = cFieldCaptionColumnName
            .HeaderText = "الاسم"
            .Width = 120
            ' Captions come from the document type and are not edited per record.
            .ReadOnly = True
        End With

        Dim dgFieldValueColumn As DataGridTextBoxColumn
        dgFieldValueColumn = New DataGridTextBoxColumn
        With dgFieldValueColumn
            .MappingName = cFieldValueColumnName
            .HeaderText = "القيمة"
            .Width = 150
            ' Shows unfilled values as blank cells instead of the grid's default null text.
            .NullText = ""
        End With

        ts.GridColumnStyles.Add(dgFieldCaptionColumn)
        ts.GridColumnStyles.Add(dgFieldValueColumn)

        Me.dgAdditionalFieldValues.DataSource = gAdditionalFieldDataTable.DefaultView
        Me.dgAdditionalFieldValues.TableStyles.Clear()
        Me.dgAdditionalFieldValues.TableStyles.Add(ts)
    End Sub

    Private Sub PrepairAdditionalFieldsTable()
        gAdditionalFieldDataTable = New DataTable

        gAdditionalFieldDataTable.Columns.Add(cFieldCaptionColumnName, GetType(System.String))
        gAdditionalFieldDataTable.Columns.Add(cFieldValueColumnName, GetType(System.String))

        ' Reads the whole type row so that each caption column can be found by its name prefix.
        Dim row As DataRow = SharedLibraryData.DLookUpRow("SELECT * FROM RCON0DTP WHERE ID = " & SharedLibraryData.PrepareValue(gDocumentTypeID))
        Dim column As DataColumn
        ' Columns are scanned in table order, and each caption found becomes the next grid row. A
        ' row's position later selects its fieldvalueN column, so the Nth non-null caption is
        ' paired with fieldvalueN.
        For Each column In row.Table.Columns
            If column.ColumnName.ToLower.StartsWith(cFieldCaptionColumnNameBase) Then
                ' The first caption column that holds DBNull ends the scan, and any later captions
                ' are ignored. For example, if the second caption is null, only the first field is
                ' shown.
                If row.Item(column) Is DBNull.Value Then
                    Exit For
                Else
                    gAdditionalFieldDataTable.Rows.Add(New Object() {row.Item(column), Nothing})
                End If
            End If
        Next
        ' The grid rows are fixed to the captions; users may only edit values.
        gAdditionalFieldDataTable.DefaultView.AllowDelete = False
        gAdditionalFieldDataTable.DefaultView.AllowNew = False

        AddHandler gAdditionalFieldDataTable.ColumnChanged, AddressOf Me.OnAdditionalFieldsDataTableColumnChanged

    End Sub

    ''' <summary>
    ''' Set while LoadAdditionalFieldsTable fills the values, so that only user edits dirty the
    ''' record.
    ''' </summary>
    Private gDataTableChangedInternally As Boolean

    Private Sub OnAdditionalFieldsDataTableColumnChanged(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        If Not gDataTableChangedInternally Then Me.dbMain.SetDirty(True)
    End Sub

    Private Sub LoadAdditionalFieldsTable()
        Dim currentRow As DataRow
        ' Reads from the record dbMain currently shows; this is called from the Current event.
        currentRow = Me.dbMain.CurrentRowView.Row

        Try
            gDataTableChangedInternally = True

            Dim index As Integer
            Dim row As DataRow
            For Each row In gAdditionalFieldDataTable.Rows
                ' The index is incremented before use, so the first grid row reads fieldvalue1.
                index = index + 1
                row(cFieldValueColumnName) = currentRow(cFieldValueColumnNameBase & CStr(index))
            Next
        Finally
            ' The Finally block clears the flag even if a fieldvalueN column is missing and the
            ' assignment throws, so later edits still set the dirty flag.
            gDataTableChangedInternally = False
        End Try

    End Sub

    Private Sub dbMain_Current(ByVal CurrentRow As System.Data.DataRowView) Handles dbMain.Current
        ' Grid values are refreshed first, then the pickers are loaded under gChangedInternally.
        LoadAdditionalFieldsTable()

        Try
            gChangedInternally = True
            Me.rbBuilding.BuildingID = CObj(SharedLibraryData.nz(Me.dbMain.CurrentRowView("RCON0BLD_ID")))

            Me.rbContract.ContractID = CObj(SharedLibraryData.nz(Me.dbMain.CurrentRowView("RDAT0CNT_ID")))
        Finally
            gChangedInternally = False
        End Try

        ' A record that has a building ID is shown in agent mode; otherwise contract mode is used.
        ' Setting this fires the radio handlers, which enable the matching controls and empty the
        ' unused picker.
        Me.rdoSpecifyAgent.Checked = Not SharedLibraryData.IsVoid(Me.dbMain.CurrentRowView("RCON0BLD_ID"))
    End Sub

    Private Sub dbMain_BeforeCommit(ByRef Cancel As Boolean) Handles dbMain.BeforeCommit
        ' A delete needs neither the checks nor the grid values.
        If Me.dbMain.LastDataOperation = SharedLibraryData.DataOperationsEnum.Delete Then Exit Sub
        ' Setting Cancel stops dbMain from committing, and the user stays on the field that was
        ' flagged.
        If Not ValidateEntries() Then
            Cancel = True
            Exit Sub
        End If
        ' Runs only after validation passes, so grid edits reach the record columns just before
        ' they are saved.
        SaveFieldCaptionTable()
    End Sub

    Private Function ValidateEntries() As Boolean
        ' Agent mode needs both a building and an agent. Contract mode needs only a contract,
        ' because the agent and building are read from the contract row.
        If Me.rdoSpecifyAgent.Checked Then
            If Me.rbBuilding.Text = Nothing Then
                MsgBoxEx("الرجاء تحديد العقار", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
                Me.rbBuilding.Focus()
                Return False
            End If

            If Me.cboAgent.SelectedIndex = -1 Then
                MsgBoxEx("الرجاء تحديد العميل", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
                Me.cboAgent.Focus()
                Return False
            End If
        Else
            If Me.rbContract.Text = Nothing Then
                MsgBoxEx("الرجاء تحديد العقد", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
                Me.rbContract.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Public Sub SaveFieldCaptionTable()
        Dim currentRow As DataRow
        currentRow = Me.dbMain.CurrentRowView.Row

        Dim index As Integer
        ' All ten value columns are cleared first, so a column with no grid row ends up as DBNull
        ' rather than keeping an old value.
        For index = 1 To 10
            currentRow(cFieldValueColumnNameBase & CStr(index)) = DBNull.Value
        Next

        index = 0
        Dim row As DataRow
        For Each row In gAdditionalFieldDataTable.Rows
            index = index + 1
            ' Same positional mapping as LoadAdditionalFieldsTable: the Nth grid row is written to
            ' fieldvalueN.
            currentRow(cFieldValueColumnNameBase & CStr(index)) = row(cFieldValueColumnName)
        Next
    End Sub

    Private Sub dbMain_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbMain.BeforeInsertRow
        ' New records get this form's type ID so they match dbMain's filter.
        Row("RCON0DTP_ID") = gDocumentTypeID
        Me.cboAgent.SelectedIndex = -1
    End Sub

    Private Sub btnBuildContractFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuildContractFile.Click
        CreateDocument()

    End Sub

    Private Sub CreateDocument()
        ' The document is built from the stored record and ends with a commit, so unsaved edits
        ' must be saved first.
        If Me.dbMain.IsDirty Then
            MsgBoxEx("الرجاء حفظ الوثيقة أولاً", "Please save the document first", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim documentType As DataRow
        documentType = SharedLibraryData.DLookUpRow("SELECT TemplateFileName, Path FROM RCON0DTP WHERE ID = " & SharedLibraryData.PrepareValue(gDocumentTypeID))

        ' TemplateFileName is used as a full path, and Path is the folder where generated files
        ' are written.
        If Not IO.File.Exists(CStr(documentType("TemplateFileName"))) Then
            MsgBoxEx("ملف قالب الوثيقة" & vbCrLf & vbCrLf & CStr(documentType("TemplateFileName")) & "غير موجود", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If Not IO.Directory.Exists(CStr(documentType("Path"))) Then
            MsgBoxEx("مسار تخزين الوثيقة" & vbCrLf & vbCrLf & CStr(documentType("Path")) & vbCrLf & vbCrLf & "غير موجود", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Try
            ' The template is loaded into a RichTextBox that is used as a working buffer;
            ' placeholders are replaced there, not in the template file.
            Me.rtbTemplateFile.LoadFile(CStr(documentType("TemplateFileName")))
        Catch ex As IO.IOException
            ' An IOException whose message contains "process" is reported as the file being open
            ' elsewhere; other IO failures get a generic message and the method stops.
            If ex.Message.IndexOf("process") <> -1 Then
                MsgBoxEx(SwitchStrings("الملف", "File:") & vbCrLf & CStr(documentType("TemplateFileName")) & vbCrLf & SwitchStrings("مفتوح حالياً, أغلق الملف أولاً", "is currenly open, please close it"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
            Else
                MsgBoxEx("لا يمكن إنشاء الملف", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical)
            End If
            Exit Sub
        End Try

        ' This must run before the file name is built, because it sets gAgentName.
        AssignParameterValues()

        Dim fileName As String
        ' For example, a type named Lease and an agent named Ali produce
        ' RepairFileName("Lease_Ali.rtf"), which is then placed in the type's folder.
        fileName = RepairFileName(gDocumentTypeName & "_" & gAgentName & ".rtf")
        fileName = IO.Path.Combine(CStr(documentType("Path")), fileName)

        If IO.File.Exists(fileName) Then
            ' Choosing Cancel leaves the existing file unchanged and nothing is committed.
            If MsgBoxEx(SwitchStrings("الملف", "File:") & vbCrLf & fileName & vbCrLf & SwitchStrings("موجود مسبقاً, هل تريد استبداله؟", "is already exists, Do you want to replace it?"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKCancel) = MsgBoxResult.Cancel Then Exit Sub
        End If

        Try
            Me.rtbTemplateFile.SaveFile(fileName)
        Catch ex As IO.IOException
            If ex.Message.IndexOf("process") <> -1 Then
                MsgBoxEx(SwitchStrings("الملف", "File:") & vbCrLf & fileName & vbCrLf & SwitchStrings("مفتوح حالياً, أغلق الملف أولاً", "is currenly open, please close it"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
            Else
                MsgBoxEx("لا يمكن إنشاء الملف", MsgBoxStyle.OKOnly + MsgBoxStyle.Critical)
            End If
            Exit Sub
        End Try


        ' The saved path is stored on the record and committed, which lets the open button reach
        ' the file later.
        Me.txtDocumentFileName.Value = fileName
        Me.dbMain.CommitChanges()

    End Sub

    Private Sub AssignParameterValues()

        Dim parameters As New ArrayList

        Dim currentRow As DataRow
        Dim currentAgentID As Guid
        Dim currentBuildingID As Guid
        currentRow = Me.dbMain.CurrentRowView.Row

        With parameters
            ' The document number and date are always added, whatever mode is selected.
            .Add(New TextParameter(ParameterNames.DocumentNo, SharedLibraryData.nvString(currentRow.Item("Code"))))

            .Add(New TextParameter(ParameterNames.DocumentDate, GetDateFormatted(currentRow.Item("DocDate"))))
        End With

        ' Agent mode takes the building and agent from the pickers. Contract mode reads both IDs
        ' from the chosen contract row.
        If Me.rdoSpecifyAgent.Checked Then
            currentBuildingID = CType(Me.rbBuilding.BuildingID, Guid)
            currentAgentID = CType(Me.cboAgent.Value, Guid)
        Else
            Dim contractRow As DataRow
            contractRow = SharedLibraryData.DLookUpRow("SELECT RCON0AGN_ID, RCON0BLD_ID FROM RDAT0CNT WHERE ID = " & SharedLibraryData.PrepareValue(Me.rbContract.ContractID))
            currentBuildingID = CType(contractRow.Item("RCON0BLD_ID"), Guid)
            currentAgentID = CType(contractRow.Item("RCON0AGN_ID"), Guid)
        End If

        AddAgentParameters(parameters, currentAgentID)
        ' The agent's name also names the document file (CreateDocument).
        gAgentName = SharedLibraryData.nvString(SharedLibraryData.DLookUp("SELECT NameA FROM RCON0AGN WHERE ID = " & SharedLibraryData.PrepareValue(currentAgentID)))

        Dim buildingRow As DataRow
        buildingRow = SharedLibraryData.DLookUpRow("SELECT NameA, RegCode, Area, Address, RCON0SIT_ID, TheView FROM RCON0BLD WHERE ID = " & SharedLibraryData.PrepareValue(currentBuildingID))
        ' Realty placeholders are added only when the building row is found; otherwise those
        ' markers stay in the text as they are.
        If Not buildingRow Is Nothing Then

            Dim realtySiteName As String

            realtySiteName = SharedLibraryData.nvString(SharedLibraryData.DLookUp("SELECT NameA FROM RCON0SIT WHERE ID = " & SharedLibraryData.PrepareValue(buildingRow("RCON0SIT_ID"))))

            Dim realtyViewList As String
            realtyViewList = GetBuildingView(currentBuildingID)

            With parameters
                .Add(New TextParameter(ParameterNames.RealtyName, SharedLibraryData.nvString(buildingRow.Item("NameA"))))
                .Add(New TextParameter(ParameterNames.RealtyRegCode, SharedLibraryData.nvString(buildingRow.Item("RegCode"))))
                .Add(New TextParameter(ParameterNames.RealtyArea, SharedLibraryData.nvString(buildingRow.Item("Area"))))
                .Add(New TextParameter(ParameterNames.RealtyFloor, GetRealtyFloortName(currentBuildingID)))
                .Add(New TextParameter(ParameterNames.RealtyAddress, SharedLibraryData.nvString(buildingRow.Item("Address"))))
                .Add(New TextParameter(ParameterNames.RealtySite, realtySiteName))
                .Add(New TextParameter(ParameterNames.RealtyView, realtyViewList))
            End With

        End If


        Dim contractValue As Object
        ' A contract supplies its number, value and dates. In agent mode the value is read from
        ' the text box, and no contract number or dates are added.
        If Me.rdoSpecifyContract.Checked Then
            Dim contractRow As DataRow
            contractRow = SharedLibraryData.DLookUpRow("SELECT ContractNo, TheValue, FromDate, ToDate FROM RDAT0CNT WHERE ID = " & SharedLibraryData.PrepareValue(Me.rbContract.ContractID))
            contractValue = contractRow("TheValue")


            With parameters
                .Add(New TextParameter(ParameterNames.ContractNo, SharedLibraryData.nvString(contractRow.Item("ContractNo"))))
                .Add(New TextParameter(ParameterNames.ContractValue, SharedLibraryData.nvString(contractValue)))
                .Add(New TextParameter(ParameterNames.ContractFromDate, GetDateFormatted(contractRow.Item("FromDate"))))
                .Add(New TextParameter(ParameterNames.ContractToDate, GetDateFormatted(contractRow.Item("ToDate"))))
            End With


        Else
            contractValue = Me.txtContractValue.Text
            With parameters
                .Add(New TextParameter(ParameterNames.ContractValue, CStr(contractValue)))
            End With
        End If
        With parameters
            ' The spelled-out value comes from whichever source was chosen above.
            .Add(New TextParameter(ParameterNames.ContractValueAsText, NumberToText(contractValue, True)))
            .Add(New TextParameter(ParameterNames.CheckNo, Me.txtCheckNo.Text))
            .Add(New TextParameter(ParameterNames.BankName, Me.txtBankName.Text))
        End With

        Dim index As Integer
        For index = 0 To gAdditionalFieldDataTable.Rows.Count - 1
            ' Field keys are CustomField plus a 1-based index. For example, the third grid row
            ' becomes CustomField3 with that row's value, or a converted empty value when none is
            ' set.
            parameters.Add(New TextParameter(ParameterNames.AdditionalField & CStr(index + 1), SharedLibraryData.nvString(gAdditionalFieldDataTable.Rows.Item(index).Item(cFieldValueColumnName))))
        Next


        Dim param As TextParameter
        For Each param In parameters
            ' Replacements run in list order, each using the parameter's PreparedName as the text
            ' to search for in the loaded template.
            Me.rtbTemplateFile.ReplaceText(param.PreparedName, param.Value)

        Next
    End Sub


#Region " Controls "

    Private Sub txtDocumentFileName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDocumentFileName.TextChanged
        ' The open button is enabled only when a file path has been stored.
        Me.btnOpenDocumentFile.Enabled = (Me.txtDocumentFileName.Text <> Nothing)
    End Sub

    Private Sub rbBuilding_BuildingChanged(ByVal sender As Object) Handles rbBuilding.BuildingChanged
        If Not SharedLibraryData.IsVoid(Me.rbBuilding.BuildingID) Then
            ' Void IDs are not written, so emptying the picker leaves the record's building column
            ' unchanged.
            Me.dbMain.CurrentRowView("RCON0BLD_ID") = Me.rbBuilding.BuildingID

            ' Changes made while dbMain_Current loads a record do not dirty it; only user picks
            ' do.
            If Not gChangedInternally Then Me.dbMain.SetDirty(True)
        End If
    End Sub

    ''' <summary>
    ''' Handles the contract picker's BuildingChanged event and writes the contract ID to the record
    ''' using the same rules as the building handler.
    ''' </summary>
    Private Sub rbContract_BuildingChanged(ByVal sender As Object) Handles rbContract.BuildingChanged
        If Not SharedLibraryData.IsVoid(Me.rbContract.ContractID) Then
            Me.dbMain.CurrentRowView("RDAT0CNT_ID") = Me.rbContract.ContractID

            If Not gChangedInternally Then Me.dbMain.SetDirty(True)
        End If
    End Sub

    Private Sub rdoSpecifyContract_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoSpecifyContract.CheckedChanged
        ' The two radio buttons set each other to the opposite state; the second handler call
        ' finds the value already correct, so the chain stops.
        Me.rdoSpecifyAgent.Checked = Not Me.rdoSpecifyContract.Checked

        SetControlsEnabledStateByInfoType()

        If Not Me.rdoSpecifyContract.Checked Then Me.rbContract.Empty()
    End Sub

    Private Sub rdoSpecifyAgent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoSpecifyAgent.CheckedChanged
        Me.rdoSpecifyContract.Checked = Not Me.rdoSpecifyAgent.Checked

        SetControlsEnabledStateByInfoType()

        ' Leaving agent mode clears the building, the agent, the typed contract value and the
        ' record's building column, so ValidateEntries and the next save see contract mode only.
        If Not Me.rdoSpecifyAgent.Checked Then
            Me.rbBuilding.Empty()
            ' The CurrentRowView check covers the case where the handler runs before dbMain has a
            ' current row.
            If Not Me.dbMain.CurrentRowView Is Nothing AndAlso Not SharedLibraryData.IsVoid(Me.dbMain.CurrentRowView("RCON0BLD_ID")) Then
                Me.dbMain.CurrentRowView("RCON0BLD_ID") = DBNull.Value
            End If
            Me.cboAgent.SelectedIndex = -1
            Me.txtContractValue.Value = DBNull.Value
        End If
    End Sub

    ''' <summary>
    ''' Contract mode enables only the contract picker. Agent mode enables the building picker, the
    ''' agent list and the contract value box.
    ''' </summary>
    Private Sub SetControlsEnabledStateByInfoType()
        Me.rbContract.Enabled = Me.rdoSpecifyContract.Checked
        Me.rbBuilding.Enabled = Me.rdoSpecifyAgent.Checked
        Me.cboAgent.Enabled = Me.rdoSpecifyAgent.Checked
        Me.txtContractValue.Enabled = Me.rdoSpecifyAgent.Checked

    End Sub
    Private Sub btnOpenDocumentFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenDocumentFile.Click
        OpenRTFFile(Me.txtDocumentFileName.Text)
    End Sub
#End Region

    ''' <summary>
    ''' Placeholder keys for AssignParameterValues; each TextParameter turns one of these names into
    ''' the text it searches for in the template.
    ''' </summary>
    Public Class ParameterNames
        Public Const DocumentNo As String = "DocumentNo"
        Public Const DocumentDate As String = "DocumentDate"
        Public Const RealtyName As String = "RealtyName"
        Public Const RealtyRegCode As String = "RealtyRegCode"
        Public Const RealtyArea As String = "RealtyArea"
        Public Const RealtySite As String = "RealtySite"
        Public Const RealtyView As String = "RealtyView"

        Public Const RealtyFloor As String = "RealtyFloor"
        Public Const RealtyAddress As String = "RealtyAddress"
        Public Const ContractNo As String = "ContractNo"
        Public Const ContractValue As String = "ContractValue"
        Public Const ContractValueAsText As String = "ContractValueAsText"
        Public Const ContractFromDate As String = "ContractFromDate"
        Public Const ContractToDate As String = "ContractToDate"
        Public Const CheckNo As String = "CheckNo"
        Public Const BankName As String = "BankName"
        ''' <summary>
        ''' Used as a prefix: the key for each extra field is this value plus its 1-based grid row
        ''' number.
        ''' </summary>
        Public Const AdditionalField As String = "CustomField"
    End Class

End Class
