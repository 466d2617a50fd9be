''' <summary>Media analysis: the badges that the largest video file of a movie folder gives its sheet.</summary>
<Collection("Program")>
Public Class MediaTests
    Inherits FormTest

    Public Sub New()
        MyBase.New("The Silent Harbor (1998)")
    End Sub

    ''' <summary>
    ''' Each row names a file in data/media and the colours expected at the resolution spot and the
    ''' audio spot. Nothing means no listed colour is there, that is, no badge.
    ''' </summary>
    <Theory>
    <InlineData("hd1080_dts.mkv", "Red", "Cyan")>
    <InlineData("hd720_ac3.mkv", "Lime", "Magenta")>
    <InlineData("xvid.avi", "Blue", Nothing)>
    <InlineData("disc.iso", "Yellow", Nothing)>
    <InlineData("other.mkv", Nothing, Nothing)>
    Public Sub TheLargestVideoFileGivesTheSheetItsBadges(ByVal video As String, ByVal resolution As String, ByVal audio As String)
        Dim folder = Path.Combine(MoviesFolder, "The Silent Harbor (1998)")
        File.Copy(Path.Combine(DataFolder, "media", video), Path.Combine(folder, video))
        ' New Byte(10) gives an 11-byte sample.mkv, smaller than the copied video, so the badges
        ' must come from the larger file.
        File.WriteAllBytes(Path.Combine(folder, "sample.mkv"), New Byte(10) {})
        Settings.AnalyseMKVs = True
        ' Each badge setting points to an icon in data/icons, and the icon's colour is what the
        ' sheet's pixel is matched against.
        Dim icons = Path.Combine(DataFolder, "icons")
        Settings.p1080 = Path.Combine(icons, "p1080.png")
        Settings.p720 = Path.Combine(icons, "p720.png")
        Settings.XvidPath = Path.Combine(icons, "xvid.png")
        Settings.DvixPath = Path.Combine(icons, "divx.png")
        Settings.DVDPath = Path.Combine(icons, "dvd.png")
        Settings.DTSPath = Path.Combine(icons, "dts.png")
        Settings.DolbyPath = Path.Combine(icons, "dolby.png")
        Dim form = OpenForm()
        SelectMovie(form.lstMovies, "The Silent Harbor (1998)")
        form.btnGenerate.PerformClick()

        Dim sheet = Path.Combine(folder, "moviesheet.jpg")
        Dim colours = {"Red", "Lime", "Blue", "Purple", "Yellow", "Cyan", "Magenta"}
        ' FirstOrDefault returns the first colour Near the pixel, or Nothing if none is, which is
        ' how the rows express "no badge".
        Assert.Equal(resolution, colours.FirstOrDefault(Function(c) Near(PixelAt(sheet, 1100, 645), Color.FromName(c))))
        Assert.Equal(audio, colours.FirstOrDefault(Function(c) Near(PixelAt(sheet, 1218, 645), Color.FromName(c))))
    End Sub

    ''' <summary>
    ''' Each channel may differ by less than 40 to allow for JPEG compression of the saved sheet.
    ''' For example, a red of 230 still matches 255.
    ''' </summary>
    Private Shared Function Near(ByVal a As Color, ByVal b As Color) As Boolean
        Return Math.Abs(CInt(a.R) - b.R) < 40 AndAlso Math.Abs(CInt(a.G) - b.G) < 40 AndAlso Math.Abs(CInt(a.B) - b.B) < 40
    End Function
End Class
