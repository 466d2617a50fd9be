Imports System.Diagnostics

''' <summary>Silent mode: started with a movie name and a folder, the program writes that sheet and exits.</summary>
<Collection("Program")>
Public Class SilentTests
    Inherits FormTest

    <Theory>
    <InlineData("The Silent Harbor (1998)")>
    <InlineData("Glass Orchard")>
    Public Sub TheSheetIsWrittenAndTheProgramEnds(ByVal movie As String)
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WDTVMovieDBGenerator.exe")
        Dim start As New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}"" ""{2}""", exe, movie, MoviesFolder)) With {.UseShellExecute = False}
        ' A home of its own, so that no saved user settings of this machine apply.
        start.EnvironmentVariables("HOME") = MoviesFolder
        start.EnvironmentVariables("XDG_CONFIG_HOME") = MoviesFolder
        start.EnvironmentVariables("XDG_DATA_HOME") = MoviesFolder
        Using program = Process.Start(start)
            Assert.True(program.WaitForExit(60000))
        End Using
        Using sheet As New Bitmap(Path.Combine(MoviesFolder, "moviesheet.jpg"))
            Assert.Equal(New Size(1280, 720), sheet.Size)
        End Using
    End Sub
End Class
