' Stand-in server (not the real services): answers TheMovieDB.org's XML API 2.1 calls
' (Movie.search, Movie.getInfo, Movie.imdbLookup), the images their urls name, and the IMDb find
' and title pages that stubs/IMDBDLL reads, all computed from movies.xml beside it.
' Usage: MovieDBServer.exe [port]   (default 8790, on localhost only)
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Text
Imports System.Xml.Linq

Module Program
    Private movies As List(Of XElement)

    Sub Main(ByVal args As String())
        Dim port As String = If(args.Length > 0, args(0), "8790")
        movies = XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "movies.xml")).Root.Elements("movie").ToList()
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://localhost:" & port & "/")
        listener.Start()
        Console.WriteLine("MovieDBServer listening on http://localhost:" & port & "/")
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                context.Response.StatusCode = 500
                Write(context, "text/plain", Encoding.UTF8.GetBytes(ex.Message))
            End Try
        Loop
    End Sub

    ''' <summary>"Alien (1979) " and "alien" are the same name.</summary>
    Function Normalize(ByVal name As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(name, "\(\d{4}\)\s*$", "").Trim().ToLowerInvariant()
    End Function

    Sub Answer(ByVal context As HttpListenerContext)
        Dim parts As String() = context.Request.Url.AbsolutePath.Trim("/"c).Split("/"c).Select(AddressOf Uri.UnescapeDataString).ToArray()
        Dim base As String = "http://" & context.Request.Url.Authority & "/"
        Dim last As String = parts(parts.Length - 1)
        Select Case parts(0)
            Case "2.1"
                Dim found As IEnumerable(Of XElement)
                Select Case parts(1)
                    Case "Movie.search"
                        found = movies.Where(Function(m) m.@tmdb IsNot Nothing AndAlso Normalize(m.@name).Contains(Normalize(last)) AndAlso Normalize(last) <> "")
                    Case "Movie.getInfo"
                        found = movies.Where(Function(m) m.@tmdb = last)
                    Case Else
                        found = movies.Where(Function(m) m.@tmdb IsNot Nothing AndAlso m.@imdb = last)
                End Select
                Dim list As New XElement("movies", found.Select(Function(m) TmdbMovie(m, base)))
                If Not list.HasElements Then list.Add(New XElement("movie", "Nothing found."))
                Dim doc As New XDocument(New XElement("OpenSearchDescription", New XElement("totalResults", found.Count()), list))
                Write(context, "text/xml", Encoding.UTF8.GetBytes(doc.ToString()))
            Case "images"
                ' images/{tmdb id}/{type}-{n}-{size}.jpg
                Dim movie As XElement = movies.First(Function(m) m.@tmdb = parts(1))
                Dim spec As String() = Path.GetFileNameWithoutExtension(last).Split("-"c)
                Write(context, "image/jpeg", Draw(movie.@name, spec(0), CInt(spec(1)), spec(2)))
            Case "imdb"
                If parts(1) = "find" Then
                    Dim q As String = If(context.Request.QueryString("q"), "")
                    ' The real IMDb find page ranks loose matches across all titles. Here a query
                    ' matches only when it equals a stored IMDb id or, once the year is stripped
                    ' and case ignored, is contained in the title. An empty query matches nothing.
                    Dim found = movies.Where(Function(m) Normalize(q) <> "" AndAlso m.@imdb IsNot Nothing AndAlso (m.@imdb = q.Trim() OrElse Normalize(ImdbName(m)).Contains(Normalize(q))))
                    Dim sb As New StringBuilder("<html><body><h1>Find</h1><ul>")
                    For Each m In found
                        sb.AppendFormat("<li><a class=""result"" href=""{0}imdb/title/{1}/"">{2} ({3})</a></li>", base, m.@imdb, WebUtility.HtmlEncode(ImdbName(m)), m.@year)
                    Next
                    If Not found.Any() Then sb.Append("<p>No results found.</p>")
                    Write(context, "text/html", Encoding.UTF8.GetBytes(sb.Append("</ul></body></html>").ToString()))
                ElseIf parts(1) = "cover" Then
                    Dim movie As XElement = movies.First(Function(m) m.@imdb = Path.GetFileNameWithoutExtension(last))
                    Write(context, "image/jpeg", Draw(movie.@name, "cover", 1, "original"))
                Else
                    Dim m As XElement = movies.First(Function(x) x.@imdb = parts(2))
                    Dim sb As New StringBuilder("<html><body>")
                    Dim fields As New Dictionary(Of String, String) From {{"id", m.@imdb}, {"title", ImdbName(m)}, {"year", m.@year}, {"plot", m.@plot}, {"rating", m.@rating & "/10"}, {"runtime", m.@runtime & " min"}}
                    For Each field In fields.Where(Function(f) f.Value IsNot Nothing)
                        sb.AppendFormat("<span class=""{0}"">{1}</span>", field.Key, WebUtility.HtmlEncode(field.Value))
                    Next
                    sb.AppendFormat("<img class=""cover"" src=""{0}imdb/cover/{1}.jpg"" />", base, m.@imdb)
                    For Each kind In {"genre", "actor", "director"}
                        For Each name In Names(m.Attribute(kind & "s").Value)
                            sb.AppendFormat("<a class=""{0}"" href=""#"">{1}</a>", kind, WebUtility.HtmlEncode(name))
                        Next
                    Next
                    Write(context, "text/html", Encoding.UTF8.GetBytes(sb.Append("</body></html>").ToString()))
                End If
            Case Else
                context.Response.StatusCode = 404
                Write(context, "text/plain", Encoding.UTF8.GetBytes("not found"))
        End Select
    End Sub

    ''' <summary>IMDb may know a movie under another title than TheMovieDB.</summary>
    Function ImdbName(ByVal m As XElement) As String
        Return If(m.@imdbname, m.@name)
    End Function

    Function Names(ByVal list As String) As IEnumerable(Of String)
        Return list.Split(","c).Select(Function(s) s.Trim()).Where(Function(s) s <> "")
    End Function

    Function TmdbMovie(ByVal m As XElement, ByVal base As String) As XElement
        Dim images As New XElement("images")
        For Each kind In {"backdrop", "poster"}
            For n As Integer = 1 To CInt(If(m.Attribute(kind & "s")?.Value, "0"))
                For Each size In {"original", "thumb"}
                    images.Add(New XElement("image", New XAttribute("type", kind), New XAttribute("size", size),
                        New XAttribute("url", String.Format("{0}images/{1}/{2}-{3}-{4}.jpg", base, m.@tmdb, kind, n, size)),
                        New XAttribute("id", m.@tmdb & kind(0) & n)))
                Next
            Next
        Next
        Dim cast As New XElement("cast")
        For Each job In {"Actor", "Director"}
            For Each name In Names(m.Attribute(job.ToLower() & "s").Value)
                cast.Add(New XElement("person", New XAttribute("name", name), New XAttribute("job", job)))
            Next
        Next
        ' The released element is always January 1 of the stored year here, whereas TheMovieDB
        ' gives each movie's actual release date.
        Return New XElement("movie",
            New XElement("name", m.@name), New XElement("id", m.@tmdb), New XElement("imdb_id", m.@imdb),
            New XElement("overview", m.@plot), New XElement("rating", m.@rating), New XElement("runtime", m.@runtime),
            New XElement("released", m.@year & "-01-01"),
            New XElement("categories", Names(m.@genres).Select(Function(g) New XElement("category", New XAttribute("type", "genre"), New XAttribute("name", g)))),
            images, cast)
    End Function

    ''' <summary>A JPEG whose colour and caption differ for each movie, kind and number.</summary>
    Function Draw(ByVal name As String, ByVal kind As String, ByVal n As Integer, ByVal size As String) As Byte()
        ' Every image is a drawn placeholder rather than real artwork, as TheMovieDB would serve.
        ' Backdrops are 1280 by 720 and covers or posters 400 by 600, and any size other than
        ' original is a quarter of that in each direction. For example, thumb gives 320 by 180 or
        ' 100 by 150.
        Dim w As Integer = If(kind = "backdrop", 1280, 400)
        Dim h As Integer = If(kind = "backdrop", 720, 600)
        If size <> "original" Then w \= 4 : h \= 4
        Dim hash As Integer = (name & kind & n).GetHashCode()
        Using bmp As New Bitmap(w, h), g As Graphics = Graphics.FromImage(bmp), ms As New MemoryStream()
            g.Clear(Color.FromArgb(40 + (hash And &H7F), 40 + ((hash >> 8) And &H7F), 40 + ((hash >> 16) And &H7F)))
            g.FillEllipse(Brushes.White, w \ 3, h \ 3, w \ 3, h \ 3)
            Using f As New Font(FontFamily.GenericSansSerif, Math.Max(8, h \ 16))
                g.DrawString(name & " - " & kind & " " & n, f, Brushes.Black, 4, 4)
            End Using
            bmp.Save(ms, ImageFormat.Jpeg)
            Return ms.ToArray()
        End Using
    End Function

    Sub Write(ByVal context As HttpListenerContext, ByVal type As String, ByVal body As Byte())
        context.Response.ContentType = type
        context.Response.ContentLength64 = body.Length
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub
End Module
