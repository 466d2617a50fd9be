''' <summary>The Batch Process tab: a sheet for every listed movie, logged in the status box.</summary>
<Collection("Program")>
Public Class BatchTests
    Inherits FormTest

    ''' <summary>
    ''' The folder names cover each batch case, and Nowhere Film is the one folder that must end
    ''' with no sheet.
    ''' </summary>
    Public Sub New()
        MyBase.New("Nowhere Film", "Paper Lanterns", "Quiet Field", "Salt Road", "The Silent Harbor (1998)")
    End Sub

    ''' <summary>
    ''' Runs once for each primary source, so both lookup orders must give the same files, counts
    ''' and log.
    ''' </summary>
    <Theory>
    <InlineData("MovieDB")>
    <InlineData("IMDB")>
    Public Sub ProcessWritesASheetForEachMovieFoundAndLogsTheOthers(ByVal source As String)
        Settings.PrimarySource = source
        ' Paper Lanterns is found only on IMDb, which gives it no backdrop, so its sheet can be
        ' drawn only over this default backdrop.
        Settings.DefaultBackdrop = Path.Combine(DataFolder, "default_backdrop.png")
        Dim form = OpenForm()
        ' Index 1 is the Batch Process tab, and the asserts read the batch's output right after
        ' the click.
        form.TabControl1.SelectedIndex = 1
        form.btnProcess.PerformClick()

        ' The status text is passed as the failure message, so a missing sheet shows the batch log
        ' in the test output.
        Assert.True(File.Exists(Path.Combine(MoviesFolder, "The Silent Harbor (1998)", "moviesheet.jpg")), form.txtStatus.Text)
        Assert.True(File.Exists(Path.Combine(MoviesFolder, "Paper Lanterns", "moviesheet.jpg")))
        Assert.True(File.Exists(Path.Combine(MoviesFolder, "Paper Lanterns", "Movie_Info.xml")))
        ' IMDb has no plot for Salt Road; TheMovieDB has no IMDb id for Quiet Field.
        Assert.True(File.Exists(Path.Combine(MoviesFolder, "Salt Road", "moviesheet.jpg")))
        Dim quiet = Path.Combine(MoviesFolder, "Quiet Field")
        ' The blue channel near the top-right corner of the 1280-wide picture must match between
        ' Quiet Field's backdrop and its sheet within 40, which shows the sheet carries that
        ' folder's own backdrop.
        Assert.True(Math.Abs(CInt(PixelAt(Path.Combine(quiet, "backdrop.jpg"), 1270, 20).B) - PixelAt(Path.Combine(quiet, "moviesheet.jpg"), 1270, 20).B) < 40)
        Assert.False(File.Exists(Path.Combine(MoviesFolder, "Nowhere Film", "moviesheet.jpg")))
        Assert.Contains("No movie sheet made for Nowhere Film", form.txtStatus.Text)
        ' All five folders are counted, including the one that got no sheet.
        Assert.Equal("Done: 5 movies", form.lblStatus.Text)
        Assert.NotNull(form.pbGeneratedImage.Image)

        ' Ticking unprocessed-only refilters the batch list to the folders without a sheet, so
        ' only the failed folder is left.
        form.chkUnprocessedOnly.Checked = True
        Assert.Equal({"Nowhere Film"}, Names(form.lstMoviesBatch))
    End Sub
End Class
