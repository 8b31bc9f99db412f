' Handles the report header, report picture and file-path settings of the constants form. The
' report picture tab sets up its data binder only on its first selection and guarded by a global
' flag, then loads the stored picture bytes into the picture box. The checkbox and the two combos
' enable or disable the picture positioning controls. Each browse button writes a chosen folder or
' RTF file into its text box and leaves the text unchanged when the dialog returns an empty
' string.
Option Explicit On 
Option Strict On

Imports System
Imports System.IO


Imports SharedLibrary.SharedLibraryShared

Partial Public Class frmConstants
    Inherits SharedLibrary.eForm
#Region " Windows Form Designer generated code "

#End Region

#Region " Declarations "

    Public Enum ReportPictureAlignmentsEnum
        AlignCenter
        AlignRight
        AlignLeft
        UseSpecific
    End Enum

    Public Enum ReportPictureViewModesEnum
        FitWidth
        NormalSize
        UseSpecific
    End Enum

#End Region

#Region " Report Header Form "

#Region " Report Picture Form "

    Private Sub chkDisplayReportPicture_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayReportPicture.CheckedChanged
        EnableReportPictureControls(chkDisplayReportPicture.Checked)
    End Sub

    ''' <summary>
    ''' Writes the stored bytes to a temp file, loads an Image from it, and copies that into a new
    ''' Bitmap. The loaded Image is disposed before the file is deleted, because Image.FromFile
    ''' keeps the file locked while the image is alive.
    ''' </summary>
    Private Sub LoadReportPictureFromDatabase()
        Try
            Dim sFileName As String
            sFileName = GetTempFileName()
            Dim aPictureData() As Byte
            ' A DBNull in PictureData makes this cast throw, which ends in the Catch below and
            ' leaves the picture box as it was.
            aPictureData = CType(dbReportPicture.CurrentRowView("PictureData"), Byte())
            Dim sWriter As New StreamWriter(sFileName)
            ' UBound plus one is the array length; a 1024-byte picture has UBound 1023, so all
            ' 1024 bytes are written.
            sWriter.BaseStream.Write(aPictureData, 0, UBound(aPictureData) + 1)
            sWriter.Flush()
            sWriter.Close()

            Dim imgFile As System.Drawing.Image = System.Drawing.Image.FromFile(sFileName)
            picPicture.Image = New System.Drawing.Bitmap(imgFile)
            imgFile.Dispose()
            File.Delete(sFileName)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub tcMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcMain.SelectedIndexChanged
        If tcMain.SelectedTab Is tpReportPicture Then
            ' The flag is set even when the picture load fails, because the load catches its own
            ' errors, so initialization runs at most once.
            If Not gIsReportPictureDataBinderInitilized Then
                Me.Cursor = Cursors.WaitCursor
                ' Redraw stays off while the binder fills the tab's controls; it is turned back on
                ' and the tab invalidated so everything repaints once.
                SetRedraw(tpReportPicture, False)
                dbReportPicture.InitializeControl()
                gIsReportPictureDataBinderInitilized = True
                ' Must follow InitializeControl, since the load reads the binder's current row.
                LoadReportPictureFromDatabase()
                SetRedraw(tpReportPicture, True)
                tpReportPicture.Invalidate(True)
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub btnBrowseReportPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseReportPicture.Click
        Dim pinPicture As System.Drawing.Image
        pinPicture = AddNewReportPicture()
        ' Nothing means no picture was chosen, so the current image stays.
        If Not pinPicture Is Nothing Then
            picPicture.Image = pinPicture
        End If
    End Sub

    Private Sub btnEditReportHeaderText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditReportHeaderText.Click
        ' A header row still being added is committed first, so the editor opened next gets the ID
        ' of a saved row.
        If dbReportHeader.CurrentRowView.IsNew Then
            dbReportHeader.CommitChanges()
        End If
        ShowTextReportHeaderForm()
    End Sub

    Private Sub ShowTextReportHeaderForm()
        Try
            ' If the ID value is not a Guid the cast throws and the error is reported by the
            ' Catch.
            Dim FormInstance As New frmEditReportHeader(CType(gidReportHeaderID.Value, Guid))
            FormInstance.ShowInTaskbar = False
            FormInstance.ShowDialog()
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub cboReportPictureViewMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReportPictureViewMode.SelectedIndexChanged
        ' With picture display off, the positioning controls are left as they are.
        If chkDisplayReportPicture.Checked Then
            EnableReportPictureControlsByViewMode()
        End If
    End Sub

    Private Sub cboReportPictureAlignment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReportPictureAlignment.SelectedIndexChanged
        If chkDisplayReportPicture.Checked Then
            EnableReportPictureControlsByAlignment()
        End If
    End Sub

    Private Sub btnApplyBackgoundPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyBackgoundPicture.Click
        ManageSettingBackground()
    End Sub

#End Region

#End Region

#Region " Report File Path "

    Private Sub btnBrowseDatabasesBackupPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDatabasesBackupPath.Click
        Dim sPath As String
        sPath = BrowseForFolder(Me)
        If sPath <> "" Then
            txtDatabasesBackupPath.Text = sPath
        End If
    End Sub

    ''' <summary>
    ''' Every new report header row starts out active.
    ''' </summary>
    Private Sub dbReportHeader_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbReportHeader.BeforeInsertRow
        Row.Item("IsActive") = True
    End Sub

    Private Sub btnBrowseImagesDefaultPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseImagesDefaultPath.Click
        Dim sPath As String
        sPath = BrowseForFolder(Me)
        If sPath <> "" Then
            txtImagesPath.Text = sPath
        End If
    End Sub

    Private Sub btnBrowseSellContractTemplateFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseSellContractTemplateFile.Click
        Dim sPath As String
        ' The dialog opens from the current template path and filters for RTF files.
        sPath = ShowOpenFileDialog(txtSellContractTemplateFile.Text, OpenFileType.RTF)
        If sPath <> "" Then
            txtSellContractTemplateFile.Text = sPath
        End If
    End Sub

    Private Sub btnBrowseSellContractFilesPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseSellContractFilesPath.Click
        Dim sPath As String
        sPath = BrowseForFolder(Me)
        If sPath <> "" Then
            txtSellContractFilesPath.Text = sPath
        End If
    End Sub

    ''' <summary>
    ''' New picture rows get a fixed placeholder name.
    ''' </summary>
    Private Sub dbReportPicture_BeforeInsertRow(ByVal Row As System.Data.DataRowView, ByRef Cancel As Boolean) Handles dbReportPicture.BeforeInsertRow
        Row.Item("NameA") = "PictureName"
    End Sub

    Private Sub btnBrowseRentReceiptTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseRentReceiptTemplate.Click
        Dim sPath As String
        sPath = ShowOpenFileDialog(txtRentReceiptTemplate.Text, OpenFileType.RTF)
        If sPath <> "" Then
            txtRentReceiptTemplate.Text = sPath
        End If
    End Sub

    Private Sub btnBrowseReceiptTemplateFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseReceiptTemplateFile.Click
        Dim sPath As String
        sPath = ShowOpenFileDialog(txtReceiptTemplate.Text, OpenFileType.RTF)
        If sPath <> "" Then
            txtReceiptTemplate.Text = sPath
        End If
    End Sub

    Private Sub btnBrowseSellReceiptTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseSellReceiptTemplate.Click
        Dim sPath As String
        sPath = ShowOpenFileDialog(txtSellReceiptTemplate.Text, OpenFileType.RTF)
        If sPath <> "" Then
            txtSellReceiptTemplate.Text = sPath
        End If
    End Sub

#End Region

End Class
