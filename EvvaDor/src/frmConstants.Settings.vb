' Backs a settings dialog that loads stored constants into its controls, validates them, and on OK
' writes them back and applies the side effects. On OK the order is: validation (required fields,
' template files, folders, report picture), then WriteValues, then the background image update,
' then committing the report picture and header data binders. The form-level globals connect the
' steps: gBackgroundImageFileName and gBackgroundImageFileChanged are set when an image is browsed
' and read when the background is applied. The two binder-initialized flags decide whether
' anything is committed or checked.
Imports System.IO
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibraryAPI
Imports SharedLibrary.frmBrowseForFolder

Partial Public Class frmConstants
    Inherits SharedLibrary.eForm

#Region " Form Events "

    ''' <summary>
    ''' Nothing is saved unless every validation passes; a failed check leaves the form open so the
    ''' user can correct the field it pointed to.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If ValidateEntries() Then
                WriteValues()
                ' Runs after WriteValues, so the background style it applies matches the style
                ' just stored.
                ManageSettingBackground()
                ' The picture binder is committed only when its initialized flag is set. After the
                ' commit, the viewer's ReportPictureCached flag is cleared.
                If gIsReportPictureDataBinderInitilized Then
                    dbReportPicture.CommitChanges()
                    frmReportViewer.ReportPictureCached = False
                End If
                If gIsReportHeaderDataBinderInitilized Then dbReportHeader.CommitChanges()
                ' Hiding before Close keeps the form from staying visible while the close runs.
                Me.Hide()
                Me.Close()
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        Finally
            ' Sets the cursor back to default even when validation fails or an exception is
            ' reported.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Applies the chosen background style to MainForm. For None the image is removed; otherwise it
    ''' is rebuilt from the temp file when the file or the style changed.
    ''' </summary>
    Private Sub ManageSettingBackground()
        Try
            ' Reads the combo's SelectedIndex as the enum value, so the combo's item order must
            ' match BackgroundImageStylesEnum.
            Dim lBackgroundStyle As MRConstants.BackgroundImageStylesEnum = CType(cboBackgroundImageStyle.SelectedIndex, MRConstants.BackgroundImageStylesEnum)
            If lBackgroundStyle = MRConstants.BackgroundImageStylesEnum.None Then
                MainForm.BackgroundImage = Nothing
            Else
                ' gOriginalBackgroundImageStyle comes from ReadValues. If only the style changed,
                ' gBackgroundImageFileName still holds the temp file name, so SaveImageToTemp
                ' copies nothing and the existing temp image is reused with the new style.
                If gBackgroundImageFileChanged Or gOriginalBackgroundImageStyle <> lBackgroundStyle Then
                    ' Copies or converts the chosen image into the shared background temp file
                    ' before MainForm loads it from there.
                    Call SaveImageToTemp(gBackgroundImageFileName, False)
                    MainForm.SetBackgroundImage(MRConstants.BackgroundImageTempFileName, lBackgroundStyle)
                    MRConstants.BackgroundImageStyle = lBackgroundStyle
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts the dialog at the current entry and keeps the old text when the dialog returns an
    ''' empty name.
    ''' </summary>
    Private Sub btnBrowseContractTemplateFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseContractTemplateFile.Click
        Dim lFileName As String = ShowOpenFileDialog(txtContractTemplateFile.Text, OpenFileType.RTF)
        If lFileName <> "" Then txtContractTemplateFile.Text = lFileName
    End Sub

    ''' <summary>
    ''' Keeps the existing path when the folder browser returns an empty string.
    ''' </summary>
    Private Sub btnBrowseContractFilesPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseContractFilesPath.Click
        Dim lPath As String = BrowseForFolder(Me)
        If lPath <> "" Then txtContractFilesPath.Text = lPath
    End Sub

    ''' <summary>
    ''' Only records the choice and sets the changed flag. The copy and apply wait until OK, so
    ''' Cancel discards the selection.
    ''' </summary>
    Private Sub btnBrowseBackgroundImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseBackgroundImage.Click
        ' The dialog opens at the Backgrounds folder under the application path.
        Dim lSelectedFile As String = ShowOpenFileDialog(System.IO.Path.Combine(GetApplicationPath(), "Backgrounds"), OpenFileType.AllPictures)
        If lSelectedFile <> "" Then
            gBackgroundImageFileName = lSelectedFile
            gBackgroundImageFileChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the controls, then initializes the report header binder once per process; the global
    ''' flag keeps later loads from initializing it again.
    ''' </summary>
    Private Sub frmConstants_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReadValues()
        If Not gIsReportHeaderDataBinderInitilized Then
            Me.Cursor = Cursors.WaitCursor
            ' Redraw on the General tab is suspended while the binder builds its controls, then
            ' the tab is invalidated with its children so it repaints once.
            SetRedraw(tpGeneral, False)
            dbReportHeader.InitializeControl()
            gIsReportHeaderDataBinderInitilized = True
            SetRedraw(tpGeneral, True)
            tpGeneral.Invalidate(True)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub btnBrowseNewDatabasesPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseNewDatabasesPath.Click
        Dim lPath As String = BrowseForFolder(Me)
        If lPath <> "" Then txtNewDatabasesPath.Text = lPath
    End Sub

#End Region

#Region " Form Functions "

    ''' <summary>
    ''' Copies each stored constant into its control. It also saves the original background style
    ''' and the background temp file name, which ManageSettingBackground and SaveImageToTemp compare
    ''' against later.
    ''' </summary>
    Private Sub ReadValues()
        Dim lConstants As MRConstants
        Try
            With lConstants
                txtContractFilesPath.Text = .ContractFilesPath
                txtSellContractFilesPath.Text = .SellContractFilesPath
                txtContractTemplateFile.Text = .ContractTemplateFileName
                txtSellContractTemplateFile.Text = .SellContractTemplateFileName
                txtNewDatabasesPath.Text = .DataPath
                txtDatabasesBackupPath.Text = .BackupPath
                txtCurrencyName.Text = .CurrencyName
                txtCurrencyFraction.Text = .CurrencyFractionName
                ' The count is stored as a number but shown in an editable combo, so it is
                ' converted to text here.
                cboCurrencyFractionsCount.Text = CStr(.CurrencyFractionsCount)
                txtAlienationFilesPath.Text = .AlienationFilesPath
                txtRentReceiptTemplate.Text = .RentReceiptTemplateFileName
                txtSellReceiptTemplate.Text = .SellReceiptTemplateFileName
                txtReceiptTemplate.Text = .ReceiptTemplateFileName
                txtAlienationTemplateFile.Text = .AlienationTemplateFileName
                ' The stored style is used directly as the combo index, which assumes the enum
                ' values and the item order line up.
                cboBackgroundImageStyle.SelectedIndex = .BackgroundImageStyle
                txtImagesPath.Text = .ImagesPath
                cboImageStorageType.SelectedIndex = .ImageStorageType
                chkDisplayReportPicture.Checked = .ReportPictureVisible
                chkDisplayReportHeader.Checked = .ReportHeaderVisible
                gOriginalBackgroundImageStyle = .BackgroundImageStyle
                ' The image name starts as the temp file itself, which tells SaveImageToTemp there
                ' is nothing new to copy unless the user browses.
                gBackgroundImageFileName = .BackgroundImageTempFileName
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the controls back into the constants. Most text fields are passed to nvString
    ''' together with the matching GetDefault member.
    ''' </summary>
    Private Sub WriteValues()
        Dim lConstants As MRConstants
        Try
            With lConstants
                .ContractFilesPath = nvString(txtContractFilesPath.Text, .GetDefaultDocumentsPath)
                .SellContractFilesPath = nvString(txtSellContractFilesPath.Text, .GetDefaultDocumentsPath)
                .ContractTemplateFileName = nvString(txtContractTemplateFile.Text, .GetDefaultContractTemplateFileName)
                .SellContractTemplateFileName = nvString(txtSellContractTemplateFile.Text, .GetDefaultSellContractTemplateFileName)
                .DataPath = nvString(txtNewDatabasesPath.Text, .GetDefaultDataPath)
                .BackupPath = nvString(txtDatabasesBackupPath.Text, .GetDefaultBackupPath)
                .CurrencyName = nvString(txtCurrencyName.Text, .GetDefaultCurrencyName)
                .CurrencyFractionName = nvString(txtCurrencyFraction.Text, .GetDefaultCurrencyFractionName)
                ' nv receives the combo text along with the default fractions count.
                .CurrencyFractionsCount = nv(cboCurrencyFractionsCount.Text, .GetDefaultCurrencyFractionsCount)
                .BackgroundImageStyle = cboBackgroundImageStyle.SelectedIndex
                .AlienationFilesPath = nvString(txtAlienationFilesPath.Text, .GetDefaultDocumentsPath)
                ' The three receipt templates and ImagesPath are assigned as typed with no
                ' default, so a blank entry is stored blank.
                .RentReceiptTemplateFileName = txtRentReceiptTemplate.Text
                .SellReceiptTemplateFileName = txtSellReceiptTemplate.Text
                .ReceiptTemplateFileName = txtReceiptTemplate.Text
                .AlienationTemplateFileName = nvString(txtAlienationTemplateFile.Text, .GetDefaultAlienationTemplateFileName)
                .ReportPictureVisible = chkDisplayReportPicture.Checked
                .ReportHeaderVisible = chkDisplayReportHeader.Checked
                .ImagesPath = txtImagesPath.Text
                .ImageStorageType = cboImageStorageType.SelectedIndex
            End With
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region " Form Validation "

    ''' <summary>
    ''' Returns True for an empty name, so optional files pass. A name that is not found shows a
    ''' message in both languages and returns False.
    ''' </summary>
    Private Function ValidateFileExistance(ByVal pFileName As String) As Boolean
        Try
            ValidateFileExistance = True
            If pFileName <> "" Then
                If Not File.Exists(pFileName) Then
                    MsgBoxEx(SwitchStrings("الملف", "File:") & vbNewLine & pFileName & vbNewLine & _
                                SwitchStrings("غير موجود, الرجاء اختيار ملف من مربع الحوار", "Does not exist, please specify one"), CType(MsgBoxStyle.Exclamation + _
                          MsgBoxStyle.OkOnly, MsgBoxStyle))
                    Return False
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Checks template files in a fixed order and stops at the first missing one. It clicks that
    ''' field's browse button so the user can pick a replacement, then returns False so OK has to be
    ''' pressed again.
    ''' </summary>
    Private Function ValidateTemplateFile() As Boolean
        Dim lValid As Boolean = True

        'Contract Template File
        '----------------------
        If Not ValidateFileExistance(txtContractTemplateFile.Text) Then
            'this templete file is required
            btnBrowseContractTemplateFile.PerformClick()
            Return False
        End If
        ' An empty rent receipt name passes because ValidateFileExistance treats an empty name as
        ' valid; only a name that does not exist fails.
        If Not ValidateFileExistance(txtRentReceiptTemplate.Text) Then
            btnBrowseRentReceiptTemplate.PerformClick()
            Return False
        End If
        ' The alienation and sell contract templates are checked only when filled in.
        If txtAlienationTemplateFile.Text <> "" Then
            If Not ValidateFileExistance(txtAlienationTemplateFile.Text) Then
                btnBrowseAlienationTemplateFile.PerformClick()
                Return False
            End If
        End If
        If txtSellContractTemplateFile.Text <> "" Then
            If Not ValidateFileExistance(txtSellContractTemplateFile.Text) Then
                btnBrowseSellContractTemplateFile.PerformClick()
                Return False
            End If
        End If
        If Not ValidateFileExistance(txtSellReceiptTemplate.Text) Then
            btnBrowseSellReceiptTemplate.PerformClick()
            Return False
        End If
        If Not ValidateFileExistance(txtReceiptTemplate.Text) Then
            btnBrowseReceiptTemplateFile.PerformClick()
            Return False
        End If
        Return lValid
    End Function

    ''' <summary>
    ''' Checks the output folders in order, opening the matching folder browser for the first
    ''' invalid one and returning False.
    ''' </summary>
    Private Function ValidateFilesDirectory() As Boolean
        Try
            ValidateFilesDirectory = True
            ' The contract folder is always checked; the later folders are checked only when
            ' non-empty.
            If Not ValidateDirectoryExistance(txtContractFilesPath.Text) Then
                btnBrowseContractFilesPath.PerformClick()
                Return False
            End If
            If txtAlienationFilesPath.Text <> "" Then
                If Not ValidateDirectoryExistance(txtAlienationFilesPath.Text) Then
                    btnBrowseAlienationFilesPath.PerformClick()
                    Return False
                End If
            End If
            If txtSellContractFilesPath.Text <> "" Then
                If Not ValidateDirectoryExistance(txtSellContractFilesPath.Text) Then
                    btnBrowseSellContractFilesPath.PerformClick()
                    Return False
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' An empty path is accepted. Otherwise the Windows PathIsDirectory call must return non-zero,
    ''' so a path to a file or a missing folder fails.
    ''' </summary>
    Private Function ValidateDirectoryExistance(ByVal pPath As String) As Boolean
        Dim lValid As Boolean = True
        If pPath <> "" Then
            If PathIsDirectory(pPath) = 0 Then
                MsgBoxEx(SwitchStrings("المسار", "Path: ") & vbNewLine & pPath & _
                         vbNewLine & SwitchStrings("ليس مساراً صحيحاً, اكتب المسار أو اختر مجلداً", "Is not a valid path, please specify a valid path"), _
                         CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle))
                Return False
            End If
        End If
        Return lValid
    End Function

    ''' <summary>
    ''' AndAlso stops at the first failing group, so the user sees one message at a time. When any
    ''' group fails, the function ends without a Return and yields False.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        If ValidateRequiredValues() AndAlso _
           ValidateTemplateFile() AndAlso _
           ValidateFilesDirectory() AndAlso _
           ValidateReportPictureEntries() Then Return True
    End Function

    ''' <summary>
    ''' The ElseIf chain reports only the first empty required field and focuses it. For example,
    ''' with the currency name and fraction name both empty, only the currency name message appears.
    ''' </summary>
    Private Function ValidateRequiredValues() As Boolean
        Dim lValid As Boolean = True
        If txtContractTemplateFile.Text = "" Then
            MsgBoxEx("أدخل اسم ملف قالب عقد الإيجار", "Please specify lease template file", CType(MsgBoxStyle.Exclamation + _
                     MsgBoxStyle.OkOnly, MsgBoxStyle))
            txtContractTemplateFile.Focus()
            Return False
        ElseIf txtContractFilesPath.Text = "" Then
            MsgBoxEx("أدخل المسار الذي سيتم تخزين عقود الإيجار فيه عند إنشائها", "Please specify leases' default folder", CType(MsgBoxStyle.Exclamation + _
                     MsgBoxStyle.OkOnly, MsgBoxStyle))
            txtContractFilesPath.Focus()
            Return False
        ElseIf txtNewDatabasesPath.Text = "" Then
            MsgBoxEx("أدخل المسار الافتراضي لقواعد البيانات الجديدة", "Please specify new databases' default folder", CType(MsgBoxStyle.Exclamation + _
                     MsgBoxStyle.OkOnly, MsgBoxStyle))
            txtNewDatabasesPath.Focus()
            Return False
        ElseIf txtDatabasesBackupPath.Text = "" Then
            MsgBoxEx("أدخل المسار الافتراضي للنسخ الاحتياطية", "Please specify backups' default folder", CType(MsgBoxStyle.Exclamation + _
                     MsgBoxStyle.OkOnly, MsgBoxStyle))
            txtDatabasesBackupPath.Focus()
            Return False
        ElseIf txtCurrencyName.Text = "" Then
            MsgBoxEx("أدخل اسم العملة", "Please enter curreny name", CType(MsgBoxStyle.Exclamation + _
                     MsgBoxStyle.OkOnly, MsgBoxStyle))
            txtCurrencyName.Focus()
            Return False
        ElseIf txtCurrencyFraction.Text = "" Then
            MsgBoxEx("أدخل اسم جزء العملة", "Please enter fraction name", CType(MsgBoxStyle.Exclamation + _
                     MsgBoxStyle.OkOnly, MsgBoxStyle))
            txtCurrencyFraction.Focus()
            Return False
        ElseIf cboCurrencyFractionsCount.Text = "" Then
            MsgBoxEx("أدخل عدد أجزاء العملة", "Please enter number of decimals", CType(MsgBoxStyle.Exclamation + _
                     MsgBoxStyle.OkOnly, MsgBoxStyle))
            cboCurrencyFractionsCount.Focus()
            Return False
        Else
            Return lValid
        End If
    End Function

    Private Function ValidateReportPictureEntries() As Boolean
        Dim lValid As Boolean = True

        ' Because Not binds tighter than Or, this returns True when the picture checkbox is
        ' unchecked or the picture binder was never initialized, so the picture fields are
        ' skipped.
        If Not chkDisplayReportPicture.Checked = True Or gIsReportPictureDataBinderInitilized = False Then Return True

        ' A row with no stored PictureData means no header picture was chosen; the picture tab is
        ' selected so the message relates to visible controls.
        If IsDBNull(dbReportPicture.CurrentRowView("PictureData")) Then
            MsgBoxEx("اختر صورة الترويسة", "Please specify the picture of the header", CType(MsgBoxStyle.Exclamation + _
                     MsgBoxStyle.OkOnly, MsgBoxStyle))
            tcMain.SelectedTab = tpReportPicture
            Return False
        End If

        ' Alignment is only required while its combo is enabled, and
        ' EnableReportPictureControlsByViewMode disables it for FitWidth.
        If cboReportPictureAlignment.Enabled Then
            If cboReportPictureAlignment.Text = "" Then
                MsgBoxEx("أدخل محاذاة صورة الترويسة", "Please specify the alignment of header's picture", CType(MsgBoxStyle.Exclamation + _
                         MsgBoxStyle.OkOnly, MsgBoxStyle))
                tcMain.SelectedTab = tpReportPicture
                cboReportPictureAlignment.Focus()
                Return False
            End If
        End If

        If cboReportPictureViewMode.Text = "" Then
            MsgBoxEx("أدخل نمط إظهار صورة الترويسة", "Please specify the view mode of header's picture", CType(MsgBoxStyle.Exclamation + _
                     MsgBoxStyle.OkOnly, MsgBoxStyle))
            tcMain.SelectedTab = tpReportPicture
            cboReportPictureViewMode.Focus()
            Return False
        End If

        ' Left and top are checked only for a specific alignment, each within 0 to 200.
        If cboReportPictureAlignment.SelectedIndex = ReportPictureAlignmentsEnum.UseSpecific Then
            If Not ValidateNumber(txtReportPictureLeft.Text, 0, 200) Then
                MsgBoxEx("أدخل قيمة بين 0 و 200", "Please enter a value between 0 and 200", CType(MsgBoxStyle.Exclamation + _
                         MsgBoxStyle.OkOnly, MsgBoxStyle))
                tcMain.SelectedTab = tpReportPicture
                txtReportPictureLeft.Focus()
                Return False
            End If

            If Not ValidateNumber(txtReportPictureTop.Text, 0, 200) Then
                MsgBoxEx("أدخل قيمة بين 0 و 200", "Please enter a value between 0 and 200", CType(MsgBoxStyle.Exclamation + _
                         MsgBoxStyle.OkOnly, MsgBoxStyle))
                tcMain.SelectedTab = tpReportPicture
                txtReportPictureTop.Focus()
                Return False
            End If
        End If

        ' Width and height are checked only for a specific view mode, within 10 to 200.
        If cboReportPictureViewMode.SelectedIndex = ReportPictureViewModesEnum.UseSpecific Then
            If Not ValidateNumber(txtReportPictureWidth.Text, 10, 200) Then
                MsgBoxEx("أدخل قيمة بين 10 و 200", "Please enter a value between 10 and 200", CType(MsgBoxStyle.Exclamation + _
                         MsgBoxStyle.OkOnly, MsgBoxStyle))
                tcMain.SelectedTab = tpReportPicture
                txtReportPictureWidth.Focus()
                Return False
            End If
            If Not ValidateNumber(txtReportPictureHeight.Text, 10, 200) Then
                MsgBoxEx("أدخل قيمة بين 10 و 200", "Please enter a value between 10 and 200", CType(MsgBoxStyle.Exclamation + _
                         MsgBoxStyle.OkOnly, MsgBoxStyle))
                tcMain.SelectedTab = tpReportPicture
                txtReportPictureHeight.Focus()
                Return False
            End If
        End If

        Return lValid
    End Function

    ''' <summary>
    ''' Returns True only for non-empty numeric text within the inclusive range; otherwise it ends
    ''' without a Return and yields False. With a range of 10 to 200, "150" passes, while "5", "250"
    ''' and "" give False.
    ''' </summary>
    Private Function ValidateNumber(ByVal pValue As String, ByVal pMinValue As Integer, ByVal pMaxValue As Integer) As Boolean
        If pValue <> "" AndAlso _
           IsNumeric(pValue) AndAlso _
           (CInt(pValue) >= pMinValue And CInt(pValue) <= pMaxValue) Then Return True
    End Function

#End Region

#Region " Form Image Functions "

    ''' <summary>
    ''' Writes the image into a temp file as a bitmap. The background temp file is the target unless
    ''' pIsReportHeader selects a fresh file from GetTempFileName.
    ''' </summary>
    Private Sub SaveImageToTemp(ByVal pImageFileName As String, Optional ByVal pIsReportHeader As Boolean = False)
        Try
            Dim lOriginalImage As Drawing.Image
            Dim lTempFileName As String
            If pIsReportHeader Then
                lTempFileName = GetTempFileName()
            Else
                lTempFileName = MRConstants.BackgroundImageTempFileName
            End If
            ' When the source already is the background temp file, nothing is done, so an
            ' unchanged background is not copied onto itself.
            If pImageFileName <> MRConstants.BackgroundImageTempFileName Then
                ' Only the last three characters are compared. "sky.jpg" gives "JPG", so the image
                ' is loaded and re-saved as a bitmap; "sky.bmp" gives "BMP" and the file is copied
                ' over the target as it is.
                If UCase(Strings.Right(pImageFileName, 3)) <> "BMP" Then
                    lOriginalImage = Drawing.Image.FromFile(pImageFileName)
                    Try
                        lOriginalImage.Save(lTempFileName, Imaging.ImageFormat.Bmp)
                    Finally
                        ' The loaded image is disposed in its own Finally, even if Save throws.
                        lOriginalImage.Dispose()
                    End Try
                Else
                    File.Copy(pImageFileName, lTempFileName, True)
                End If
            End If
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Re-encodes the chosen picture as JPEG in a temp file and stores those bytes, plus the
    ''' original pixel size, in the binder's current row. It returns the loaded image, or Nothing if
    ''' an error was reported.
    ''' </summary>
    Private Function SaveReportPictureToDatabase(ByVal pFileName As String) As Drawing.Image
        Try
            Dim lImage As Drawing.Image = Drawing.Image.FromFile(pFileName)
            'Convert the image to a byte array
            Dim lTempFileName As String = GetTempFileName()
            Dim lSR As StreamReader = Nothing
            Try
                lImage.Save(lTempFileName, Imaging.ImageFormat.Jpeg)
                lSR = New StreamReader(lTempFileName)
                ' The array is sized from the file length. For a 48,000-byte JPEG, UBound is 47999
                ' and the Read call asks for 48000 bytes.
                Dim lImageArray(CInt(lSR.BaseStream.Length) - 1) As Byte
                Dim lDRV As DataRowView = dbReportPicture.CurrentRowView
                lSR.BaseStream.Read(lImageArray, 0, UBound(lImageArray) + 1)
                lDRV.Item("PictureData") = lImageArray
                lSR.Close()
                'Save the image's properties
                lDRV.Item("PictureWidth") = lImage.Width
                lDRV.Item("PictureHeight") = lImage.Height
                lDRV.Item("IsActive") = True
                ' Resets the report viewer's IsReportHeaderLoaded flag after the row changes.
                frmReportViewer.IsReportHeaderLoaded = False
                Return lImage
            Finally
                ' Closing again here covers an early exception. The temp file is always deleted,
                ' so only the bytes in the row remain.
                If lSR IsNot Nothing Then lSR.Close()
                File.Delete(lTempFileName)
            End Try
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Function

#End Region

    Private Sub btnBrowseAlienationTemplateFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseAlienationTemplateFile.Click
        Dim lFileName As String = ShowOpenFileDialog(txtAlienationTemplateFile.Text, OpenFileType.RTF)
        If lFileName <> "" Then txtAlienationTemplateFile.Text = lFileName
    End Sub

    Private Sub btnBrowseAlienationFilesPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseAlienationFilesPath.Click
        Dim lPath As String = BrowseForFolder(Me)
        If lPath <> "" Then txtAlienationFilesPath.Text = lPath
    End Sub

    ''' <summary>
    ''' The dialog starts from the last chosen picture and remembers the new choice. On cancel
    ''' nothing is stored and the function returns Nothing.
    ''' </summary>
    Private Function AddNewReportPicture() As Drawing.Image
        Dim lFileName As String = ShowOpenFileDialog(gReportPictureCacheFileName, OpenFileType.ReportPicture)
        If lFileName <> "" Then
            gReportPictureCacheFileName = lFileName
            Return SaveReportPictureToDatabase(lFileName)
        End If
    End Function

    ''' <summary>
    ''' Toggles every direct child of the picture tab except labels and group boxes. Width and
    ''' height are set explicitly as well.
    ''' </summary>
    Private Sub EnableReportPictureControls(ByVal pEnable As Boolean)
        For Each lControl As Control In tpReportPicture.Controls
            If Not TypeOf lControl Is Label Then
                If Not TypeOf lControl Is GroupBox Then
                    lControl.Enabled = pEnable
                End If
            End If
        Next
        txtReportPictureWidth.Enabled = pEnable
        txtReportPictureHeight.Enabled = pEnable
        ' The display checkbox stays enabled, so the user can turn the picture back on after
        ' disabling the other controls.
        chkDisplayReportPicture.Enabled = True
        ' After enabling, the view mode rules run again so width, height and alignment are not
        ' left enabled when the mode forbids them.
        If pEnable Then EnableReportPictureControlsByViewMode()
    End Sub

    Private Sub EnableReportHeaderControls(ByVal pEnabled As Boolean)
        lblReportHeader.Enabled = pEnabled
        txtReportHeaderNameA.Enabled = pEnabled
        btnEditReportHeaderText.Enabled = pEnabled
    End Sub

    ''' <summary>
    ''' Width and height can be edited only for the specific view mode; alignment is disabled for
    ''' FitWidth. ValidateReportPictureEntries follows the same rules.
    ''' </summary>
    Private Sub EnableReportPictureControlsByViewMode()
        Dim lViewMode As ReportPictureViewModesEnum = CType(cboReportPictureViewMode.SelectedIndex, ReportPictureViewModesEnum)
        txtReportPictureHeight.Enabled = (lViewMode = ReportPictureViewModesEnum.UseSpecific)
        txtReportPictureWidth.Enabled = (lViewMode = ReportPictureViewModesEnum.UseSpecific)
        cboReportPictureAlignment.Enabled = Not (lViewMode = ReportPictureViewModesEnum.FitWidth)
    End Sub

    ''' <summary>
    ''' Left and top are editable only for the specific alignment, matching the range checks in
    ''' ValidateReportPictureEntries.
    ''' </summary>
    Private Sub EnableReportPictureControlsByAlignment()
        Dim lAlignment As ReportPictureAlignmentsEnum = CType(cboReportPictureAlignment.SelectedIndex, ReportPictureAlignmentsEnum)
        txtReportPictureLeft.Enabled = (lAlignment = ReportPictureAlignmentsEnum.UseSpecific)
        txtReportPictureTop.Enabled = (lAlignment = ReportPictureAlignmentsEnum.UseSpecific)
    End Sub

    ''' <summary>
    ''' Keeps the header text controls in step with the checkbox, including when ReadValues sets
    ''' Checked on load.
    ''' </summary>
    Private Sub chkDisplayReportHeader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayReportHeader.CheckedChanged
        EnableReportHeaderControls(chkDisplayReportHeader.Checked)
    End Sub
End Class
