Imports WDTVMovieDBGenerator

''' <summary>Generate Movie Sheet, its cache and cover export, and a movie that already has a sheet.</summary>
<Collection("Program")>
Public Class SheetTests
    Inherits FormTest

    ''' <summary>
    ''' Red Meridian is generated after The Silent Harbor to show that nothing carries over between
    ''' movies.
    ''' </summary>
    Public Sub New()
        MyBase.New("Red Meridian", "The Silent Harbor (1998)")
    End Sub

    Private ReadOnly Property Movie As String
        Get
            Return Path.Combine(MoviesFolder, "The Silent Harbor (1998)")
        End Get
    End Property

    Private Function LookedUp() As Form1
        Dim form = OpenForm()
        SelectMovie(form.lstMovies, "The Silent Harbor (1998)")
        Return form
    End Function

    ''' <summary>
    ''' Cover export and media analysis are on, and a 1080p DTS file is in the folder, so every
    ''' optional output gets written.
    ''' </summary>
    <Fact>
    Public Sub GenerateDrawsTheOriginalLayoutAndWritesSheetCacheAndCover()
        Settings.ExportCover = True
        Settings.AnalyseMKVs = True
        Settings.p1080 = Path.Combine(DataFolder, "icons", "p1080.png")
        File.Copy(Path.Combine(DataFolder, "media", "hd1080_dts.mkv"), Path.Combine(Movie, "hd1080_dts.mkv"))
        Dim form = LookedUp()
        ' Backdrop 2 becomes fan art 1 before backdrop 1 is selected, so the backdrop and fanart1
        ' are different images. With only one fan art picked, fanart2.jpg must not exist.
        form.lstBackdrops.Items(2).Selected = True
        form.mnuFanArt1.PerformClick()
        form.lstBackdrops.Items(1).Selected = True
        ' The edited title must reach Movie_Info.xml in place of the looked-up one, while the
        ' other fields keep their looked-up values.
        form.txtTitle.Text = "Edited Title"
        form.btnGenerate.PerformClick()

        ' Generating switches to TabPage2 and shows the 1280 x 720 sheet there.
        Assert.Same(form.TabPage2, form.TabControl1.SelectedTab)
        Assert.Equal(New Size(1280, 720), form.PictureBox1.Image.Size)
        Using sheet As New Bitmap(Path.Combine(Movie, "moviesheet.jpg"))
            Assert.Equal(New Size(1280, 720), sheet.Size)
        End Using
        Dim info = XDocument.Load(Path.Combine(Movie, "Movie_Info.xml")).Root
        Assert.Equal("Edited Title", info.@Title)
        Assert.Equal("1998", info.@Year)
        Assert.Equal("Noel Farrow", info.@Directors)
        Assert.True(File.Exists(Path.Combine(Movie, "backdrop.jpg")))
        Assert.True(File.Exists(Path.Combine(Movie, "cover.jpg")))
        Assert.True(File.Exists(Path.Combine(Movie, "fanart1.jpg")))
        Assert.False(File.Exists(Path.Combine(Movie, "fanart2.jpg")))
        ' The exported folder.jpg is 400 x 600, separate from cover.jpg.
        Using cover As New Bitmap(Path.Combine(Movie, "folder.jpg"))
            Assert.Equal(New Size(400, 600), cover.Size)
        End Using

        ' The next movie, with no video file and no fan art picked, carries neither from this one.
        form.TabControl1.SelectedIndex = 0
        SelectMovie(form.lstMovies, "Red Meridian")
        form.btnGenerate.PerformClick()
        Assert.False(File.Exists(Path.Combine(MoviesFolder, "Red Meridian", "fanart1.jpg")))
        ' At the resolution-badge spot the 1080p badge reads red, so a red value under 200 here
        ' means the previous movie's badge was not reused.
        Assert.True(PixelAt(Path.Combine(MoviesFolder, "Red Meridian", "moviesheet.jpg"), 1100, 645).R < 200)
    End Sub

    <Fact>
    Public Sub WithoutCacheOrExportOnlyTheSheetIsWritten()
        ' With the cache off and cover export at its default, moviesheet.jpg is the only file
        ' written.
        Settings.UseCache = False
        Dim form = LookedUp()
        form.btnGenerate.PerformClick()
        Assert.Equal({"moviesheet.jpg"}, Directory.GetFiles(Movie).Select(AddressOf Path.GetFileName))
    End Sub

    <Fact>
    Public Sub ASheetIsShownAndRedrawnWithTheTemplateChosenThenReDoLooksItUpAgain()
        Dim red = MakeTemplate("Red", Color.Red)
        Dim blue = MakeTemplate("Blue", Color.Blue)
        Settings.UseOriginal = False
        ' Red is marked default by "*", and the third path points to a folder that is never
        ' created.
        Settings.SavedTemplates = "*" & red & ";" & blue & ";" & Path.Combine(MoviesFolder & "-templates", "Gone", "Template.xml") & ";"
        Dim form = LookedUp()
        Assert.True(form.cboTemplates.Visible)
        Assert.Equal("Red", form.cboTemplates.Text)
        ' No year, and a culture whose decimal mark is a comma.
        form.txtYear.Text = ""
        ' The culture is changed only around the click and then restored, so the rest of the test
        ' is not affected.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        form.btnGenerate.PerformClick()
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Using sheet As New Bitmap(Path.Combine(Movie, "moviesheet.jpg"))
            Assert.True(sheet.GetPixel(50, 50).R > 200)
            ' The rating 7.4 fills 89 of the 120 px star strip, and "%YEAR%%RATING%" reads "7.4".
            Assert.True(sheet.GetPixel(450, 570).R > 200)
            Assert.True(sheet.GetPixel(500, 570).R < 200)
            ' green(x0, x1) is true when any pixel in columns x0 to x1-1 and rows 640 to 674 is
            ' strongly green and low in red. Green only within 700–739 and none in 780–899 bounds
            ' the text to a short run.
            Dim green = Function(x0 As Integer, x1 As Integer) Enumerable.Range(x0, x1 - x0).Any(Function(x) Enumerable.Range(640, 35).Any(Function(y) sheet.GetPixel(x, y).G > 200 AndAlso sheet.GetPixel(x, y).R < 100))
            Assert.True(green(700, 740))
            Assert.False(green(780, 900))
        End Using

        ' A fresh window shows the saved sheet with the apply-template panel instead of the create
        ' panel, and it fills the title from the saved info.
        form = OpenForm()
        SelectMovie(form.lstMovies, "The Silent Harbor (1998)")
        Assert.True(form.pbExistingSheet.Visible)
        Assert.True(form.pnlApplyTemplate.Visible)
        Assert.False(form.pnlCreateSheet.Visible)
        Assert.Equal("The Silent Harbor", form.txtTitle.Text)
        ' Edit Movie Info resizes the sheet preview to 480 x 270, which is 1280 x 720 scaled by
        ' 0.375. The second click restores it.
        form.btnEditMovieInfo.PerformClick()
        Assert.Equal(New Size(480, 270), form.pbExistingSheet.Size)
        form.btnEditMovieInfo.PerformClick()

        ' The combo follows the SavedTemplates order: index 0 is Red, 1 is Blue and 2 is the
        ' missing folder.
        form.cboApplyNewTemplate.SelectedIndex = 1
        form.btnRedoWithTemplate.PerformClick()
        Assert.True(PixelAt(Path.Combine(Movie, "moviesheet.jpg"), 50, 50).B > 200)
        ' A template whose folder is gone fails; the next one chosen still draws the sheet.
        form.cboApplyNewTemplate.SelectedIndex = 2
        form.btnRedoWithTemplate.PerformClick()
        form.cboApplyNewTemplate.SelectedIndex = 0
        form.btnRedoWithTemplate.PerformClick()
        Assert.True(PixelAt(Path.Combine(Movie, "moviesheet.jpg"), 50, 50).R > 200)

        ' Re-do goes back to the create panel and runs the lookup again, which brings the three
        ' backdrops back.
        form.btnRedo.PerformClick()
        Assert.True(form.pnlCreateSheet.Visible)
        Assert.False(form.pbExistingSheet.Visible)
        Assert.Equal(3, form.lstBackdrops.Items.Count)
    End Sub
End Class
