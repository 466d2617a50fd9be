''' <summary>
''' Checks what the main form shows once it has loaded: the five tab captions, the version label,
''' saved settings copied into their controls, and the two movie names passed to the base
''' constructor listed in both the manual and batch lists. Each test sets Settings before calling
''' OpenForm so the load reads them. The second test points the default folder at a missing path and
''' checks that exactly one message is raised while templates and the lookup handlers still work.
''' </summary>
<Collection("Program")>
Public Class StartTests
    Inherits FormTest

    Public Sub New()
        MyBase.New("Paper Lanterns", "The Silent Harbor (1998)")
    End Sub

    <Fact>
    Public Sub MainWindowOpensWithTabsVersionSettingsAndMovies()
        Settings.MovieSheetName = "sheet.jpg"
        Settings.PrimarySource = "IMDB"
        Dim form = OpenForm()
        Assert.Equal({"Pick N' Choose", "Batch Process", "Generated Image", "Preview", "Settings"}, form.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
        Assert.Equal("Version 1.0.0.0", form.lblVersion.Text)
        Assert.Equal("sheet.jpg", form.txtMovieSheetName.Text)
        Assert.True(form.optIMDB.Checked)
        Assert.Equal(MoviesFolder, form.txtManualFolderSelection.Text)
        Assert.Equal({"Paper Lanterns", "The Silent Harbor (1998)"}, Names(form.lstMovies))
        Assert.Equal({"Paper Lanterns", "The Silent Harbor (1998)"}, Names(form.lstMoviesBatch))
    End Sub

    <Fact>
    Public Sub AMissingDefaultFolderIsReportedAndTheRestOfTheWindowIsStillSetUp()
        ' Appending "-gone" names a path the test never creates, so loading takes its
        ' missing-folder branch.
        Settings.DefaultFolder = MoviesFolder & "-gone"
        ' One template plus a trailing semicolon must still give exactly one lstTemplates entry.
        Settings.SavedTemplates = MakeTemplate("Red", Color.Red) & ";"
        Dim form = OpenForm()
        Assert.Equal({"Unable to locate you default folder."}, Messages)
        Assert.Equal("Version 1.0.0.0", form.lblVersion.Text)
        Assert.Equal(1, form.lstTemplates.Items.Count)

        ' A lookup that falls back to IMDb runs through the handlers that Form1_Load sets.
        form.txtManualFolderSelection.Text = MoviesFolder
        form.chkUnprocessedOnlyManual.Checked = True
        SelectMovie(form.lstMovies, "Paper Lanterns")
        Assert.Equal("Paper Lanterns", form.txtTitle.Text)
    End Sub
End Class
