Imports WDTVMovieDBGenerator

''' <summary>The Pick N' Choose tab: list the movie folders, look a movie up, and the buttons beside.</summary>
<Collection("Program")>
Public Class LookupTests
    Inherits FormTest

    ''' <summary>
    ''' There is one folder for each lookup case below, plus Red Meridian and Glass Orchard for the
    ''' search and override tests.
    ''' </summary>
    Public Sub New()
        MyBase.New("Glass Orchard", "Nowhere Film", "Paper Lanterns", "Quiet Field", "Red Meridian", "The Silent Harbor (1998)", "Winter Ferry")
    End Sub

    ''' <summary>
    ''' The source is set before the window opens, and selecting the folder starts the lookup, whose
    ''' results the tests read right after.
    ''' </summary>
    Private Function Lookup(ByVal source As String, ByVal movie As String) As Form1
        Settings.PrimarySource = source
        Dim form = OpenForm()
        SelectMovie(form.lstMovies, movie)
        Return form
    End Function

    ''' <summary>
    ''' Only the rating's format depends on the source: "7.4" from TheMovieDB and "7.4/10" from
    ''' IMDb. Every other field is expected to be the same either way.
    ''' </summary>
    <Theory>
    <InlineData("MovieDB", "7.4")>
    <InlineData("IMDB", "7.4/10")>
    Public Sub SelectingAMovieFillsBackdropsPostersAndInfoFromThePrimarySource(ByVal source As String, ByVal rating As String)
        Dim form = Lookup(source, "The Silent Harbor (1998)")
        Assert.Equal(3, form.lstBackdrops.Items.Count)
        ' The first backdrop is selected without a click, and it is previewed at its full width of
        ' 1280 px.
        Assert.True(form.lstBackdrops.Items(0).Selected)
        Assert.Equal(1280, form.pbBackdropPreview.Image.Width)
        Assert.Equal(2, form.lstPoster.Items.Count)
        Assert.NotNull(form.pbPosterPreview.Image)
        Assert.Equal("The Silent Harbor", form.txtTitle.Text)
        Assert.Equal("1998", form.txtYear.Text)
        Assert.Equal(rating, form.txtRating.Text)
        Assert.Equal("Ada Brennan, Tomas Vell, Iris Kade, Olin Marsh", form.txtActors.Text)
        Assert.Equal("Noel Farrow", form.txtDirectors.Text)
        Assert.Equal("Drama, Mystery", form.txtGenres.Text)
        Assert.True(form.btnIncorrectFilm.Visible)
    End Sub

    <Fact>
    Public Sub AMovieOnlyOnIMDbFallsBackToItsCoverAndTheDefaultBackdrop()
        ' TheMovieDB has no entry for Paper Lanterns, so the search goes on to IMDb. The one
        ' backdrop is then the default set here, and the one poster is IMDb's cover.
        Settings.DefaultBackdrop = Path.Combine(DataFolder, "default_backdrop.png")
        Dim form = Lookup("MovieDB", "Paper Lanterns")
        Assert.Contains("Movie Not Found. Searching IMDB", form.txtManualLog.Text)
        Assert.Equal("Paper Lanterns", form.txtTitle.Text)
        Assert.Equal("June Arden, Felix Rowe", form.txtActors.Text)
        Assert.Equal(1, form.lstBackdrops.Items.Count)
        Assert.Equal(1, form.lstPoster.Items.Count)
        Assert.Contains("/imdb/cover/", form.lstPoster.Items(0).Value)
    End Sub

    <Fact>
    Public Sub AMovieIMDbKnowsUnderAnotherTitleIsFoundThroughItsTheMovieDBImdbId()
        ' With IMDb first, the folder name is not found there, so the IMDb id from TheMovieDB's
        ' entry is used. The title then comes from IMDb ("Talvilautta"), while the 2 backdrops
        ' come from TheMovieDB.
        Dim form = Lookup("IMDB", "Winter Ferry")
        Assert.Contains("Using IMDB ID to lookup movie info on IMDB", form.txtManualLog.Text)
        Assert.Equal("Talvilautta", form.txtTitle.Text)
        Assert.Equal(2, form.lstBackdrops.Items.Count)
    End Sub

    <Theory>
    <InlineData("MovieDB")>
    <InlineData("IMDB")>
    Public Sub AMovieWithoutAnIMDbIdIsFilledFromTheMovieDB(ByVal source As String)
        ' A movie shown first from its sheet and cached info.
        Dim harbor = Path.Combine(MoviesFolder, "The Silent Harbor (1998)")
        ' An info file and a picture named as the sheet make the first movie show from its
        ' existing sheet. Switching from that state to a movie with no IMDb id must raise no
        ' message box.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sample", "Movie_Info.xml"), Path.Combine(harbor, "Movie_Info.xml"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sample", "backdrop.jpg"), Path.Combine(harbor, "moviesheet.jpg"))
        Dim form = Lookup(source, "The Silent Harbor (1998)")
        SelectMovie(form.lstMovies, "Quiet Field")
        ' Messages holds the text of every message box that FormTest's timer closed, so an empty
        ' list means none appeared.
        Assert.Empty(Messages)
        Assert.Equal("Quiet Field", form.txtTitle.Text)
        Assert.Equal(1, form.lstBackdrops.Items.Count)
    End Sub

    <Theory>
    <InlineData("MovieDB")>
    <InlineData("IMDB")>
    Public Sub AMovieNeitherSourceKnowsEndsTheSearch(ByVal source As String)
        ' Both sources miss, so the log reports the failure and the backdrop list and title stay
        ' empty.
        Dim form = Lookup(source, "Nowhere Film")
        Assert.Contains("Movie could not be found on IMDB or theMovieDB.org", form.txtManualLog.Text)
        Assert.Equal(0, form.lstBackdrops.Items.Count)
        Assert.Equal("", form.txtTitle.Text)
    End Sub

    <Fact>
    Public Sub MoreFoundCountsTheOtherIMDbMatchesAndLoadsThePickedOne()
        ' The IMDb search for Red Meridian gives three matches: the 2001 one is loaded, and the
        ' button counts the other two.
        Dim form = Lookup("IMDB", "Red Meridian")
        Assert.Equal("2001", form.txtYear.Text)
        Assert.True(form.btnMoreFound.Visible)
        Assert.Equal("2 More Found...", form.btnMoreFound.Text)
        ' BeginInvoke queues the pick on the UI thread, where it runs during the click below while
        ' Results is showing its list. Index 0 there is the 2015 match.
        form.BeginInvoke(Sub()
                             Results.getInstance().lstResults.SelectedIndex = 0
                             Results.getInstance().btnOK.PerformClick()
                         End Sub)
        form.btnMoreFound.PerformClick()
        Assert.Equal("2015", form.txtYear.Text)
        Assert.Equal("Nina Sorel", form.txtActors.Text)
    End Sub

    <Fact>
    Public Sub NotTheRightFilmLooksUpTheTypedName()
        Dim form = Lookup("MovieDB", "Red Meridian")
        form.btnIncorrectFilm.PerformClick()
        Assert.True(form.pnlIncorrectFilm.Visible)
        ' Go with an empty override box looks up the folder name again; once a name is typed, that
        ' name is looked up instead.
        form.btnGo.PerformClick()
        Assert.Equal("Red Meridian", form.txtTitle.Text)
        form.txtOverride.Text = "Glass Orchard"
        form.btnGo.PerformClick()
        Assert.Equal("Glass Orchard", form.txtTitle.Text)
        Assert.Equal(1, form.lstBackdrops.Items.Count)
        Assert.Contains("Getting Movie Glass Orchard", form.txtManualLog.Text)
    End Sub

    <Fact>
    Public Sub BackdropPreviewFanArtAndMovieInfoPanel()
        Dim form = Lookup("MovieDB", "The Silent Harbor (1998)")
        ' Each backdrop item's Tag pairs its Bitmap with a string. Assert.Same proves that the
        ' preview shows that same Bitmap object, not a copy.
        form.lstBackdrops.Items(1).Selected = True
        Dim backdrop As KeyValuePair(Of Bitmap, String) = form.lstBackdrops.Items(1).Tag
        Assert.Same(backdrop.Key, form.pbBackdropPreview.Image)
        ' The preview button switches to TabPage4 and shows the same Bitmap there; the test then
        ' returns to the first tab for the fan-art menu.
        form.btnBackdropPreview.PerformClick()
        Assert.Same(form.TabPage4, form.TabControl1.SelectedTab)
        Assert.Same(backdrop.Key, form.PictureBox2.Image)
        form.TabControl1.SelectedIndex = 0

        ' Fan art 1 colours the selected backdrop blue and checks the menu item, and Clear undoes
        ' both.
        form.mnuFanArt1.PerformClick()
        Assert.Equal(Color.Blue, form.lstBackdrops.Items(1).BackColor)
        Assert.True(form.mnuFanArt1.Checked)
        form.btnClearFanArt.PerformClick()
        Assert.Equal(Color.White, form.lstBackdrops.Items(1).BackColor)
        Assert.False(form.mnuFanArt1.Checked)

        ' Edit Info toggles the info panel, so two clicks return it to hidden.
        form.btnEditInfo.PerformClick()
        Assert.True(form.pnlMovieInfo.Visible)
        form.btnEditInfo.PerformClick()
        Assert.False(form.pnlMovieInfo.Visible)
    End Sub

    <Fact>
    Public Sub ShowUnprocessedOnlyLeavesOutFoldersWithASheet()
        ' An empty file under the configured sheet name is enough, because only the file's
        ' existence marks the folder as processed.
        File.WriteAllText(Path.Combine(MoviesFolder, "Paper Lanterns", Settings.MovieSheetName), "")
        Dim form = OpenForm()
        Assert.Equal(7, form.lstMovies.Items.Count)
        form.chkUnprocessedOnlyManual.Checked = True
        Assert.DoesNotContain("Paper Lanterns", Names(form.lstMovies))
        Assert.Equal(6, form.lstMovies.Items.Count)
        ' The batch list has its own unprocessed-only box, and it applies the same rule.
        form.chkUnprocessedOnly.Checked = True
        Assert.DoesNotContain("Paper Lanterns", Names(form.lstMoviesBatch))
    End Sub
End Class
