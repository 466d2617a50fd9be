Imports System.Diagnostics
Imports System.Net

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The stand-in server on localhost:8790, from the test's output folder, for all tests.</summary>
Public Class ServerFixture
    Implements IDisposable

    Private ReadOnly server As Process

    Public Sub New()
        server = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MovieDBServer.exe") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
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

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ServerFixture)
End Class

''' <summary>
''' What every test of the program shares: the stand-in server (ServerFixture), settings back at
''' their defaults, and a folder of movie folders that is the default folder.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Friend ReadOnly Settings As WDTVMovieDBGenerator.My.MySettings = WDTVMovieDBGenerator.My.MySettings.Default
    Protected ReadOnly MoviesFolder As String = Path.Combine(Path.GetTempPath(), "wdtv-tests-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly Forms As New List(Of WDTVMovieDBGenerator.Form1)
    Public Shared ReadOnly DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
    ''' <summary>The texts of the message boxes that the program showed; each is closed at once, as OK does.</summary>
    Protected ReadOnly Messages As New List(Of String)
    Private WithEvents MessageCloser As New Timer With {.Interval = 50, .Enabled = True}

    Protected Sub New(ParamArray movies As String())
        Settings.Reset()
        Directory.CreateDirectory(MoviesFolder)
        For Each movie In movies
            Directory.CreateDirectory(Path.Combine(MoviesFolder, movie))
        Next
        Settings.DefaultFolder = MoviesFolder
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

    ''' <summary>A copy of the test template (data/template) whose marker square is of the colour given.</summary>
    Protected Function MakeTemplate(ByVal name As String, ByVal marker As Color) As String
        Dim folder As String = Path.Combine(MoviesFolder & "-templates", name)
        Directory.CreateDirectory(folder)
        For Each file In Directory.GetFiles(Path.Combine(DataFolder, "template"))
            IO.File.Copy(file, Path.Combine(folder, Path.GetFileName(file)))
        Next
        Using bmp As New Bitmap(100, 100), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(marker)
            bmp.Save(Path.Combine(folder, "marker.png"))
        End Using
        Return Path.Combine(folder, "Template.xml")
    End Function

    Private Sub MessageCloser_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles MessageCloser.Tick
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Messages.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
            box.Close()
        Next
    End Sub

    Protected Shared Function PixelAt(ByVal file As String, ByVal x As Integer, ByVal y As Integer) As Color
        Using bmp As New Bitmap(file)
            Return bmp.GetPixel(x, y)
        End Using
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        MessageCloser.Dispose()
        For Each form In Forms
            form.Dispose()
        Next
        For Each folder In {MoviesFolder, MoviesFolder & "-templates"}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
    End Sub
End Class
