Imports System.Diagnostics
Imports System.Net

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What every test of the program shares: the stand-in server on localhost:8790 (started once,
''' from the test's output folder), settings back at their defaults, and a folder of movie folders.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Private Shared server As Process
    Friend ReadOnly Settings As WDTVMovieDBGenerator.My.MySettings = WDTVMovieDBGenerator.My.MySettings.Default
    Protected ReadOnly MoviesFolder As String = Path.Combine(Path.GetTempPath(), "wdtv-tests-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly Forms As New List(Of WDTVMovieDBGenerator.Form1)
    Public Shared ReadOnly DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")

    Protected Sub New(ParamArray movies As String())
        StartServer()
        Settings.Reset()
        Directory.CreateDirectory(MoviesFolder)
        For Each movie In movies
            Directory.CreateDirectory(Path.Combine(MoviesFolder, movie))
        Next
        Settings.DefaultFolder = MoviesFolder
    End Sub

    Public Shared Sub StartServer()
        If server IsNot Nothing Then Return
        server = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MovieDBServer.exe") & """") With {.UseShellExecute = False})
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() server.Kill()
        For i As Integer = 1 To 100
            Try
                Using New WebClient().OpenRead("http://localhost:8790/2.1/Movie.search/en/xml/key/x")
                End Using
                Return
            Catch ex As WebException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>A new main window, shown, so that Form1_Load has run.</summary>
    Friend Function OpenForm() As WDTVMovieDBGenerator.Form1
        Dim form As New WDTVMovieDBGenerator.Form1()
        Forms.Add(form)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Selects a movie in the list by folder name, as a click does.</summary>
    Protected Shared Sub SelectMovie(ByVal list As ListBox, ByVal name As String)
        For i As Integer = 0 To list.Items.Count - 1
            If list.Items(i).Value = name Then list.SelectedIndex = i
        Next
    End Sub

    Protected Shared Function Names(ByVal list As ListBox) As List(Of String)
        Return list.Items.Cast(Of KeyValuePair(Of String, String)).Select(Function(kv) kv.Value).ToList()
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each form In Forms
            form.Dispose()
        Next
        Try
            Directory.Delete(MoviesFolder, True)
        Catch
        End Try
    End Sub
End Class
