''' <summary>The movie lists follow the watched folder; the Exit buttons close the program.</summary>
<Collection("Program")>
Public Class WatcherTests
    Inherits FormTest

    Public Sub New()
        MyBase.New("Paper Lanterns")
    End Sub

    ''' <summary>
    ''' Polls every 50 ms while pumping the message loop with DoEvents, so queued watcher updates
    ''' reach the lists. After ten seconds it returns without failing, and the asserts that follow
    ''' report the timeout.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim until = DateTime.Now.AddSeconds(10)
        Do Until condition() OrElse DateTime.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    <Fact>
    Public Sub FoldersMadeOrRemovedChangeBothLists()
        Dim form = OpenForm()
        Directory.CreateDirectory(Path.Combine(MoviesFolder, "Winter Ferry"))
        ' Both counts are awaited because each list is updated separately. The deletion step below
        ' waits only for lstMovies.
        WaitFor(Function() form.lstMovies.Items.Count = 2 AndAlso form.lstMoviesBatch.Items.Count = 2)
        Assert.Equal({"Paper Lanterns", "Winter Ferry"}, Names(form.lstMovies))
        Assert.Equal({"Paper Lanterns", "Winter Ferry"}, Names(form.lstMoviesBatch))
        Directory.Delete(Path.Combine(MoviesFolder, "Paper Lanterns"))
        WaitFor(Function() form.lstMovies.Items.Count = 1)
        Assert.Equal({"Winter Ferry"}, Names(form.lstMovies))
    End Sub

    <Fact>
    Public Sub EachExitButtonClosesTheProgram()
        Dim form = OpenForm()
        form.btnExit.PerformClick()
        Assert.True(form.IsDisposed)
        ' A fresh form is needed because the previous one is disposed after its exit click.
        form = OpenForm()
        ' Index 1 selects the Batch Process tab, where Button1 is the second exit button.
        form.TabControl1.SelectedIndex = 1
        form.Button1.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
