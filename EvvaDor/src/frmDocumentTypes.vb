' Edits document type records through the dbMain data binding: a name, an RTF template file, a
' folder for saved documents and up to ten extra field captions. The browse buttons fill the
' template and folder boxes. Before every commit except a delete, the entries are validated and
' the commit is cancelled on failure. Otherwise the ten caption boxes are packed into the row's
' fieldcaption1 to fieldcaption10 columns with the blanks squeezed out. New rows get a default
' path, and data exceptions are turned into bilingual messages.
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared

Public Class frmDocumentTypes
    Inherits SharedLibrary.eForm

    Public Const cFieldCaptionColumnName As String = "FieldCaption"

    Private gFieldsTableRowChangedInternally As Boolean
    ''' <summary>
    ''' Index 0 to 9 holds txtFieldCaption1 to txtFieldCaption10 in order, and
    ''' CompactAdditionalFieldValues depends on that order.
    ''' </summary>
    Private gAdditionalFieldTextBox(9) As SharedLibrary.eTextBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        'remember textboxes
        gAdditionalFieldTextBox(0) = txtFieldCaption1
        gAdditionalFieldTextBox(1) = txtFieldCaption2
        gAdditionalFieldTextBox(2) = txtFieldCaption3
        gAdditionalFieldTextBox(3) = txtFieldCaption4
        gAdditionalFieldTextBox(4) = txtFieldCaption5
        gAdditionalFieldTextBox(5) = txtFieldCaption6
        gAdditionalFieldTextBox(6) = txtFieldCaption7
        gAdditionalFieldTextBox(7) = txtFieldCaption8
        gAdditionalFieldTextBox(8) = txtFieldCaption9
        gAdditionalFieldTextBox(9) = txtFieldCaption10
    End Sub

    Private Sub btnBrowseTemplateFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseTemplateFile.Click
        Dim TemplateFileName As String
        TemplateFileName = mdlShared.ShowOpenFileDialog(txtTemplateFileName.Text, mdlShared.OpenFileType.RTF)
        ' VB treats an empty string as equal to Nothing, so a cancelled dialog leaves the current
        ' text unchanged.
        If TemplateFileName <> Nothing Then
            txtTemplateFileName.Value = TemplateFileName
        End If
    End Sub
    Private Sub btnBrowseForPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseForPath.Click
        Dim mPath As String
        mPath = mdlShared.BrowseForFolder(Me)
        If mPath <> Nothing Then
            txtPath.Value = mPath
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the entries are valid and Nothing, which reads as False, when they are
    ''' not. Each blank check overwrites mError, so when several fields are empty the message names
    ''' only the last one found, with path ahead of template and template ahead of name.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Dim mError As DualStrings
        If txtName.Text = Nothing Then
            mError = New DualStrings("الاسم", "name")
        End If
        If txtTemplateFileName.Text = Nothing Then
            mError = New DualStrings("ملف القالب", "template file name")
        End If
        If txtPath.Text = Nothing Then
            mError = New DualStrings("المسار", "path")
        End If

        If mError.ArabicString <> Nothing Then
            mdlShared.MsgBoxEx("الرجاء إدخال " & mError.ArabicString, "Please enter " & mError.EnglishString, MsgBoxStyle.Exclamation)
            Return Nothing
        End If

        ' The existence checks run only once all three fields are filled, and the template file is
        ' checked before the folder.
        If System.IO.File.Exists(txtTemplateFileName.Text) = False Then
            mdlShared.MsgBoxEx("الملف" & vbCrLf & vbCrLf & txtTemplateFileName.Text & vbCrLf & vbCrLf & "غير موجود" & ", الرجاء تحديد ملف كقالب للوثيقة", MsgBoxStyle.Exclamation)
            Return Nothing
        End If

        If System.IO.Directory.Exists(txtPath.Text) = False Then
            mdlShared.MsgBoxEx("المجلد" & vbCrLf & vbCrLf & txtPath.Text & vbCrLf & vbCrLf & "غير موجود" & ", الرجاء تحديد مجلد لحفظ الوثائق", MsgBoxStyle.Exclamation)
            Return Nothing
        End If

        Return True
    End Function
    Private Sub dbMain_BeforeCommit(ByRef Cancel As Boolean) Handles dbMain.BeforeCommit
        ' Validation and packing are both skipped for a delete.
        If dbMain.LastDataOperation <> DataOperationsEnum.Delete AndAlso ValidateEntries() = Nothing Then
            Cancel = True
            Exit Sub
        End If
        If dbMain.LastDataOperation <> DataOperationsEnum.Delete Then
            CompactAdditionalFieldValues()
        End If
    End Sub
    Private Sub CompactAdditionalFieldValues()
        'compact values of additional fields

        Dim x, y As Integer
        Dim drView As DataRowView
        Dim dr As DataRow
        drView = dbMain.CurrentRowView
        dr = drView.Row
        'set all to null
        For x = 1 To 10
            dr("fieldcaption" & x) = DBNull.Value
        Next
        y = 0
        'fill the non empty into the table row
        For x = 0 To 9
            If gAdditionalFieldTextBox(x).Text <> Nothing Then
                y += 1
                dr("fieldcaption" & y) = gAdditionalFieldTextBox(x).Text
            End If
        Next
        ' Reloads the controls from the row so the boxes show the packed order before the save
        ' goes ahead.
        dbMain.ReadValues(dbMain.Position)

    End Sub

    Private Sub dbMain_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbMain.BeforeInsertRow
        Row.Item("Path") = MRConstants.GetDefaultDocumentsPath
    End Sub

    Private Sub dbMain_DataExceptionOccured(ByVal DataException As System.Exception, ByVal DataOperation As SharedLibrary.SharedLibraryData.DataOperationsEnum, ByRef ShowDefaultMessage As Boolean) Handles dbMain.DataExceptionOccured

        Select Case SharedLibrary.DataExceptionServer.GetExceptionType(DataException)

            Case SharedLibrary.DataExceptionServer.DataExceptionTypesEnum.ReferentialIntegrityViolation
                ' The in-use message is shown only for deletes, and other operations hitting this
                ' violation get no message from this handler.
                If DataOperation = SharedLibrary.SharedLibraryData.DataOperationsEnum.Delete Then
                    mdlShared.MsgBoxEx("لا يمكن حذف هذا النوع لأنه مستعمل", "This type cannot be deleted because it's used", MsgBoxStyle.Exclamation)
                End If

            Case SharedLibrary.DataExceptionServer.DataExceptionTypesEnum.UniqueConstraintViolation
                mdlShared.MsgBoxEx("هناك نوع آخر يحمل هذا الاسم", "There is already an document type with the same name", MsgBoxStyle.Exclamation)
                ' A duplicate name is the cause here, so focus goes back to the name box.
                txtName.Focus()

            Case Else
                mdlShared.MsgBoxEx("لا يمكن الحفظ", "Cannot save", MsgBoxStyle.Critical)
        End Select
    End Sub

End Class
