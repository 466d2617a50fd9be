' Fetches movie details and artwork from TheMovieDB's XML replies, merges them with an IMDb title,
' and fills the form's text boxes and image fields from which a cover sheet is drawn.
' getMovieInfoIMDB is the batch path: it sets currentTitle, maps the IMDb id to a TheMovieDB id,
' keeps the second reply in currentDoc, downloads backdrop, fanart and poster, then calls
' ApplyTemplate or generateImage, calling itself again on web errors. The manual path loads
' currentDoc through populateBackdropsIMDB or populateBackdrops, and populatePosters and
' populateMovieInfo then read that currentDoc together with currentTitle. getVideoInfo reads the
' largest video file through MediaInfo to choose badge bitmaps.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Xml.Linq
Imports System.Linq
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports IMDBDLL


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Formats API_KEY and the id into the MovieDBGetInfoUrl setting and draws a sheet from
    ''' TheMovieDB fields alone. It returns no value, and every failure ends in a message box,
    ''' including a reply with no movie element or no original backdrop or poster.
    ''' </summary>
    Private Function getMovieInfo(ByVal id As Integer)
        Try
            Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(String.Format(My.Settings.MovieDBGetInfoUrl, API_KEY, id.ToString))
            Log("Getting Movie Info")
            Dim response As System.Net.HttpWebResponse = request.GetResponse()
            Dim myStream As IO.Stream = response.GetResponseStream

            Log("Movie Info Received")
            Dim xReader As New System.Xml.XmlTextReader(myStream)

            ' The whole reply is read into the document here, so closing the response on the next
            ' line loses nothing.
            Dim doc As XDocument = XDocument.Load(xReader)
            response.Close()

            Dim xQuery = From el In doc.Elements("OpenSearchDescription").Elements("movies").Elements("movie")
                         Select el
            Dim xMovie As XElement = xQuery.ElementAt(0)

            Dim sTitle, sSummary, sRating, sRunTime As String
            sTitle = xMovie.Element("name").Value
            sSummary = xMovie.Element("overview").Value
            ' Rounds the rating text to two places, so "7.456" becomes "7.46".
            sRating = Math.Round(CDbl(xMovie.Element("rating").Value), 2).ToString
            sRunTime = xMovie.Element("runtime").Value
            ' xQuery covers every movie element in the reply, so images of all of them are
            ' searched; only images whose size is "original" are kept.
            Dim xBackdrops = From jel In xQuery.Elements("images").Elements("image")
                          Where jel.Attribute("size").Value = "original" AndAlso jel.Attribute("type").Value = "backdrop"
                          Select jel

            Dim xPosters = From jel In xQuery.Elements("images").Elements("image")
                          Where jel.Attribute("size").Value = "original" AndAlso jel.Attribute("type").Value = "poster"
                          Select jel


            Log("Getting Backdrop")

            ' ElementAtOrDefault gives Nothing when no backdrop matched, so reading its url
            ' attribute throws and the Catch shows the message instead of a sheet.
            Dim bmpBackdrop As Bitmap = downloadImage(xBackdrops.ElementAtOrDefault(0).Attribute("url").Value)

            Log("Getting Poster")
            Dim bmpPoster As Bitmap = downloadImage(xPosters.ElementAtOrDefault(0).Attribute("url").Value)
            Log("Generating Image")
            ' Kept for the batch to cache with the sheet, as getMovieInfoIMDB does.
            bmpBatchBackdrop = bmpBackdrop
            generateImage(bmpPoster, bmpBackdrop, sTitle, sSummary, sRunTime, sRating)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Batch lookup for one IMDb title. Its results land in the text boxes, createdCover,
    ''' createdImage, bmpBatchBackdrop and the fanart fields rather than in a return value.
    ''' </summary>
    Private Function getMovieInfoIMDB(ByVal title As IMDBDLL.IMDbTitle)
        Try
            ' Set before any request, so the field fallbacks below and a retry both work on this
            ' title.
            currentTitle = title
            Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(String.Format(My.Settings.MovieDBIMDBLookup, API_KEY, title.ID))
            Log("Getting Movie Info")
            Dim response As System.Net.HttpWebResponse = request.GetResponse()
            Dim myStream As IO.Stream = response.GetResponseStream

            Log("Movie Info Received")
            Dim xReader As New System.Xml.XmlTextReader(myStream)

            Dim doc As XDocument = XDocument.Load(xReader)
            response.Close()

            Dim xQuery = From el In doc.Elements("OpenSearchDescription").Elements("movies").Elements("movie")
                         Select el
            Dim xMovie As XElement = xQuery.ElementAt(0)
            ' CStr of an element is all of its text joined together. A reply containing "Nothing
            ' found" means the database has no match, so xMovie is cleared and every field below
            ' falls back to the IMDb values only.
            If CStr(xMovie).IndexOf("Nothing found") <> -1 Then
                xMovie = Nothing
            End If
            ' Only on a match is a second getInfo request made, and only its reply goes into
            ' currentDoc; after a no-match, currentDoc keeps whatever it held before this call.
            If Not xMovie Is Nothing Then
                Dim sID As String = xMovie.Element("id").Value
                request = System.Net.WebRequest.Create(String.Format(My.Settings.MovieDBGetInfoUrl, API_KEY, sID))
                response = request.GetResponse()
                myStream = response.GetResponseStream

                xReader = New System.Xml.XmlTextReader(myStream)
                doc = XDocument.Load(xReader)
                response.Close()
                currentDoc = doc
                xQuery = From el In doc.Elements("OpenSearchDescription").Elements("movies").Elements("movie")
                         Select el
                xMovie = xQuery.ElementAt(0)
            End If

            ' These first values are then overwritten field by field below, which prefers the IMDb
            ' value and falls back to TheMovieDB only where the IMDb value is Nothing or empty,
            ' since VB treats an empty string as equal to Nothing.
            txtTitle.Text = title.Title
            ' The null-conditional leaves Nothing for a missing plot instead of throwing.
            txtSummary.Text = title.Plot?.Replace("|", "")
            txtRating.Text = title.Rating
            txtRunTime.Text = title.Runtime
            Dim skipMovie As Boolean = False
            If currentTitle.Title <> Nothing Then
                ' Turns the character reference &#x27; into an apostrophe and writes the cleaned
                ' title back into currentTitle, so later readers of currentTitle see it too.
                currentTitle.Title = currentTitle.Title.Replace("&#x27;", "'")
                txtTitle.Text = currentTitle.Title
            ElseIf Not xMovie Is Nothing Then
                txtTitle.Text = xMovie.Element("name").Value
            End If

            If currentTitle.Plot <> Nothing Then
                txtSummary.Text = currentTitle.Plot.Replace("|", "")
            ElseIf Not xMovie Is Nothing Then
                txtSummary.Text = xMovie.Element("overview").Value
            End If
            If currentTitle.Rating <> Nothing Then
                txtRating.Text = currentTitle.Rating
            ElseIf Not xMovie Is Nothing Then

                txtRating.Text = (Math.Round(CDbl(xMovie.Element("rating").Value), 2)).ToString
            End If
            If currentTitle.Runtime <> Nothing Then
                txtRunTime.Text = currentTitle.Runtime
            ElseIf Not xMovie Is Nothing Then

                txtRunTime.Text = xMovie.Element("runtime").Value
            End If
            ' Each name is appended with a trailing ", ", so actors A and B give "A, B, ". The box
            ' is not cleared first; the retry path clears it before calling again.
            If Not currentTitle.Actors Is Nothing Then
                For Each chActor As IMDbActor In currentTitle.Actors

                    txtActors.Text = txtActors.Text + chActor.Name + ", "

                Next
            Else
                ' Falls back to cast entries whose job is Actor. After a no-match, xQuery still
                ' holds the lookup reply rather than a getInfo reply.
                Dim xqueryResults = From jel In xQuery.Elements("cast").Elements("person")
                                    Where jel.Attribute("job").Value = "Actor"
                                    Select jel

                For Each chActor In xqueryResults
                    txtActors.Text = txtActors.Text + chActor.Attribute("name").Value + ", "
                Next
            End If
            ' Genres come only from IMDb; there is no TheMovieDB fallback here.
            If Not currentTitle.Genres Is Nothing Then
                For Each chGenre As String In currentTitle.Genres
                    txtGenres.Text = txtGenres.Text + chGenre + ", "
                Next
            End If
            If Not currentTitle.Directors Is Nothing Then
                For Each chDirector As IMDbDirCrea In currentTitle.Directors
                    txtDirectors.Text = txtDirectors.Text + chDirector.Name + ", "
                Next
            Else
                Dim xqueryResults = From jel In xQuery.Elements("cast").Elements("person")
                                    Where jel.Attribute("job").Value = "Director"
                                    Select jel

                For Each chDirector In xqueryResults
                    txtDirectors.Text = txtDirectors.Text + chDirector.Attribute("name").Value + ", "
                Next

            End If
            ' The year is also IMDb-only; without one, txtYear keeps its previous text.
            If currentTitle.Year <> Nothing Then
                txtYear.Text = currentTitle.Year

            End If

            Dim xBackdrops = From jel In xQuery.Elements("images").Elements("image")
                          Where jel.Attribute("size").Value = "original" AndAlso jel.Attribute("type").Value = "backdrop"
                          Select jel

            Dim xPosters = From jel In xQuery.Elements("images").Elements("image")
                          Where jel.Attribute("size").Value = "original" AndAlso jel.Attribute("type").Value = "poster"
                          Select jel
            ' skipMovie is set when there is no backdrop and no default, or no poster from either
            ' source. Image generation is then skipped, but the text boxes stay filled.
            Dim bmpBackdrop As Bitmap = Nothing
            If xBackdrops.Count = 0 Then
                ' DefaultBackdrop holds an image file path that the Bitmap constructor loads.
                If My.Settings.DefaultBackdrop <> Nothing Then
                    Log("No Backdrops available from theMovieDB.org. Using Default.")
                    bmpBackdrop = New Bitmap(My.Settings.DefaultBackdrop)
                Else
                    Log("No Backdrops available from theMovieDB.org. No Default setup so skipping movie.")
                    skipMovie = True
                End If
            Else
                Log("Getting Backdrop")
                bmpBackdrop = downloadImage(xBackdrops.ElementAtOrDefault(0).Attribute("url").Value)
                ' The loop bounds 0 To iFanartCount are inclusive, and only indexes 0 to 2 are
                ' stored, so at most three fanart images are kept. With iFanartCount 1, i takes
                ' the values 0 and 1 and fills bmpFanArt1 and bmpFanArt2. Index 0 is the same
                ' image as the backdrop, downloaded again. A slot with no matching image keeps
                ' what it held before.
                If iFanartCount > 0 Then
                    'Collect Art
                    Dim xqueryFanartResults = From jel In xQuery.Elements("images").Elements("image")
                                              Where jel.Attribute("size").Value = "original" AndAlso jel.Attribute("type").Value = "backdrop"
                                              Select jel


                    For i = 0 To iFanartCount
                        If xqueryFanartResults.Count > i Then
                            Log("Getting Fanart " + (i + 1).ToString)
                            Dim bmpFanArt As Bitmap = downloadImage(xqueryFanartResults(i).Attribute("url").Value)
                            Select Case i
                                Case 0
                                    bmpFanArt1 = bmpFanArt
                                Case 1
                                    bmpFanArt2 = bmpFanArt
                                Case 2
                                    bmpFanArt3 = bmpFanArt
                            End Select

                        End If
                    Next
                End If
            End If
            ' With no TheMovieDB poster, the IMDb cover URL is the fallback.
            If xPosters.Count = 0 Then
                If title.CoverURL <> Nothing Then
                    Log("No Poster available on theMovieDB.org for this movie. Attempting to get IMDB Poster")
                    createdCover = downloadImage(title.CoverURL)
                Else
                    Log("No Posters available on either IMDB or theMovieDB.org.Skipping Movie")
                    skipMovie = True

                End If

            Else
                Log("Getting Poster")
                createdCover = downloadImage(xPosters.ElementAtOrDefault(0).Attribute("url").Value)

            End If
            If Not skipMovie Then
                If My.Settings.AnalyseMKVs = True Then
                    ' Picks the largest .mkv, .avi, .iso or .vob file in currentBatchDirec, so a
                    ' folder with a 700 MB avi and a 4 GB mkv analyses the mkv.
                    Dim diVideo As New IO.DirectoryInfo(currentBatchDirec)
                    Dim sFirstMovieFile = ""

                    Dim PossibleMovieFilesList As New List(Of System.IO.FileInfo)
                    PossibleMovieFilesList.AddRange(diVideo.GetFiles("*.mkv"))
                    PossibleMovieFilesList.AddRange(diVideo.GetFiles("*.avi"))
                    PossibleMovieFilesList.AddRange(diVideo.GetFiles("*.iso"))
                    PossibleMovieFilesList.AddRange(diVideo.GetFiles("*.vob"))
                    Dim lSize As Int64 = 0

                    For Each movieFile As FileInfo In PossibleMovieFilesList

                        If movieFile.Length > lSize Then
                            sFirstMovieFile = movieFile.FullName
                            lSize = movieFile.Length
                        End If
                    Next
                    ' sFirstMovieFile stays "" when no such file exists, and "" equals Nothing, so
                    ' getVideoInfo is not called.
                    If sFirstMovieFile <> Nothing Then
                        getVideoInfo(sFirstMovieFile)
                    End If
                End If

                Log("Generating Image")

                bmpBatchBackdrop = bmpBackdrop
                ' Unchecked applies the template at sDefaultTemplatePath to the backdrop and
                ' cover. Checked draws with generateImage from the text boxes as finally filled.
                If chkUseOriginal.Checked = False Then
                    createdImage = ApplyTemplate(sDefaultTemplatePath, bmpBackdrop, createdCover)

                Else
                    createdImage = generateImage(createdCover, bmpBackdrop, txtTitle.Text, txtSummary.Text, txtRunTime.Text, txtRating.Text)

                End If

            End If
            ' Reset on success, so the next title starts with a fresh count of ten tries.
            iRetryCount = 0

        Catch webEx As Net.WebException
            If iRetryCount < 10 Then
                iRetryCount += 1
                Log(webEx.Message + vbCrLf + "Retrying " + iRetryCount.ToString + " of 10.")
                txtActors.Text = ""
                txtGenres.Text = ""
                txtDirectors.Text = ""
                getMovieInfoIMDB(title)
            Else
                Log(webEx.Message + vbCrLf + " I have tried 10 times to get this movie and it isnt happening. Sorry :(")
                iRetryCount = 0
            End If

        Catch ex As Exception
            Log(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Removes the first "(" through the first ")" inclusive. For "Alien (1979)", left is 6, right
    ''' is 11 and total is 5, so 6 characters go and "Alien " is left with its trailing space. A
    ''' name with no "(" is returned as it is.
    ''' </summary>
    Private Function stripMovieName(ByVal sMovieName As String) As String
        Dim sGoodName As String = sMovieName
        Dim iBracketLeft As Integer = 0
        Dim iBracketRight As Integer = 0
        Dim iBracketTotal As Integer = 0
        Try
            ' When ")" is absent or comes before "(", the count passed to Remove is zero or
            ' negative. A negative count throws, the message box appears, and the function returns
            ' Nothing because its result was never assigned.
            iBracketLeft = sMovieName.IndexOf("(")
            If iBracketLeft <> -1 Then
                iBracketRight = sMovieName.IndexOf(")")
                iBracketTotal = iBracketRight - iBracketLeft
                sGoodName = sMovieName.Remove(iBracketLeft, iBracketTotal + 1)
            End If
            stripMovieName = sGoodName
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    Private Sub Log(ByVal sMsg As String)
        Try
            txtStatus.AppendText(sMsg + vbCrLf)

            ' DoEvents lets the status box repaint during the blocking web calls. It also runs
            ' queued UI input, such as clicks, in the middle of the calling method.
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same as Log, but writes to the manual tab's log box.
    ''' </summary>
    Private Sub LogManual(ByVal sMsg As String)
        Try
            txtManualLog.AppendText(sMsg + vbCrLf)
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads every original image of one type from currentDoc, each on a pool thread that sets
    ''' its own event; the events are waited on one by one, since WaitAll throws on this STA thread.
    ''' </summary>
    Private Function downloadImages(ByVal sType As String, ByRef events As Threading.ManualResetEvent()) As List(Of KeyValuePair(Of Bitmap, String))
        ' With no currentDoc the list stays empty, so both arrays get length zero, neither loop
        ' runs and an empty result is returned.
        Dim urls As New List(Of String)
        If Not currentDoc Is Nothing Then
            urls = (From jel In currentDoc.Elements("OpenSearchDescription").Elements("movies").Elements("movie").Elements("images").Elements("image")
                    Where jel.Attribute("size").Value = "original" AndAlso jel.Attribute("type").Value = sType
                    Select jel.Attribute("url").Value).ToList()
        End If
        Dim images(urls.Count - 1) As Bitmap
        Dim waits(urls.Count - 1) As Threading.ManualResetEvent
        For i As Integer = 0 To urls.Count - 1
            ' Copies the index so each queued lambda captures its own value instead of the shared
            ' loop variable.
            Dim iIndex As Integer = i
            waits(i) = New Threading.ManualResetEvent(False)
            Threading.ThreadPool.QueueUserWorkItem(Sub()
                                             Try
                                                 ' A failed download leaves Nothing in its slot, and
                                                 ' Finally still sets the event, so the wait below is
                                                 ' released for that index as well.
                                                 images(iIndex) = downloadImage(urls(iIndex))
                                             Catch
                                             Finally
                                                 waits(iIndex).Set()
                                             End Try
                                         End Sub)
        Next
        ' Assigned through the ByRef argument before waiting, so the field passed in, resetEvents
        ' or resetEventsPoster here, holds this batch's events.
        events = waits
        Dim result As New List(Of KeyValuePair(Of Bitmap, String))
        ' The results keep URL order and skip failed downloads, so with three URLs and the second
        ' failing, the pairs for the first and third are returned.
        For i As Integer = 0 To urls.Count - 1
            waits(i).WaitOne()
            If Not images(i) Is Nothing Then
                result.Add(New KeyValuePair(Of Bitmap, String)(images(i), urls(i)))
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Any network or image error propagates to the caller; downloadImages catches it per image,
    ''' and the other callers catch it in their own Try blocks.
    ''' </summary>
    Private Function downloadImage(ByVal sUrl As String) As Bitmap
        ' GDI+ reads an image from its stream as it is drawn, so a copy is kept that does not need the
        ' response once it is closed.
        Using response As System.Net.WebResponse = System.Net.WebRequest.Create(sUrl).GetResponse(), bmpStream As New Bitmap(response.GetResponseStream)
            Return New Bitmap(bmpStream)
        End Using
    End Function

    Private Function loadXDocument(ByVal sUrl As String) As XDocument
        Using response As System.Net.WebResponse = System.Net.WebRequest.Create(sUrl).GetResponse()
            Dim xReader As New System.Xml.XmlTextReader(response.GetResponseStream)
            ' With no resolver, no external resource named in the XML, such as a DTD, is fetched
            ' during loading.
            xReader.XmlResolver = Nothing
            Return XDocument.Load(xReader)
        End Using
    End Function

    ''' <summary>
    ''' Keeps aryBackdrops and lstBackdrops in step. The item shows the file-name part of the URL or
    ''' path, and its Tag holds the pair, so a selected item leads back to its bitmap.
    ''' </summary>
    Private Sub addBackdrop(ByVal kvBackdrop As KeyValuePair(Of Bitmap, String))
        aryBackdrops.Add(kvBackdrop)
        Dim item As New ListViewItem(Path.GetFileName(kvBackdrop.Value))
        item.Tag = kvBackdrop
        lstBackdrops.Items.Add(item)
    End Sub

    ''' <summary>Movie.getInfo for a TheMovieDB id into currentDoc, and its backdrops listed.</summary>
    Private Sub populateBackdrops(ByVal id As Integer)
        Try
            ' currentDoc is replaced before anything else, so populatePosters and
            ' populateMovieInfo read this movie when they run afterwards.
            currentDoc = loadXDocument(String.Format(My.Settings.MovieDBGetInfoUrl, API_KEY, id.ToString))
            LogManual("Getting Backdrops")
            ' Both collections are cleared together so that item indexes in the list view keep
            ' matching aryBackdrops.
            lstBackdrops.Items.Clear()
            aryBackdrops.Clear()
            For Each kvBackdrop In downloadImages("backdrop", resetEvents)
                addBackdrop(kvBackdrop)
            Next
            ' Selects the first backdrop when at least one was downloaded.
            If lstBackdrops.Items.Count > 0 Then
                lstBackdrops.Items(0).Selected = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Movie.imdbLookup to the TheMovieDB id, then its backdrops; where TheMovieDB has no such
    ''' movie, the default backdrop of the settings.
    ''' </summary>
    Private Sub populateBackdropsIMDB(ByVal sImdbId As String)
        Try
            ' ElementAt(0) throws when the reply has no movie element, and the Catch shows that in
            ' a message box.
            Dim xMovie As XElement = loadXDocument(String.Format(My.Settings.MovieDBIMDBLookup, API_KEY, sImdbId)).Elements("OpenSearchDescription").Elements("movies").Elements("movie").ElementAt(0)
            If CStr(xMovie).IndexOf("Nothing found") = -1 Then
                populateBackdrops(CInt(xMovie.Element("id").Value))
            Else
                ' Clearing currentDoc makes populatePosters fall back to the IMDb cover and
                ' populateMovieInfo use currentTitle alone. With no default backdrop set, the list
                ' stays empty.
                currentDoc = Nothing
                lstBackdrops.Items.Clear()
                aryBackdrops.Clear()
                If My.Settings.DefaultBackdrop <> Nothing Then
                    LogManual("No Backdrops available from theMovieDB.org. Using Default.")
                    addBackdrop(New KeyValuePair(Of Bitmap, String)(New Bitmap(My.Settings.DefaultBackdrop), My.Settings.DefaultBackdrop))
                    lstBackdrops.Items(0).Selected = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>The posters of currentDoc; where TheMovieDB has none, the IMDb cover.</summary>
    Private Sub populatePosters()
        Try
            LogManual("Getting Posters")
            ' The downloaded pairs replace aryPosters with a new list.
            aryPosters = downloadImages("poster", resetEventsPoster)
            ' The IMDb cover is added only when TheMovieDB gave no poster and currentTitle has a
            ' CoverURL.
            If aryPosters.Count = 0 AndAlso Not currentTitle Is Nothing AndAlso currentTitle.CoverURL <> Nothing Then
                aryPosters.Add(New KeyValuePair(Of Bitmap, String)(downloadImage(currentTitle.CoverURL), currentTitle.CoverURL))
            End If
            ' Unbinding first and setting DisplayMember before rebinding makes each entry show its
            ' URL, the Value of its pair.
            lstPoster.DataSource = Nothing
            lstPoster.DisplayMember = "Value"
            lstPoster.DataSource = aryPosters
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the movie-info boxes from the lookup that just ran: IMDb's currentTitle when it is the
    ''' movie of currentDoc or there is no currentDoc, else TheMovieDB's currentDoc.
    ''' </summary>
    Private Sub populateMovieInfo()
        ' Clears all eight boxes first, so nothing from a previous title remains.
        For Each txt As TextBox In {txtTitle, txtYear, txtSummary, txtRunTime, txtRating, txtGenres, txtActors, txtDirectors}
            txt.Text = ""
        Next
        Dim xMovie As XElement = Nothing
        If Not currentDoc Is Nothing Then
            xMovie = currentDoc.Elements("OpenSearchDescription").Elements("movies").Elements("movie").FirstOrDefault
        End If
        ' IMDb data wins when there is no currentDoc or when the document's imdb_id equals
        ' currentTitle.ID. For example, after a no-match in populateBackdropsIMDB, currentDoc is
        ' Nothing, so only currentTitle is used.
        If Not currentTitle Is Nothing AndAlso (xMovie Is Nothing OrElse xMovie.Element("imdb_id").Value.Equals(currentTitle.ID)) Then
            txtTitle.Text = currentTitle.Title
            txtYear.Text = currentTitle.Year
            txtSummary.Text = currentTitle.Plot
            txtRunTime.Text = currentTitle.Runtime
            txtRating.Text = currentTitle.Rating
            txtGenres.Text = String.Join(", ", currentTitle.Genres)
            txtActors.Text = String.Join(", ", currentTitle.Actors.Select(Function(a) a.Name))
            txtDirectors.Text = String.Join(", ", currentTitle.Directors.Select(Function(d) d.Name))
        ElseIf Not xMovie Is Nothing Then
            txtTitle.Text = xMovie.Element("name").Value
            ' Keeps the first four characters of the released value, which is the year part of a
            ' year-first date.
            txtYear.Text = Strings.Left(xMovie.Element("released").Value, 4)
            txtSummary.Text = xMovie.Element("overview").Value
            txtRunTime.Text = xMovie.Element("runtime").Value
            ' The rating is shown as received here, without the rounding that the other paths
            ' apply.
            txtRating.Text = xMovie.Element("rating").Value
            txtGenres.Text = String.Join(", ", From jel In xMovie.Elements("categories").Elements("category") Select jel.Attribute("name").Value)
            txtActors.Text = String.Join(", ", From jel In xMovie.Elements("cast").Elements("person") Where jel.Attribute("job").Value = "Actor" Select jel.Attribute("name").Value)
            txtDirectors.Text = String.Join(", ", From jel In xMovie.Elements("cast").Elements("person") Where jel.Attribute("job").Value = "Director" Select jel.Attribute("name").Value)
        End If
    End Sub

    ''' <summary>
    ''' MediaInfo entry points with ANSI strings. The handle from New is opened on a file, queried
    ''' with Get, then closed and deleted in that order, as getVideoInfo does.
    ''' </summary>
    <DllImport("MediaInfo.dll")>
    Private Shared Function MediaInfoA_New() As IntPtr
    End Function
    <DllImport("MediaInfo.dll")>
    Private Shared Function MediaInfoA_Open(ByVal handle As IntPtr, ByVal fileName As String) As IntPtr
    End Function
    ''' <summary>
    ''' Returns a pointer that getInfo reads as an ANSI string.
    ''' </summary>
    <DllImport("MediaInfo.dll")>
    Private Shared Function MediaInfoA_Get(ByVal handle As IntPtr, ByVal streamKind As IntPtr, ByVal streamNumber As IntPtr, ByVal parameter As String, ByVal kindOfInfo As IntPtr, ByVal kindOfSearch As IntPtr) As IntPtr
    End Function
    <DllImport("MediaInfo.dll")>
    Private Shared Sub MediaInfoA_Close(ByVal handle As IntPtr)
    End Sub
    <DllImport("MediaInfo.dll")>
    Private Shared Sub MediaInfoA_Delete(ByVal handle As IntPtr)
    End Sub

    ''' <summary>The icon file chosen on the Settings tab, or Nothing where none is set.</summary>
    Private Function loadIcon(ByVal sIconPath As String) As Bitmap
        ' An empty path or a missing file gives Nothing, so no badge is drawn.
        If sIconPath <> Nothing AndAlso File.Exists(sIconPath) Then
            Return New Bitmap(sIconPath)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Sets the video badge (DVD for an .iso or .vob, else 1080p or 720p by height, else Xvid or
    ''' DivX by codec) and the audio badge (DTS or Dolby Digital) of a video file, read with
    ''' MediaInfo. A format with no badge, or whose icon is not set, leaves Nothing.
    ''' </summary>
    Private Sub getVideoInfo(ByVal sFile As String)
        ' Both badges are cleared first, so a file with no badge, or a failure, never keeps the
        ' previous movie's badges.
        bmpVideoResolution = Nothing
        bmpAudioFormat = Nothing
        Try
            Dim sExt As String = Path.GetExtension(sFile).ToLower
            ' The extension is lower-cased, so ".ISO" matches too. DVD files get the DVD badge
            ' without opening MediaInfo, and their audio badge stays Nothing.
            If sExt = ".iso" Or sExt = ".vob" Then
                bmpVideoResolution = loadIcon(My.Settings.DVDPath)
                Exit Sub
            End If
            Dim handle As IntPtr = MediaInfoA_New()
            MediaInfoA_Open(handle, sFile)
            ' Queries stream number 0, the first stream of the given kind.
            Dim getInfo = Function(iKind As Integer, sParameter As String) Marshal.PtrToStringAnsi(MediaInfoA_Get(handle, New IntPtr(iKind), IntPtr.Zero, sParameter, New IntPtr(1), IntPtr.Zero))
            ' Stream kind 1 is video, 2 is audio.
            Dim iHeight As Integer = Val(getInfo(1, "Height"))
            ' Upper-cased so that the codec matching below ignores case.
            Dim sCodec As String = getInfo(1, "CodecID").ToUpper
            Dim sAudio As String = getInfo(2, "Format")
            MediaInfoA_Close(handle)
            MediaInfoA_Delete(handle)

            ' Height is checked before codec, so a 1080-line Xvid file gets the 1080 badge, while
            ' a 576-line file with codec "XVID" gets the Xvid badge.
            If iHeight >= 1080 Then
                bmpVideoResolution = loadIcon(My.Settings.p1080)
            ElseIf iHeight >= 720 Then
                bmpVideoResolution = loadIcon(My.Settings.p720)
            ElseIf sCodec.Contains("XVID") Then
                bmpVideoResolution = loadIcon(My.Settings.XvidPath)
            ElseIf sCodec.Contains("DIV") Or sCodec.Contains("DX50") Then
                bmpVideoResolution = loadIcon(My.Settings.DvixPath)
            End If
            ' The audio format must match "DTS" or "AC-3" exactly; any other format leaves no
            ' audio badge.
            If sAudio = "DTS" Then
                bmpAudioFormat = loadIcon(My.Settings.DTSPath)
            ElseIf sAudio = "AC-3" Then
                bmpAudioFormat = loadIcon(My.Settings.DolbyPath)
            End If
        Catch ex As Exception
            ' On failure the badges remain Nothing from the reset above, and only the message is
            ' logged.
            Log(ex.Message)
        End Try
    End Sub
End Class
