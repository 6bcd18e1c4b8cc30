Imports System.Drawing.Imaging

''' <summary>
''' Tests adding, viewing and removing screenshots, using real PNG files in project 1's Screenshots
''' folder so that tiles can load them.
''' </summary>
Public Class ScreenshotTests
    Inherits UiTest

    ''' <summary>
    ''' Writes a blank PNG of the given size and returns its path, so a call can sit inside an
    ''' argument list.
    ''' </summary>
    Private Shared Function SaveImage(fileName As String, width As Integer, height As Integer) As String
        Using image As New Bitmap(width, height)
            image.Save(fileName, ImageFormat.Png)
        End Using
        Return fileName
    End Function

    Private Shared Function ScreenshotsFolder() As String
        ' Screenshots live under Projects/<project id>/Screenshots; id 1 is the single project
        ' OpenMain saved.
        Return Path.Combine(AppDataFolder(), "Projects", "1", "Screenshots")
    End Function

    Private Function OpenWithScreenshot() As MainForm
        Dim main As MainForm = OpenMain(Project("Shots"))
        Directory.CreateDirectory(ScreenshotsFolder())
        SaveImage(Path.Combine(ScreenshotsFolder(), "view.png"), 64, 48)
        ' RelativePath is taken from the project folder, so this record points to
        ' Projects/1/Screenshots/view.png.
        Call New Database(AppDataFolder()).AddScreenshot(New ScreenshotRecord() With {.ProjectId = 1, .FileName = "view.png", .RelativePath = Path.Combine("Screenshots", "view.png")})
        SelectFirstProject(main)
        Return main
    End Function

    <Fact>
    Sub Add_screenshots_copies_each_chosen_image_renaming_on_a_clash()
        Dim main As MainForm = OpenMain(Project("Shots"))
        SelectFirstProject(main)
        Dim source As String = NewFolder()
        Dim first As String = SaveImage(Path.Combine(source, "shot.png"), 40, 30)
        Dim second As String = SaveImage(Path.Combine(source, "other.png"), 20, 10)
        Directory.CreateDirectory(ScreenshotsFolder())
        ' A shot.png is already there, so the copy must be renamed "shot (2).png" while other.png
        ' keeps its name.
        File.WriteAllText(Path.Combine(ScreenshotsFolder(), "shot.png"), "already there")
        ' Both paths go into one File name entry, each in quotes, which the dialog reads as two
        ' chosen files.
        Answer(ChooseFile("""" & first & """ """ & second & """"))

        main.btnAddScreenshot.PerformClick()

        Assert.True(File.Exists(Path.Combine(ScreenshotsFolder(), "shot (2).png")))
        Assert.True(File.Exists(Path.Combine(ScreenshotsFolder(), "other.png")))
        ' The names are sorted so the check does not depend on the order the records come back in.
        Dim names = New Database(AppDataFolder()).GetScreenshots(1).Select(Function(s) s.FileName).OrderBy(Function(n) n)
        Assert.Equal({"other.png", "shot (2).png"}, names)
        ' One tile for each added screenshot.
        Assert.Equal(2, main.flowScreenshots.Controls.Count)
    End Sub

    <Fact>
    Sub Tile_click_and_Open_show_the_viewer_with_fit_actual_size_and_close()
        Dim main As MainForm = OpenWithScreenshot()
        Dim imageSize As Size
        Dim actualSize, fitted, reopened As Boolean
        Answer(Sub(f)
                   Dim viewer As ScreenshotViewerForm = DirectCast(f, ScreenshotViewerForm)
                   imageSize = viewer.picScreenshot.Image.Size
                   viewer.btnActualSize.PerformClick()
                   ' Actual size undocks the picture box and gives it the image's own size, 64 by
                   ' 48 here.
                   actualSize = viewer.picScreenshot.Dock = DockStyle.None AndAlso viewer.picScreenshot.Size = imageSize
                   viewer.btnFit.PerformClick()
                   fitted = viewer.picScreenshot.Dock = DockStyle.Fill AndAlso viewer.picScreenshot.SizeMode = PictureBoxSizeMode.Zoom
                   viewer.btnClose.PerformClick()
               End Sub)

        ' A tile has no PerformClick, so RaiseMouse invokes its OnClick, which opens the viewer.
        RaiseMouse(main.flowScreenshots.Controls(0), "OnClick")

        Assert.Equal(New Size(64, 48), imageSize)
        Assert.True(actualSize)
        Assert.True(fitted)
        ' A new answer is queued because the first Answer timer disposed itself after its only
        ' step.
        Answer(Sub(f)
                   reopened = TypeOf f Is ScreenshotViewerForm
                   DirectCast(f, ScreenshotViewerForm).btnClose.PerformClick()
               End Sub)
        main.btnOpenScreenshot.PerformClick()
        Assert.True(reopened)
    End Sub

    <Fact>
    Sub Remove_screenshot_deletes_record_file_and_tile_after_yes()
        Dim main As MainForm = OpenWithScreenshot()
        ' The viewer opened by the tile click is closed at once; Yes is left for the removal
        ' confirmation.
        Answer(Sub(f) DirectCast(f, ScreenshotViewerForm).btnClose.PerformClick(), Press("Yes"))
        RaiseMouse(main.flowScreenshots.Controls(0), "OnClick")

        main.btnRemoveScreenshot.PerformClick()

        Assert.Empty(New Database(AppDataFolder()).GetScreenshots(1))
        Assert.False(File.Exists(Path.Combine(ScreenshotsFolder(), "view.png")))
        Assert.Equal(0, main.flowScreenshots.Controls.Count)
    End Sub

    <Fact>
    Sub A_screenshot_whose_file_is_missing_gets_no_tile_and_keeps_its_record()
        Dim main As MainForm = OpenMain(Project("Shots"))
        ' The record names a file that is never written.
        Call New Database(AppDataFolder()).AddScreenshot(New ScreenshotRecord() With {.ProjectId = 1, .FileName = "lost.png", .RelativePath = Path.Combine("Screenshots", "lost.png")})

        SelectFirstProject(main)

        ' The missing file gets no tile, and loading leaves its record in place.
        Assert.Equal(0, main.flowScreenshots.Controls.Count)
        Assert.Single(New Database(AppDataFolder()).GetScreenshots(1))
    End Sub
End Class
