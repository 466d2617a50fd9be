' Stand-in for the IMDBDLL library (no registry serves it): searches and reads the IMDb pages of
' the stand-in server in stubs/MovieDBServer, with only the members that the program calls.
Imports System.Collections.Generic
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace IMDBDLL

    Public Class IMDbLink
        Public Property URL As String
        Public Property Title As String

        Public Overrides Function ToString() As String
            Return Title
        End Function
    End Class

    Public Class IMDbActor
        Public Property Name As String
    End Class

    Public Class IMDbDirCrea
        Public Property Name As String
    End Class

    Public Class IMDbTitle
        Public Property ID As String
        Public Property Title As String
        Public Property Year As String
        Public Property Plot As String
        Public Property Rating As String
        Public Property Runtime As String
        Public Property CoverURL As String
        Public Property Actors As List(Of IMDbActor)
        Public Property Directors As List(Of IMDbDirCrea)
        Public Property Genres As List(Of String)
    End Class

    ''' <summary>
    ''' Reports through the form's Invoke: functionCall(1, List(Of IMDbLink)) for a search,
    ''' functionCall(0, IMDbTitle) for a parsed title, errorCall(Exception) for a failure. All work
    ''' is done on the calling thread and reported before the call returns.
    ''' </summary>
    Public Class IMDbManager
        Public Shared BaseUrl As String = "http://localhost:8790/imdb/"

        Private ReadOnly _form As Control
        Private ReadOnly _functionCall As [Delegate]
        Private ReadOnly _errorCall As [Delegate]
        Private ReadOnly _progressCall As [Delegate]

        Public Sub New(ByVal form As Control, ByVal functionCall As [Delegate], ByVal errorCall As [Delegate], ByVal progressCall As [Delegate])
            _form = form
            _functionCall = functionCall
            _errorCall = errorCall
            _progressCall = progressCall
        End Sub

        ''' <summary>Searches by title, or by IMDb id when the text is one (tt and digits).</summary>
        Public Sub IMDbSearch(ByVal text As String)
            Dim links As New List(Of IMDbLink)
            Try
                Dim page As String = Fetch(BaseUrl & "find?q=" & Uri.EscapeDataString(text.Trim()))
                For Each m As Match In Regex.Matches(page, "<a class=""result"" href=""([^""]+)"">([^<]*)</a>")
                    links.Add(New IMDbLink With {.URL = m.Groups(1).Value, .Title = WebUtility.HtmlDecode(m.Groups(2).Value)})
                Next
            Catch ex As Exception
                Report(_errorCall, ex)
                Return
            End Try
            If links.Count = 0 Then
                Report(_errorCall, New Exception("No results found!"))
            Else
                Report(_functionCall, 1, links)
            End If
        End Sub

        Public Sub IMDbParse(ByVal url As String)
            Dim title As New IMDbTitle
            Try
                Dim page As String = Fetch(url)
                title.ID = Field(page, "id")
                title.Title = Field(page, "title")
                title.Year = Field(page, "year")
                title.Plot = Field(page, "plot")
                title.Rating = Field(page, "rating")
                title.Runtime = Field(page, "runtime")
                Dim cover As Match = Regex.Match(page, "<img class=""cover"" src=""([^""]+)""")
                If cover.Success Then title.CoverURL = cover.Groups(1).Value
                title.Genres = New List(Of String)(Fields(page, "genre"))
                title.Actors = New List(Of IMDbActor)
                For Each name As String In Fields(page, "actor")
                    title.Actors.Add(New IMDbActor With {.Name = name})
                Next
                title.Directors = New List(Of IMDbDirCrea)
                For Each name As String In Fields(page, "director")
                    title.Directors.Add(New IMDbDirCrea With {.Name = name})
                Next
            Catch ex As Exception
                Report(_errorCall, ex)
                Return
            End Try
            Report(_progressCall, 100)
            Report(_functionCall, 0, title)
        End Sub

        Private Shared Function Fetch(ByVal url As String) As String
            Using client As New WebClient()
                client.Encoding = System.Text.Encoding.UTF8
                Return client.DownloadString(url)
            End Using
        End Function

        Private Shared Function Field(ByVal page As String, ByVal name As String) As String
            Dim m As Match = Regex.Match(page, "<span class=""" & name & """>([^<]*)</span>")
            Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
        End Function

        Private Shared Function Fields(ByVal page As String, ByVal name As String) As List(Of String)
            Dim values As New List(Of String)
            For Each m As Match In Regex.Matches(page, "<a class=""" & name & """[^>]*>([^<]*)</a>")
                values.Add(WebUtility.HtmlDecode(m.Groups(1).Value))
            Next
            Return values
        End Function

        Private Sub Report(ByVal target As [Delegate], ByVal ParamArray args As Object())
            If target Is Nothing Then Return
            If _form IsNot Nothing AndAlso _form.IsHandleCreated Then
                _form.Invoke(target, args)
            Else
                target.DynamicInvoke(args)
            End If
        End Sub
    End Class

End Namespace
