''' <summary>
''' Shows a picture in a window of its own, scrollable, in the view mode it is opened with: actual
''' size, or stretched to the window's width with its proportions kept. Escape closes it.
''' </summary>
Public Class frmImageViewer

    ''' <summary>
    ''' What the viewer opens with: the image and its view mode.
    ''' </summary>
    Public Class ImageViewerInfo
        Public Image As Image
        Public ViewMode As ImageViewModesEnum

        Public Sub New(ByVal pImage As Image, ByVal pViewMode As ImageViewModesEnum)
            Image = pImage
            ViewMode = pViewMode
        End Sub
    End Class

    Private gViewMode As ImageViewModesEnum

    Public Sub New(ByVal pInfo As ImageViewerInfo)
        MyBase.New()
        InitializeComponent()

        gViewMode = pInfo.ViewMode
        picImage.Image = pInfo.Image
    End Sub

    ''' <summary>
    ''' The form's auto-scaling at load resizes the picture with the other controls, so the
    ''' picture is laid out after it.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ArrangeImage()
    End Sub

    ''' <summary>
    ''' In FitWidth mode the picture takes the panel's width, less the vertical scroll bar when its
    ''' height will not fit, and the height that keeps the proportions: an 800x600 image in a
    ''' 400-pixel-wide panel is drawn 400x300.
    ''' </summary>
    Private Sub ArrangeImage()
        Dim lImage As Image = picImage.Image
        If lImage Is Nothing Then Exit Sub

        If gViewMode = ImageViewModesEnum.FitWidth Then
            picImage.SizeMode = PictureBoxSizeMode.StretchImage
            Dim lWidth As Integer = pnlImage.Width
            Dim lHeight As Integer = CInt(lImage.Height * lWidth / lImage.Width)
            If lHeight > pnlImage.Height Then
                lWidth -= SystemInformation.VerticalScrollBarWidth
                lHeight = CInt(lImage.Height * lWidth / lImage.Width)
            End If
            picImage.Size = New Size(Math.Max(lWidth, 1), Math.Max(lHeight, 1))
        Else
            picImage.SizeMode = PictureBoxSizeMode.AutoSize
        End If
    End Sub

    Private Sub pnlImage_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlImage.Resize
        If gViewMode = ImageViewModesEnum.FitWidth Then ArrangeImage()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then Me.Close()
        MyBase.OnKeyDown(e)
    End Sub

End Class
