' Provides a picture control that lets the user pick, clear, view and zoom an image, and persists
' it in the RCON0PPR table under a Guid key that is the control's Value. Setting Value loads that
' row. Its storage type decides whether bytes are decoded from PictureData or a file is opened
' from PicturePath, and then the stored view mode is applied. Toolbar edits set a dirty flag. When
' the attached DataBinder raises AfterCommit, the picture is written back: the row is deleted if
' the image was cleared, otherwise it is inserted when missing and then updated. The Image and
' ViewMode properties keep the toolbar buttons and the picture box size in step with the current
' image.
Imports System.Drawing.Imaging
Imports SharedLibrary.SharedLibraryData
Imports SharedLibrary.SharedLibraryShared
Imports SharedLibrary.SharedLibrarySharedComponents
Imports System.IO

''' <summary>
''' Shared.PictureManager
''' </summary>
Public Class PictureManager
    Implements SharedLibrary.IEControl, SharedLibrary.IUnmirrorable

    Public Event AfterUpdate As SharedLibrary.IEControl.AfterUpdateEventHandler Implements SharedLibrary.IEControl.AfterUpdate
    Public Event BeforeUpdate As SharedLibrary.IEControl.BeforeUpdateEventHandler Implements SharedLibrary.IEControl.BeforeUpdate
    ''' <summary>
    ''' Changed is raised through OnChanged after edits to the image or view mode. ValueChanged is
    ''' raised through OnValueChanged whenever the Guid key changes or a new image is assigned.
    ''' </summary>
    Public Event Changed As SharedLibrary.IEControl.ChangedEventHandler Implements SharedLibrary.IEControl.Changed
    Public Event ValueChanged As SharedLibrary.IEControl.ValueChangedEventHandler Implements SharedLibrary.IEControl.ValueChanged

#Region "Initialization"

    ''' <summary>
    ''' Initializes this instance.
    ''' </summary>
    Private Sub InitializeOnNew()
        InitializePorperties()
    End Sub

    ''' <summary>
    ''' Initializes the properties.
    ''' </summary>
    Private Sub InitializePorperties()
        With gImageFileDialog
            ' Only the label before the bar depends on IsArabic. The pattern after it is the same
            ' list of six extensions in both languages.
            .Filter = CType(IIf(SharedLibrary.SLConstants.IsArabic, "ملف صورة", "All Pictures"), String) & _
            " (*.bmp,*.jpg,*.jpeg,*.gif,*.tif,*.png)|*.bmp;*.jpg;*.jpeg;*.gif;*.tif;*.png"
            .InitialDirectory = MRConstants.ImagesPath
        End With

        With lblError
            .Location = New Point(0, 0)
            .AutoSize = True
        End With

        ' Every view button starts disabled because no image is loaded yet. Actual Size starts
        ' pushed to match the OriginalSize default of gViewMode.
        tbbEmpty.Enabled = False
        tbbEmpty.ToolTipText = SwitchStrings("إفراغ", "Clear")
        tbbView.Enabled = False
        tbbView.ToolTipText = SwitchStrings("معاينة", "View")
        tbbFitWidth.Enabled = False
        tbbFitWidth.ToolTipText = SwitchStrings("ملىء العرض", "Fit Width")
        tbbActualSize.Enabled = False
        tbbActualSize.ToolTipText = SwitchStrings("الحجم الأصلي", "Actual Size")
        tbbActualSize.Pushed = True

        ' Browse is never disabled, so an image can always be picked, even into an empty control.
        tbbBrowse.ToolTipText = SwitchStrings("استعراض...", "Browse...")

        ' This is only consulted on save when gUseDefaultImageStorageType is turned off, and it is
        ' also the storage type written into the row by SaveImage.
        gImageStorageType = MRConstants.ImageStorageType

    End Sub

#End Region

#Region "Gathered Values"

    ''' <summary>
    ''' A single dialog is reused, so BrowseForImage can preselect the last file chosen or loaded.
    ''' </summary>
    Private gImageFileDialog As New OpenFileDialog

#End Region

#Region "Methods Managers"

    ''' <summary>
    ''' Manages the update picture event.
    ''' </summary>
    Private Sub ManageUpdatePicture()
        Try
            Dim Path As String = BrowseForImage()

            ' BrowseForImage returns Nothing on cancel, and in VB Nothing compares equal to "", so
            ' cancelling leaves the current picture untouched.
            If Path = "" Then Exit Sub

            ' The new image is loaded before the old one is touched, so if FromFile throws, the
            ' current picture stays shown. The old image is disposed only after the swap, because
            ' the picture box no longer references it at that point.
            Dim NewImage As Image = Image.FromFile(Path)
            Dim OldImage As Image = picMain.Image

            Me.Image = NewImage
            If OldImage IsNot Nothing Then OldImage.Dispose()
            gImageFileName = Path

            ' Marks the picture for writing on the next AfterCommit.
            gDirty = True

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Falls off the end without a Return when the dialog is not confirmed, which yields Nothing.
    ''' </summary>
    Private Function BrowseForImage() As String
        gImageFileDialog.FileName = gImageFileName
        Dim Ret As DialogResult = gImageFileDialog.ShowDialog

        If Ret = DialogResult.OK Then
            Return gImageFileDialog.FileName
        End If
    End Function

#End Region

#Region "Public Interface"

    ''' <summary>
    ''' Manages picture value.
    ''' </summary>
    ''' <remarks>If we changed value from control, then a row in the data base should be added.
    ''' This action should even be done even if user never update the picture.</remarks>
    Private Sub EnsurePictureRowExists()
        ' Inserts the key row only when no row with this ID exists. This lets the later UPDATE in
        ' SaveImage always find a row, and calling it twice inserts nothing extra.
        If IsVoid(DLookUp("SELECT ID FROM RCON0PPR WHERE ID = " & _
            PrepareValue(gValue, DataTypeEnum.dtGUID))) Then

            ' An empty Guid is never inserted. A fresh key is created first, and listeners are
            ' told the bound value changed so the new key can be stored in the bound record.
            If gValue = [Guid].Empty Then
                gValue = [Guid].NewGuid()
                OnValueChanged()
            End If

            RunSql(SharedLibraryResourcesManager.OleMainConnection, _
                "INSERT INTO RCON0PPR (ID) VALUES (" & _
                PrepareValue(gValue, DataTypeEnum.dtGUID) & ")")
        End If
    End Sub

    ''' <summary>
    ''' Empty the picture from control.
    ''' </summary>
    Private Sub EmptyPicture()
        Try
            ' The picture box is cleared directly rather than through the Image property, so
            ' ValueChanged and ImageChanged are not raised here, only Changed.
            If Not IsNothing(picMain.Image) Then
                With picMain
                    .Image.Dispose()
                    .Image = Nothing
                    ' Passing through Normal with a zero size before returning to AutoSize
                    ' collapses the box to nothing instead of keeping the old image's dimensions.
                    .SizeMode = PictureBoxSizeMode.Normal
                    .Size = New Size(0, 0)
                    .SizeMode = PictureBoxSizeMode.AutoSize
                End With
            End If

            tbbEmpty.Enabled = False
            tbbView.Enabled = False
            tbbActualSize.Pushed = True
            tbbFitWidth.Enabled = False
            tbbActualSize.Enabled = False

            OnChanged()

            ' With the image now Nothing and the flag set, the next save deletes the row through
            ' DeletePicture.
            gDirty = True

        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The label sits at the top-left corner with AutoSize on, so it grows to fit multi-line
    ''' messages such as the missing-file notice in LoadImage.
    ''' </summary>
    Private Sub ShowErrorLabel(ByVal pErrorMessage As String)
        lblError.Text = pErrorMessage
    End Sub

#End Region

#Region "Public Interface"

    ''' <summary>
    ''' Gets or sets the image shown in the control.
    ''' </summary>
    ''' <value>The image shown in the control.</value>
    ''' <remarks>PictureManager.
    ''' If image is nothing, empty button is diabled.
    ''' Otherwise, empty button is enabled.</remarks>
    <System.ComponentModel.DefaultValue(GetType(System.Drawing.Image), "")> _
    Public Property Image() As System.Drawing.Image
        Get
            Return picMain.Image
        End Get
        Set(ByVal newImage As System.Drawing.Image)
            ' This is a reference comparison, so assigning the same Image object again raises no
            ' events and leaves the dirty state as it is.
            If picMain.Image Is newImage Then Exit Property

            picMain.Image = newImage

            Dim IsEnabled As Boolean = newImage IsNot Nothing

            tbbEmpty.Enabled = IsEnabled
            tbbActualSize.Enabled = IsEnabled
            tbbFitWidth.Enabled = IsEnabled
            tbbView.Enabled = IsEnabled

            ' A 1×1 size is used when there is no image, so an empty box takes no visible space in
            ' the container.
            If Not IsEnabled Then
                picMain.Size = New Size(1, 1)
            End If

            ' Resetting gViewMode first makes the ViewMode setter see a change and run its Fit
            ' Width layout. Without it, the early exit would keep the previous image's height.
            If IsEnabled AndAlso gViewMode = ImageViewModesEnum.FitWidth Then
                ' The Fit Width layout is sized from the image, so it is laid out again for the
                ' new image without changing the dirty state.
                Dim WasDirty As Boolean = gDirty
                gViewMode = ImageViewModesEnum.OriginalSize
                ViewMode = ImageViewModesEnum.FitWidth
                gDirty = WasDirty
            End If

            'If the field doesn't have a value, then create one.
            ' The value is created in the same way as in EnsurePictureRowExists procedure.
            If IsVoid(gValue) Then gValue = [Guid].NewGuid

            ' Value is reported first so listeners see any new Guid before ImageChanged and
            ' Changed arrive.
            OnValueChanged()
            OnImageChanged()
            OnChanged()
        End Set
    End Property

    Public Event ImageChanged(ByVal sender As Object)

    ''' <summary>
    ''' Holds the requested mode even while no image is shown, so a later image assignment can
    ''' reapply Fit Width.
    ''' </summary>
    Private gViewMode As ImageViewModesEnum = ImageViewModesEnum.OriginalSize
    ''' <summary>
    ''' Gets or sets image view mode.
    ''' </summary>
    ''' <value>Image view mode.</value>
    Public Property ViewMode() As ImageViewModesEnum
        Get
            Return gViewMode
        End Get
        Set(ByVal Value As ImageViewModesEnum)
            ' The new mode is stored before the image check, so choosing a mode with no picture
            ' still takes effect when an image arrives.
            If Value = ViewMode Then Exit Property
            gViewMode = Value

            Dim img As Image = picMain.Image
            If IsNothing(img) Then Exit Property

            Select Case gViewMode
                Case ImageViewModesEnum.OriginalSize
                    With picMain
                        .SizeMode = PictureBoxSizeMode.AutoSize
                        .Size = picMain.Image.Size
                        tbbActualSize.Pushed = True
                        tbbFitWidth.Pushed = False
                    End With

                Case ImageViewModesEnum.FitWidth
                    With picMain
                        .SizeMode = PictureBoxSizeMode.Normal
                        ' The box is shrunk and pending messages are processed so the container
                        ' updates its layout before its client width is read.
                        .Size = New Size(0, 0)
                        Application.DoEvents()
                        .Width = pnlPictureContainer.ClientSize.Width
                        ' The `/` operator yields a Double, so the height keeps the aspect ratio.
                        ' For example, an 800×600 image in a 400-pixel-wide container gives 600 ×
                        ' (400 / 800) = 300.
                        .Height = img.Height * (picMain.Width / img.Width)
                        .SizeMode = PictureBoxSizeMode.StretchImage
                        tbbFitWidth.Pushed = True
                        tbbActualSize.Pushed = False
                    End With

            End Select
            pnlPictureContainer.Refresh()
            OnChanged()
            ' A mode change counts as an edit because ViewMode is saved in the row with the
            ' picture.
            gDirty = True
            OnViewModeChanged()
        End Set
    End Property

    ''' <summary>
    ''' Occurres when the view mode changes.
    ''' </summary>
    Public Event ViewModeChanged(ByVal sender As Object)

#End Region

#Region " Initialization "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitializeOnNew()
    End Sub

#End Region

    ''' <summary>
    ''' This is the storage type used on save when gUseDefaultImageStorageType is False.
    ''' </summary>
    Private gImageStorageType As ImageStorageTypesEnum = ImageStorageTypesEnum.StoreImage
    ''' <summary>
    ''' While True, saving follows the application-wide MRConstants.ImageStorageType instead of
    ''' gImageStorageType.
    ''' </summary>
    Private gUseDefaultImageStorageType As Boolean = True

#Region "Events"

    ''' <summary>
    ''' Each On* helper reports a handler's exception through ErrorMessage instead of letting it
    ''' reach the code that raised the event.
    ''' </summary>
    Protected Overridable Sub OnChanged()
        Try
            RaiseEvent Changed(Me)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Protected Overridable Sub OnValueChanged()
        Try
            RaiseEvent ValueChanged(Me)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Protected Overridable Sub OnImageChanged()
        Try
            RaiseEvent ImageChanged(Me)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

    Protected Overridable Sub OnViewModeChanged()
        Try
            RaiseEvent ViewModeChanged(Me)
        Catch ex As Exception
            ErrorMessage(ex, True)
        End Try
    End Sub

#End Region

#Region "IEControl Implementations"

    Private gBoundColumnName As String
    Public Property BoundColumnName() As String Implements SharedLibrary.IEControl.BoundColumnName
        Get
            Return gBoundColumnName
        End Get
        Set(ByVal Value As String)
            gBoundColumnName = Value
        End Set
    End Property

    'Not used
    Public Property CriteriaColumnDataType() As SharedLibrary.SharedLibraryShared.DataTypeEnum Implements SharedLibrary.IEControl.CriteriaColumnDataType
        Get
        End Get
        Set(ByVal Value As SharedLibrary.SharedLibraryShared.DataTypeEnum)
        End Set
    End Property

    'Not used
    Public Property CriteriaColumnName() As String Implements SharedLibrary.IEControl.CriteriaColumnName
        Get
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    'Not used
    Public Property CriteriaOperator() As SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum Implements SharedLibrary.IEControl.CriteriaOperator
        Get
        End Get
        Set(ByVal Value As SharedLibrary.SharedLibraryData.ComparisonOperatorWithWildCardsEnum)
        End Set
    End Property

    'Not used
    Public Property CriteriaType() As SharedLibrary.SharedLibraryData.CriteriaTypeEnum Implements SharedLibrary.IEControl.CriteriaType
        Get
        End Get
        Set(ByVal Value As SharedLibrary.SharedLibraryData.CriteriaTypeEnum)
        End Set
    End Property

    Private gDataBinder As SharedLibrary.DataBinder
    Public Property DataBinder() As SharedLibrary.DataBinder Implements SharedLibrary.IEControl.DataBinder
        Get
            Return gDataBinder
        End Get
        Set(ByVal Value As SharedLibrary.DataBinder)
            ' Registration is moved from the previous binder to the new one before the field is
            ' replaced, since the helper receives both.
            ManageControlRegisteration(Me, gDataBinder, Value)
            gDataBinder = Value
            AddEventHandlersOnDataBinder()
        End Set
    End Property

    Private Sub AddEventHandlersOnDataBinder()
        If Not gDataBinder Is Nothing Then
            ' This connects the save step to the binder's commit, so the picture is written only
            ' after the bound record has been committed.
            AddHandler gDataBinder.AfterCommit, AddressOf DataBinder_AfterCommit
        End If
    End Sub

    Private Sub DataBinder_AfterCommit(ByVal sender As Object)
        SavePictureToDatabase()
    End Sub

    Public Function GetCriteria(ByVal pCriteriaTarget As SharedLibrary.SharedLibraryData.ConditionTargetEnum) As String Implements SharedLibrary.IEControl.GetCriteria

    End Function

    'Not used
    Public Property QueryManager() As SharedLibrary.QueryManager Implements SharedLibrary.IEControl.QueryManager
        Get
        End Get
        Set(ByVal Value As SharedLibrary.QueryManager)
        End Set
    End Property

    Private gRaiseChangedEvent As Boolean
    Public Property RaiseChangedEvent() As Boolean Implements SharedLibrary.IEControl.RaiseChangedEvent
        Get
            Return gRaiseChangedEvent
        End Get
        Set(ByVal Value As Boolean)
            gRaiseChangedEvent = Value
        End Set
    End Property

    Private gValue As [Guid]
    Public Property Value() As Object Implements SharedLibrary.IEControl.Value
        Get
            Return gValue
        End Get
        Set(ByVal Value As Object)
            ' CType turns a Nothing value into Guid.Empty. Assigning the current key again skips
            ' the reload, so the picture is not reread from the database.
            If gValue = CType(Value, [Guid]) Then Exit Property
            gValue = CType(Value, [Guid])
            OnValueChanged()
            ' Loading always follows the key change, because every lookup uses
            ' PictureTableCondition built from gValue.
            LoadImage()
        End Set
    End Property

    Private Sub LoadImage()
        Dim Img As Image
        Dim StorageType As ImageStorageTypesEnum
        ' The stored PictureStorageType of the row, not the current setting, decides how this
        ' record's picture is read.
        StorageType = CType( _
            nvInteger(DLookUp("SELECT PictureStorageType FROM RCON0PPR WHERE " & PictureTableCondition)), _
            ImageStorageTypesEnum)

        Select Case StorageType

            Case ImageStorageTypesEnum.StoreImage
                Img = GetImageFromDatabase()

            Case ImageStorageTypesEnum.StorePath
                Dim Path As String = nvString( _
                    DLookUp("SELECT PicturePath FROM RCON0PPR WHERE " & PictureTableCondition))

                ' With an empty stored path no file is loaded, so the picture is cleared and the
                ' stored view mode is applied.
                If Path = "" Then Exit Select
                ' Stored paths go through GetFullImageFileName before opening, and chosen paths go
                ' through PrepareImageFileName when saving.
                Path = GetFullImageFileName(Path)

                Try
                    Img = Image.FromFile(Path)
                    gImageFileName = Path
                Catch ex As Exception
                    ErrorMessage(ex, True)
                    ' The picture stays empty in this case. The label shows the unresolved path so
                    ' the user can see which file could not be opened.
                    ShowErrorLabel("ملف الصورة" & vbCrLf & vbCrLf _
                     & Path & vbCrLf & vbCrLf & _
                     "غير موجود, قد يكون الملف نقل أو تم تغيير اسمه أو حذف")
                End Try
        End Select

        ' This assignment goes through the Image property, so the toolbar state, events and Fit
        ' Width layout are applied to the loaded picture.
        Image = Img
        If Img Is Nothing Then
            picMain.Size = New Size(1, 1)
        End If

        ' The stored mode is applied after the image is set, so Fit Width can size itself from the
        ' loaded image.
        ViewMode = GetViewModeFromDataBase()
        ' A record just loaded has no unsaved picture change.
        gDirty = False
    End Sub

    Private Function GetViewModeFromDataBase() As ImageViewModesEnum
        Return CType( _
            nvInteger(DLookUp("SELECT ViewMode FROM RCON0PPR WHERE " & PictureTableCondition)), _
            ImageViewModesEnum)
    End Function

    Private Function SavePictureToDatabase() As Boolean
        ' Nothing is written unless a browse, clear or mode change happened since the last load or
        ' save. Returns False in that case and when an exception is caught.
        If Not gDirty Then Exit Function
        Try
            Dim img As Image = Image
            ' A cleared picture removes the whole row instead of updating it.
            If img Is Nothing Then
                DeletePicture()
                Return True
            End If
            EnsurePictureRowExists()

            Dim StorageType As ImageStorageTypesEnum

            If gUseDefaultImageStorageType Then
                StorageType = MRConstants.ImageStorageType
            Else
                StorageType = gImageStorageType
            End If

            'If storage is defined then current setting is not matter
            Select Case StorageType
                Case ImageStorageTypesEnum.StoreImage
                    ' The image is always re-encoded as JPEG through a temporary file. The file is
                    ' read back into a byte array of exactly its length and then deleted before
                    ' the bytes are stored.
                    Dim TempFile As String = GetTempFileName() 'Create temp file
                    Dim Fs As StreamReader
                    Dim imagebytes() As Byte

                    img.Save(TempFile, ImageFormat.Jpeg)
                    Fs = New StreamReader(TempFile)
                    ReDim imagebytes(CType(Fs.BaseStream.Length - 1, Integer))
                    Fs.BaseStream.Read(imagebytes, 0, UBound(imagebytes) + 1)
                    Fs.Close()
                    File.Delete(TempFile)

                    SaveImage(imagebytes)

                Case ImageStorageTypesEnum.StorePath
                    ' Path storage writes no image bytes. Only the file name, storage type and
                    ' view mode are updated.
                    SaveImage()

            End Select

            ' The flag is cleared only after a successful write, so a failed save is retried on
            ' the next commit.
            gDirty = False
            Return True

        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Private Sub DeletePicture()
        ' Removes the row for the current key. The key itself stays in gValue, so a later picture
        ' is stored under the same Guid.
        RunSql(SharedLibraryResourcesManager.OleMainConnection, _
            "DELETE FROM RCON0PPR WHERE ID = " & _
            PrepareValue(gValue, DataTypeEnum.dtGUID))
    End Sub

    Private Sub SaveImage()
        SaveImage(Nothing)
    End Sub

    Const ImageDataColumnName As String = "PictureData"
    Const imagePathColumnName As String = "PicturePath"
    ''' <summary>
    ''' The image bytes go through an OleDb parameter bound to the positional `?` placeholder. The
    ''' other values are inlined into the SQL text.
    ''' </summary>
    Private Sub SaveImage(ByVal pPictureData() As Byte)
        Dim SQL As String
        Dim Cmd As OleDb.OleDbCommand

        Try
            SQL = "UPDATE RCON0PPR SET " & ImageDataColumnName & " = ?, " & _
                imagePathColumnName & " = " & _
                PrepareValue(PrepareImageFileName(gImageFileName)) & _
                ", PictureStorageType = " & gImageStorageType & _
                ", ViewMode = " & ViewMode & _
                " WHERE " & PictureTableCondition

            Cmd = New OleDb.OleDbCommand
            If Not pPictureData Is Nothing Then
                ' The parameter size is the array length. For example, a 2,048-byte array has
                ' UBound 2047, giving 2047 + 1 = 2048.
                Dim Param As New OleDb.OleDbParameter( _
                    "@PictureData", OleDb.OleDbType.Binary, UBound(pPictureData) + 1, _
                    Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), _
                    ImageDataColumnName, Data.DataRowVersion.Current, pPictureData)
                Cmd.Parameters.Add(Param)
            Else
                ' This removal only matches while ImageDataColumnName is "PictureData" and the SQL
                ' text keeps exactly "PictureData = ?,". It drops the placeholder so the command
                ' has no unbound parameter.
                SQL = SQL.Replace("PictureData = ?,", "")
            End If

            With Cmd
                .Connection = SharedLibraryResourcesManager.OleMainConnection
                .CommandText = SQL
            End With
            Cmd.ExecuteNonQuery()

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' A NULL or missing PictureData yields no image instead of an error. Decoding failures are
    ''' reported and also return Nothing.
    ''' </summary>
    Private Function GetImageFromDatabase() As Image
        Dim TempFile As String = GetTempFileName() 'Create temp file
        Dim imagebytes() As Byte = _
            CType(nz(DLookUp("SELECT PictureData FROM RCON0PPR WHERE " & PictureTableCondition), Nothing), Byte())

        'Check that buffer array is not NULL (causes error)
        If Not IsArray(imagebytes) Then Return Nothing

        ' The memory stream is left open, because a GDI+ image created from a stream needs that
        ' stream for the image's lifetime.
        Dim ms As New MemoryStream(imagebytes)
        Try
            Return Image.FromStream(ms)
        Catch ex As Exception
            SharedLibrary.SharedLibraryShared.ErrorMessage(ex, True)
        End Try
    End Function

    Private ReadOnly Property PictureTableCondition() As String
        Get
            ' Used by every lookup in LoadImage, GetViewModeFromDataBase, GetImageFromDatabase and
            ' SaveImage, so they all target the row keyed by the current gValue.
            Return " ID = " & PrepareValue(gValue)
        End Get
    End Property

#Region " IEControl Not Implemented Issues "

    Public Function IsDirty() As Boolean Implements SharedLibrary.IEControl.IsDirty

    End Function

    Public Function IsValid() As SharedLibrary.SharedLibraryData.InvalidationTypeEnum Implements SharedLibrary.IEControl.IsValid

    End Function

    Public Function ShowInvalidationMessage() As System.Windows.Forms.DialogResult Implements SharedLibrary.IEControl.ShowInvalidationMessage

    End Function

#End Region

#End Region

#Region "View Image"

    Private Sub ViewImage()
        ' The viewer is modal and receives the current image and view mode, so it opens in the
        ' same zoom state as the control.
        If Image Is Nothing Then Exit Sub

        Dim Arg As New frmImageViewer.ImageViewerInfo(Image, ViewMode)
        Dim V As New frmImageViewer(Arg)
        V.ShowDialog(Nothing)
    End Sub

#End Region

#Region "ShowControls Property"

    Private gShowControls As Boolean = True
    Public Property ShowControls() As Boolean
        Get
            Return gShowControls
        End Get
        Set(ByVal Value As Boolean)
            ' The picture area takes the full control height when the toolbar panel is hidden, and
            ' leaves room for it otherwise.
            gShowControls = Value
            pnlControls.Visible = Value
            If gShowControls Then
                pnlPictureContainer.Height = Me.Height - pnlControls.Height
            Else
                pnlPictureContainer.Height = Me.Height
            End If
        End Set
    End Property

#End Region

#Region "ToolBar Events"

    ''' <summary>
    ''' The buttons are compared by reference to the toolbar fields to choose the action.
    ''' </summary>
    Private Sub tbMain_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbMain.ButtonClick
        Dim Button As System.Windows.Forms.ToolBarButton = e.Button
        '***************
        If Button Is tbbBrowse Then
            ManageUpdatePicture()
            '***************
        ElseIf Button Is tbbEmpty Then
            EmptyPicture()
            '***************
        ElseIf Button Is tbbView Then
            ViewImage()
            '***************
        ElseIf Button Is tbbActualSize Then
            ' If the click left Actual Size unpushed, that mode was already active. Pushing it
            ' back keeps one mode button down without changing the mode.
            If Not tbbActualSize.Pushed Then
                tbbActualSize.Pushed = True
                Exit Sub
            End If
            tbbFitWidth.Pushed = False
            ViewMode = ImageViewModesEnum.OriginalSize
            '***************
        ElseIf Button Is tbbFitWidth Then
            ' Same rule as Actual Size: a second click on an active Fit Width is undone and
            ' nothing else happens.
            If Not tbbFitWidth.Pushed Then
                tbbFitWidth.Pushed = True
                Exit Sub
            End If
            tbbActualSize.Pushed = False
            ViewMode = ImageViewModesEnum.FitWidth
            '***************
        End If

    End Sub

#End Region

#Region "ImageChanged Implementation"

    ''' <summary>
    ''' gImageFileName holds the last file chosen or loaded, and is saved as PicturePath. gDirty
    ''' tracks unsaved changes between load and AfterCommit.
    ''' </summary>
    Private gImageFileName As String, gDirty As Boolean


#End Region

#Region "PictureBox Events"

    ''' <summary>
    ''' Double-clicking either the picture or the empty area around it opens the same modal viewer.
    ''' </summary>
    Private Sub Picture_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles pnlPictureContainer.DoubleClick, picMain.DoubleClick
        ViewImage()
    End Sub

#End Region

    Public Structure LoadImageFromDatabaseResult
        Dim Loaded As Boolean
        Dim TempFileName As String
        Dim ViewMode As ImageViewModesEnum
    End Structure

End Class
