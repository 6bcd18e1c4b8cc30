' Shows a screenshot file with two display modes: scaled to fit the window, or actual size inside
' a scrolling panel. The constructor loads the image at once, so an empty path or missing file
' throws before the form is shown. The Load event and the Fit button both apply fit mode, and the
' Actual Size button undoes it. The form owns an in-memory bitmap copy and disposes it when
' closed.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Public Class ScreenshotViewerForm

    Private _image As Image
    Private _imagePath As String

    Public Sub New(imagePath As String, displayName As String)
        InitializeComponent()
        _imagePath = imagePath
        lblFileName.Text = displayName
        LoadScreenshot()
    End Sub

    Private Sub LoadScreenshot()
        If String.IsNullOrWhiteSpace(_imagePath) Then Throw New ArgumentException("The screenshot path is empty.", NameOf(_imagePath))
        If Not File.Exists(_imagePath) Then Throw New FileNotFoundException("The screenshot file could not be found.", _imagePath)

        ' Copying into a new Bitmap and disposing the source releases the file lock that
        ' Image.FromFile holds for the image's lifetime.
        Using sourceImage As Image = Image.FromFile(_imagePath)
            _image = New Bitmap(sourceImage)
        End Using

        picScreenshot.Image = _image
        picScreenshot.SizeMode = PictureBoxSizeMode.Zoom
    End Sub

    Private Sub ScreenshotViewerForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FitImage()
    End Sub

    Private Sub btnFit_Click(sender As Object, e As EventArgs) Handles btnFit.Click
        FitImage()
    End Sub

    Private Sub btnActualSize_Click(sender As Object, e As EventArgs) Handles btnActualSize.Click
        If _image Is Nothing Then Return
        ' Undocking with AutoSize lets the picture box take the image's pixel size, so the host
        ' panel's AutoScroll shows scrollbars; scrolling starts at the top-left.
        picScreenshot.Dock = DockStyle.None
        picScreenshot.SizeMode = PictureBoxSizeMode.AutoSize
        picScreenshot.Size = _image.Size
        picScreenshot.Location = New Point(10, 10)
        pnlImageHost.AutoScroll = True
        pnlImageHost.AutoScrollPosition = New Point(0, 0)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Fill docking with Zoom scales the image to the panel and keeps its aspect ratio, so no
    ''' scrolling is needed.
    ''' </summary>
    Private Sub FitImage()
        picScreenshot.Dock = DockStyle.Fill
        picScreenshot.SizeMode = PictureBoxSizeMode.Zoom
        pnlImageHost.AutoScroll = False
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        ' The image is detached from the picture box before disposal so the control never paints a
        ' disposed bitmap.
        If picScreenshot.Image IsNot Nothing Then
            picScreenshot.Image = Nothing
        End If

        If _image IsNot Nothing Then
            _image.Dispose()
            _image = Nothing
        End If

        MyBase.OnFormClosed(e)
    End Sub
End Class
