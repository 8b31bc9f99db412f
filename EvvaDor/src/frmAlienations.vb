' Edits alienation records through the dbAlienations binder and produces a filled-in document for
' the current record. The document is made by copying the configured template into the configured
' folder, loading the copy into rtbAlienation, replacing each "<Name>" placeholder with a value
' from the form, and saving it back. Placeholder names and values are kept in two arrays whose
' matching indexes pair them, so SetParameterNames and AssembleAlienationParametersValues must
' fill the same order. When opened as a new card, the form becomes a single-record entry dialog
' that commits only when asked. The building picker and a hidden ID field share the
' gBuildingChangedInternally flag to avoid echoing loaded values back into the row.
Imports System.IO
Imports SharedLibrary
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryAPI

Public Class frmAlienations
    Inherits MRForm

    ''' <summary>
    ''' Number of placeholders that are filled in: indexes 0 through 6 of the name and value arrays.
    ''' </summary>
    Private Const cAlienationParametersCount As Int32 = 7
    ''' <summary>
    ''' Holds the form values gathered for one document; the constants give the placeholder names
    ''' that appear between angle brackets in the template.
    ''' </summary>
    Private Structure AlienationFileParamaters
        Dim vAlienationNo As String
        Dim vAlienationDate As String
        Dim vAgentName As String
        Dim vIdentityType As String
        Dim vAgent_ID_No As String
        Dim vBuildingName As String
        Dim vStartDate As String
        Public Const cAlienationNo As String = "AlienationNo"
        Public Const cAlienationDate As String = "ALienationDate"
        Public Const cAgentName As String = "AgentName"
        Public Const cIdentityType As String = "IdentityType"
        Public Const cAgent_ID_No As String = "Agent_ID_No"
        Public Const cBuildingName As String = "BuildingName"
        Public Const cBuildingAddress As String = "BuildingAddress"
        Public Const cStartDate As String = "StartDate"
    End Structure

    ''' <summary>
    ''' Placeholder names in the same index order as the values from
    ''' AssembleAlienationParametersValues; filled by SetParameterNames before each document is
    ''' built.
    ''' </summary>
    Private gAlienationParametereNames(7) As String

    Private gCardMode As Boolean

    Public Enum OpenModeEnum
        Normal
        NewCard
    End Enum
    ''' <summary>
    ''' Decides how GenerateNewBillNo numbers a new record; stays Normal unless the NewCard
    ''' constructor sets it.
    ''' </summary>
    Private gOpenMode As OpenModeEnum = OpenModeEnum.Normal
    ''' <summary>
    ''' True while dbAlienations_Current loads the row's building into rbMain, so
    ''' rbMain_BuildingChanged does not write the same ID back into gidRCON0BLD_ID.
    ''' </summary>
    Private gBuildingChangedInternally As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ofdAlienation.Title = SwitchStrings("استعراض ملف التنازل", "Browse Alienation File")
    End Sub

    ''' <summary>
    ''' In NewCard mode the binder's own control is hidden and set for data entry without instant
    ''' commit, so the new row is saved only through btnCommit or btnOK. The control box is removed,
    ''' which leaves those buttons and Cancel as the ways out.
    ''' </summary>
    Public Sub New(ByVal pOpenMode As frmAlienations.OpenModeEnum)
        Me.New()
        Try
            gOpenMode = pOpenMode
            If pOpenMode = OpenModeEnum.NewCard Then
                gCardMode = True
                pnlCardPanel.Show()
                With Me.dbAlienations
                    .Hide()
                    .DataEntry = True 'True
                    .IsInstantCommit = False
                    .PerformCloseActions = False
                End With
                Me.btnCommit.Show()
                Me.ControlBox = False

                Me.Text += SwitchStrings(" [تنازل جديد]", " [New Alienation]")

            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Protected Overrides ReadOnly Property MasterDataBinder() As SharedLibrary.DataBinder
        Get
            Return Me.dbAlienations
        End Get
    End Property

    Protected Overrides ReadOnly Property FormType() As mdlShared.FormEnum
        Get
            Return mdlShared.FormEnum.Alienations
        End Get
    End Property


    ''' <summary>
    ''' Stores the identity-type choice as the combo index minus one: index 0 gives -1, index 1
    ''' gives 0, and index 2 gives 1.
    ''' </summary>
    Private Sub SetID_No_Type_Column()
        Me.dbAlienations.CurrentRowView("IsCivilian_ID_No") = Me.cboIdendityType.SelectedIndex - 1
    End Sub
    ''' <summary>
    ''' Reverses SetID_No_Type_Column: a null column falls back to -1 and selects index 0, a stored
    ''' 1 selects index 2. The combo is kept in step by hand after each row change, update and undo.
    ''' </summary>
    Private Sub SetID_No_Type_Combo(ByVal pCurrentRow As System.Data.DataRowView)
        Me.cboIdendityType.SelectedIndex = nvInteger(pCurrentRow("IsCivilian_ID_No"), -1) + 1
    End Sub
    ''' <summary>
    ''' Checks the folder first and then the template, and stops at the first problem after showing
    ''' its message. The result is True only when the folder and the template file both exist.
    ''' </summary>
    Private Function ValidatePaths() As Boolean
        Const cFailedValidation As Boolean = False

        ValidatePaths = True

        If MRConstants.AlienationFilesPath <> "" Then
            ' The folder must exist (shlwapi's PathIsDirectory is absent under Mono).
            If Not Directory.Exists(MRConstants.AlienationFilesPath) Then
                MsgBoxEx("المسار الإفتراضي لحفظ ملفات التنازلات غير موجود, قد يكون نقل أو حُذِف أو تم تغيير اسمه, الرجاء تحديد مسار لملفات التنازلات", "The default path of alienation files does not exist, it might be moved, deleted or renamed. please specify a valid default path for the alienation files in the Options window", MsgBoxStyle.Exclamation)
                Return cFailedValidation
            End If
        Else
            MsgBoxEx("المسار الإفتراضي لحفظ ملفات التنازلات غير محدد في الثوابت", "Default path of alienation files is not specified, please specify it in the Options window", MsgBoxStyle.Exclamation)
            Return cFailedValidation
        End If
        If MRConstants.AlienationTemplateFileName <> "" Then
            If Not File.Exists(MRConstants.AlienationTemplateFileName) Then
                MsgBoxEx("ملف قالب التنازلات غير موجود, قد يكون الملف نقل أو حُذِف أو تم تغيير اسمه, الرجاء تحديد ملف كقالب للتنازلات في الثوابت", "Alienation template file does not exist, it might be moved, deleted or renamed. please specify a valid alienation template in the Options window", MsgBoxStyle.Exclamation)
                Return cFailedValidation
            End If
        Else
            MsgBoxEx("ملف قالب التنازلات غير محدد في الثوابت", "Alienation template file is not specified. please specify it in the Options window", MsgBoxStyle.Exclamation)
            Return cFailedValidation
        End If

    End Function
    ''' <summary>
    ''' Joins the three parts with underscores, for example "Agent", "Block" and "15" give
    ''' "Agent_Block_15". When any part is empty there is no Return, so the result is Nothing.
    ''' </summary>
    Private Function BuildAlienationFileName(ByVal pAgentName As String, ByVal pBuildingName As String, ByVal pAlienationNo As String) As String
        Try
            If pAgentName <> "" And pBuildingName <> "" And pAlienationNo <> "" Then
                Return pAgentName + "_" + pBuildingName + "_" + pAlienationNo
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' The first copy is tried without overwriting, because cOverWrite starts as False. On a Yes
    ''' answer the copy is retried with overwrite on. Every failure path leaves the function without
    ''' a Return, so it returns False.
    ''' </summary>
    Private Function CreateNewAlienationFile(ByVal pAlienationTemplatePath As String, ByVal pNewFileName As String) As Boolean
        Dim cOverWrite As Boolean
        Try
Retry:
            File.Copy(pAlienationTemplatePath, pNewFileName, cOverWrite)
            Return True
        Catch ex As IOException
            ' The flag is saved and reset before the checks. This way a second failure, after an
            ' overwrite was already tried, is reported and not offered again.
            Dim vWasOverWrite As Boolean = cOverWrite
            cOverWrite = False
            ' A locked target is told apart from an existing one by the exception message text. A
            ' locked file is never retried; the user is asked to replace only when the target
            ' exists and no overwrite was tried yet, and any other IOException is reported as it is.
            If InStr(ex.Message, "process") > 0 Then
                MsgBoxEx(SwitchStrings("الملف", "Failed to create alienation file:") + vbNewLine + _
                pNewFileName + vbNewLine + SwitchStrings("مفتوح حالياً, أغلق الملف أولاً", "Because it is currently open"), MsgBoxStyle.Exclamation)
            ElseIf vWasOverWrite OrElse Not File.Exists(pNewFileName) Then
                ErrorMessage(ex, True)
            Else
                Dim vResult As MsgBoxResult
                vResult = MsgBoxEx(SwitchStrings("الملف", "File:") + vbNewLine + _
                   pNewFileName + vbNewLine + SwitchStrings("موجود حالياً في المجلد الجهة", "Already exists in the destination folder") + _
                   vbNewLine + SwitchStrings("هل تريد استبداله؟", "Do you want to replace it?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation)
                If vResult = MsgBoxResult.Yes Then
                    cOverWrite = True
                    GoTo Retry
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Loads the new copy into the rich text box. The result is False when loading fails, and the
    ''' caller then stops before replacing or saving anything.
    ''' </summary>
    Private Function LoadAlienationFile(ByVal pFileName As String) As Boolean
        Try
            Me.rtbAlienation.LoadFile(pFileName)
            Return True
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' The order here must match the value order in AssembleAlienationParametersValues. Index 3,
    ''' for example, names IdentityType in both arrays.
    ''' </summary>
    Private Sub SetParameterNames()
        Try
            gAlienationParametereNames(0) = AlienationFileParamaters.cAlienationNo
            gAlienationParametereNames(1) = AlienationFileParamaters.cAlienationDate
            gAlienationParametereNames(2) = AlienationFileParamaters.cAgentName
            gAlienationParametereNames(3) = AlienationFileParamaters.cIdentityType
            gAlienationParametereNames(4) = AlienationFileParamaters.cAgent_ID_No
            gAlienationParametereNames(5) = AlienationFileParamaters.cBuildingName
            gAlienationParametereNames(6) = AlienationFileParamaters.cStartDate
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the current control values into an array in placeholder order. The identity type uses
    ''' the caption of the selected combo item, not its stored number. When any step throws, the
    ''' error is reported and the function returns Nothing.
    ''' </summary>
    Private Function AssembleAlienationParametersValues() As String()
        Try
            Dim vAlienationParamaters As New AlienationFileParamaters
            Dim vAlienationParamatersCollection(cAlienationParametersCount) As String

            vAlienationParamaters.vAlienationNo = Me.txtAlienationNo.Text
            vAlienationParamaters.vAlienationDate = Me.txtDate.Text
            vAlienationParamaters.vAgentName = Me.txtAgent_Name.Text
            vAlienationParamaters.vIdentityType = CType(Me.cboIdendityType.SelectedItem, eComboBox.ValueItem).Caption.ToString
            vAlienationParamaters.vAgent_ID_No = Me.txtAgent_ID_No.Text
            vAlienationParamaters.vBuildingName = Me.rbMain.BuildingName
            vAlienationParamaters.vStartDate = Me.txtStartDate.Text

            vAlienationParamatersCollection(0) = vAlienationParamaters.vAlienationNo
            vAlienationParamatersCollection(1) = vAlienationParamaters.vAlienationDate
            vAlienationParamatersCollection(2) = vAlienationParamaters.vAgentName
            vAlienationParamatersCollection(3) = vAlienationParamaters.vIdentityType
            vAlienationParamatersCollection(4) = vAlienationParamaters.vAgent_ID_No
            vAlienationParamatersCollection(5) = vAlienationParamaters.vBuildingName
            vAlienationParamatersCollection(6) = vAlienationParamaters.vStartDate

            Return vAlienationParamatersCollection
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Each name is wrapped in angle brackets before it is replaced. For example, index 0 turns
    ''' "&lt;AlienationNo&gt;" into the alienation number text, and a null value is replaced with an
    ''' empty string.
    ''' </summary>
    Private Sub AssignAlienationFileParameters(ByVal pParameterValues() As String)
        Try
            Dim vParameterIndex As Int32
            Dim vParameterName As String
            For vParameterIndex = 0 To cAlienationParametersCount - 1
                vParameterName = "<" & gAlienationParametereNames(vParameterIndex) & ">"
                Me.rtbAlienation.ReplaceText(vParameterName, nvString(pParameterValues(vParameterIndex), ""))
            Next
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Starts the dialog at the current path when one is set. Cancelling leaves the stored file
    ''' name unchanged.
    ''' </summary>
    Private Sub BrowseAlienationFile()
        Try
            If Me.txtAlienationFileName.Text <> "" Then
                Me.ofdAlienation.FileName = Me.txtAlienationFileName.Text
            End If
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If Me.ofdAlienation.ShowDialog = DialogResult.OK Then
                Me.txtAlienationFileName.Value = Me.ofdAlienation.FileName
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    Private Sub OpenAlienationFile(ByVal pAlienationFilePath As String)
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' shell32's ShellExecute is absent under Mono: the file opens with its associated
            ' program through mdlShared.OpenRTFFile, which says so when the file is missing.
            OpenRTFFile(pAlienationFilePath)

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first empty one, moving focus there. A
    ''' missing building name or building ID opens the building browser instead of focusing a field.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Const cFailedValidation As Boolean = False

        ValidateEntries = True

        Try
            If Me.txtAlienationNo.Text = "" Then
                MsgBoxEx("لا يمكنك ترك سند التنازل بدون رقم.", "Please specify code", MsgBoxStyle.Exclamation)
                Me.txtAlienationNo.Focus()
                Return cFailedValidation
            End If
            If Me.txtAgent_Name.Text = "" Then
                MsgBoxEx("أدخل اسم العميل", "Please enter agent name", MsgBoxStyle.Exclamation)
                Me.txtAgent_Name.Focus()
                Return cFailedValidation
            End If
            If Me.txtDate.Text = "" Then
                MsgBoxEx("أدخل تاريخ التنازل", "Please enter alienation date", MsgBoxStyle.Exclamation)
                Me.txtDate.Focus()
                Return cFailedValidation
            End If
            If Me.txtBuildingName.Text = "" Or IsVoid(gidRCON0BLD_ID.Value) Then
                MsgBoxEx("اختر عقاراً من شجرة الأبنية من خلال الزر المجاور", "Please specify a Realty", MsgBoxStyle.Exclamation)
                Me.rbMain.Browse()
                Return cFailedValidation
            End If
            If Me.txtStartDate.Text = "" Then
                MsgBoxEx("أدخل تاريخ بداية التنازل", "Please specify alienation start date", MsgBoxStyle.Exclamation)
                Me.txtStartDate.Focus()
                Return cFailedValidation
            End If

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' New-card mode takes the next code from the RDAT0ALN table through GetMaxPlusOne. Normal mode
    ''' uses the highest code already in the binder's table plus one. For example, codes 3 and 7
    ''' give 8, and an empty table gives 0 + 1 = 1.
    ''' </summary>
    Private Sub GenerateNewBillNo(ByVal pNewRow As DataRowView)
        Try
            If gOpenMode = OpenModeEnum.NewCard Then
                pNewRow("Code") = GetMaxPlusOne("RDAT0ALN", "Code", Nothing, False)
            Else
                pNewRow("Code") = nvInteger(Me.dbAlienations.DataTable.Compute("MAX(Code)", ""), 0) + 1
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#Region "Control Events"
    ''' <summary>
    ''' Copies the chosen agent's name, and takes the ID number from the second column of the
    ''' selected row. An empty ID field is filled silently. A different existing ID is highlighted
    ''' and replaced only if the user agrees. The values are then written into the current row.
    ''' </summary>
    Private Sub cboAgentName_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAgentName.SelectionChangeCommitted
        Me.txtAgent_Name.Text = Me.cboAgentName.Text
        Dim vAgentIDNo As String = nvString(CType(Me.cboAgentName.SelectedItem, DataRowView)(1).ToString, "")
        If IsVoid(Me.txtAgent_ID_No.Text) Then
            Me.txtAgent_ID_No.Text = vAgentIDNo
        ElseIf Me.txtAgent_ID_No.Text <> vAgentIDNo Then
            ' Keeps the highlighted ID visible while the question box has focus; it is hidden
            ' again right after the answer.
            Me.txtAgent_ID_No.HideSelection = False
            Me.txtAgent_ID_No.Focus()
            Me.txtAgent_ID_No.SelectAll()
            Dim vResult As MsgBoxResult
            vResult = MsgBoxEx(SwitchStrings("رقم البطاقة المدنية لهذا العميل مغاير للقيمة الموجودة في حقل رقم البطاقة المدنية،", _
                "ID No. for this agent is different from the value in ID No field") + vbNewLine + _
                SwitchStrings("هل تريد أن يتم تصحيحها  تلقائياً؟", "Do you want to correct it automatically ?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            Me.txtAgent_ID_No.HideSelection = True
            If vResult = MsgBoxResult.Yes Then
                Me.txtAgent_ID_No.Text = vAgentIDNo
            End If
        End If
        Me.dbAlienations.WriteValues(Me.dbAlienations.CurrentRowView)
    End Sub

    Private Sub cboID_No_Type_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIdendityType.SelectionChangeCommitted
        SetID_No_Type_Column()
        ' Marks the record as changed, so the identity type set in code is committed together with
        ' the rest of the row.
        Me.dbAlienations.SetDirty(True)
    End Sub
#End Region

#Region " Data Binder Events"
    ''' <summary>
    ''' Shows the identity type and building of the row that just became current. The flag is set
    ''' around the assignment to rbMain. The Finally block clears it even if that assignment throws,
    ''' so later user changes are still copied.
    ''' </summary>
    Private Sub dbAlienations_Current(ByVal CurrentRow As System.Data.DataRowView) Handles dbAlienations.Current
        SetID_No_Type_Combo(CurrentRow)
        Try
            gBuildingChangedInternally = True
            Me.rbMain.BuildingID = CurrentRow("RCON0BLD_ID")
        Finally
            gBuildingChangedInternally = False
        End Try
    End Sub
    Private Sub dbAlienations_AfterUpdateRow(ByVal Row As System.Data.DataRowView) Handles dbAlienations.AfterUpdateRow
        SetID_No_Type_Combo(Row)
    End Sub
    Private Sub dbAlienations_AfterUndo(ByVal sender As Object, ByVal RowAfterUndo As System.Data.DataRowView) Handles dbAlienations.AfterUndo
        SetID_No_Type_Combo(RowAfterUndo)
    End Sub
#End Region

#Region " Button Events"
    ''' <summary>
    ''' A document is built only for a saved record: new or dirty rows are refused. After the
    ''' template copy is loaded and its placeholders are replaced, the result is saved over the same
    ''' copy. Its path is stored in the file name field and committed with the record.
    ''' </summary>
    Private Sub btnBuildAlienationFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuildAlienationFile.Click
        Try
            If Not ValidatePaths() Then Exit Sub
            If Not Me.dbAlienations.IsDirty AndAlso Not Me.dbAlienations.CurrentRowView.IsNew Then
                Me.Cursor = Cursors.WaitCursor
                Dim vAlienationFileDestinationFolder As String = MRConstants.AlienationFilesPath
                Dim vAlienationTemplateFilePath As String = MRConstants.AlienationTemplateFileName
                ' The output keeps the template's extension, so an .rtf template gives an .rtf
                ' document.
                Dim vAlienationTemplateExtension As String = System.IO.Path.GetExtension(vAlienationTemplateFilePath)
                Dim vAlienationFilePath As String
                Dim vAlienationParameters(cAlienationParametersCount) As String
                vAlienationFilePath = System.IO.Path.Combine(vAlienationFileDestinationFolder, BuildAlienationFileName(Me.txtAgent_Name.Text, Me.rbMain.BuildingName, Me.txtAlienationNo.Text) + vAlienationTemplateExtension)

                Dim vCreateNewFileResult As Boolean = CreateNewAlienationFile(vAlienationTemplateFilePath, vAlienationFilePath)
                If vCreateNewFileResult Then
                    ' Fills the names before the values are assembled, because
                    ' AssignAlienationFileParameters reads both arrays by index.
                    SetParameterNames()
                    vAlienationParameters = AssembleAlienationParametersValues()
                    If LoadAlienationFile(vAlienationFilePath) Then
                        Me.AssignAlienationFileParameters(vAlienationParameters)
                        Me.rtbAlienation.SaveFile(vAlienationFilePath)
                        Me.txtAlienationFileName.Value = vAlienationFilePath
                        Me.dbAlienations.CommitChanges()
                    End If
                End If
            Else
                MsgBoxEx("يجب حفظ معلومات التنازل أولاً", "Please save alienation first", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' Restores the normal cursor on every exit, including the early refusal and any
            ' reported error.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub btnCommit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCommit.Click
        If ValidateEntries() Then
            Me.dbAlienations.CommitChanges()
        End If
    End Sub
    Private Sub btnBrowseAlienationFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseAlienationFile.Click
        BrowseAlienationFile()
    End Sub
    Private Sub btnOpenAlienationFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenAlienationFile.Click
        If Me.txtAlienationFileName.Text <> "" Then
            OpenAlienationFile(Me.txtAlienationFileName.Text)
        Else
            MsgBoxEx("لا يوجد ملف لسند التنازل", "Please specify an alienation file to open", MsgBoxStyle.Exclamation)
        End If
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidateEntries() Then
            ' When the commit fails, the dialog result is set back to None, so a result assigned
            ' by the button does not close the form.
            If Me.dbAlienations.CommitChanges() Then
                Me.Close()
            Else
                Me.DialogResult = DialogResult.None
            End If
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "Binder Events"
    ''' <summary>
    ''' A row is written only after ValidateEntries passes; otherwise the update is cancelled.
    ''' </summary>
    Private Sub dbAlienations_BeforeUpdateRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbAlienations.BeforeUpdateRow
        Cancel = Not ValidateEntries()
    End Sub
    ''' <summary>
    ''' Sets the default values of each new row: a new code, today's dates for the alienation and
    ''' start dates, and no agent selected.
    ''' </summary>
    Private Sub dbAlienations_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbAlienations.BeforeInsertRow
        Try
            GenerateNewBillNo(Row)
            With Row
                .Item("Alienation_Date") = DateTime.Now
                .Item("StartDate") = DateTime.Now
            End With
            Me.cboAgentName.SelectedIndex = -1
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
        ' Runs outside the Try, so the date box is set even when setting the defaults above
        ' failed.
        Me.txtDate.Text = Now.Date
    End Sub
    ''' <summary>
    ''' Copies the building ID only when the user picked the building, not while a row is being
    ''' loaded. The building name is filled only when the name box is empty, so an existing name is
    ''' kept.
    ''' </summary>
    Private Sub rbMain_BuildingChanged(ByVal sender As Object) Handles rbMain.BuildingChanged
        If Not gBuildingChangedInternally Then
            Me.gidRCON0BLD_ID.Value = Me.rbMain.BuildingID
        End If
        If Me.txtBuildingName.Text = "" Then
            Me.txtBuildingName.Value = Me.rbMain.BuildingName
        End If
    End Sub
#End Region

End Class
