' Looks up movie details and turns them into a 1280x720 movie sheet image, both for the
' interactive form and for a batch run over many folders. On load the form restores its settings
' and builds the callback delegates. With two command-line arguments it then makes one sheet
' silently and exits; otherwise it lists the movie folders of the default folder. searchForMovie
' queries TheMovieDB's XML search and hands a "Nothing found." reply to an IMDB search. IMDB
' results and errors come back through processResult and ErrorHandler for the manual tab, or
' through their Batch counterparts. The shared [error], bNotFoundOnIMDB and bNotFoundOnMovieDB
' flags decide whether results are used and when the fallback between the two sources stops.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Reflection
Imports System.Net


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            loadSettings()
            ' At 960x540 the preview keeps the 16:9 shape of the 1280x720 sheet from
            ' generateImage, at three quarters scale; it stays hidden until shown elsewhere.
            pbExistingSheet.Location = New Point(197, 4)
            pbExistingSheet.Size = New Size(960, 540)
            pbExistingSheet.Visible = False

            ' The delegates are built once here and handed to every IMDbManager that searchIMDB
            ' and searchIMDBBatch create, so manual and batch searches report to separate
            ' handlers.
            formFunctionCaller = New functionCall(AddressOf processResult)
            formErrorCaller = New errorCall(AddressOf ErrorHandler)
            formProgressCaller = New progressCall(AddressOf progressUpdater)

            formBatchFunctionCaller = New BatchFunctionCall(AddressOf BatchProcessResult)
            formBatchErrorCaller = New BatchErrorCall(AddressOf BatchErrorHandler)
            formBatchProgressCaller = New BatchProgressCall(AddressOf BatchProgressUpdater)

            ' Templates must be loaded before the two combo boxes are bound to lstTemplates.Items,
            ' or the boxes would start from an unfilled list.
            loadSavedTemplates()
            lblVersion.Text = "Version " & Assembly.GetExecutingAssembly.GetName.Version.ToString()
            cboTemplates.DataSource = lstTemplates.Items
            cboTemplates.DisplayMember = "Text"
            cboApplyNewTemplate.DataSource = lstTemplates.Items
            cboApplyNewTemplate.DisplayMember = "Text"

            ' Moving pnlMovieInfo onto the form itself makes 701,50 a form coordinate and lets the
            ' panel show regardless of pnlCreateSheet's visibility.
            pnlCreateSheet.Controls.Remove(pnlMovieInfo)
            Me.Controls.Add(pnlMovieInfo)
            pnlMovieInfo.Location = New Point(701, 50)

            ' The folder is listed last, so a missing default folder leaves the rest of the form set up.
            If Environment.GetCommandLineArgs.Length = 3 Then
                ' Element 0 is the executable path, so a length of 3 means exactly two user
                ' arguments: the movie name first, then the target folder.
                Dim commandLineArgs As String() = Environment.GetCommandLineArgs()
                Dim sMovieName As String = commandLineArgs(1)
                Dim sFolder As String = commandLineArgs(2)
                Me.Visible = False
                generateSilent(sFolder, sMovieName)
                Application.Exit()
            Else
                ' In VB, comparing a String with Nothing treats Nothing as "", so an empty
                ' DefaultFolder also skips loading the lists.
                If My.Settings.DefaultFolder <> Nothing Then
                    txtManualFolderSelection.Text = My.Settings.DefaultFolder
                    populateMovieList()
                    txtBatchProcess.Text = My.Settings.DefaultFolder
                    populateMovieListBatch()
                    FileSystemWatcher1.Path = My.Settings.DefaultFolder
                End If
            End If
        Catch
            ' Any exception raised inside the Try lands here, not only a missing folder; clearing
            ' the text box leaves the manual tab without a folder.
            MessageBox.Show("Unable to locate you default folder.")
            txtManualFolderSelection.Text = ""
        End Try
    End Sub

    Public Sub progressUpdater(ByVal value As Integer)
    End Sub

    Public Sub ErrorHandler(ByVal exc As Exception)
        ' The flag is set before the message is checked, so any error makes processResult ignore
        ' results until searchIMDB clears it again.
        [error] = True
        If exc.Message = "No results found!" Then
            LogManual("Cannot find current movie on IMDB")
            ' Items come from fillMovieList as KeyValuePair(folder path, folder name), so Value is
            ' the folder name used as search text.
            Dim kvpCurrent As KeyValuePair(Of String, String) = lstMovies.SelectedItem
            Dim sMovieId As String = searchForMovieIMDBId(kvpCurrent.Value)
            ' This stops the back-and-forth: an IMDB failure sets bNotFoundOnIMDB and calls
            ' searchForMovie, whose "Nothing found." sets bNotFoundOnMovieDB and searches IMDB
            ' again, and that second failure ends here.
            If bNotFoundOnIMDB And bNotFoundOnMovieDB Then
                LogManual("Movie could not be found on IMDB or theMovieDB.org.Your out of luck mate.")
            ElseIf sMovieId <> "0" Then
                LogManual("Movie found on TheMovieDB.org. Using IMDB ID to lookup movie info on IMDB")
                ' Type 1 passes the ID through unstripped, and searchIMDB clears [error] so the
                ' new result is accepted.
                searchIMDB(sMovieId, 1)
            Else
                bNotFoundOnIMDB = True
                LogManual("No IMDB ID found for this movie. Using TheMovieDB.org to get information.")
                ' searchForMovie can itself start another IMDB search when TheMovieDB answers
                ' "Nothing found."; it returns 0 in that case.
                Dim iMovieID As Integer = searchForMovie(kvpCurrent.Value)
                If Not iMovieID = 0 Then
                    populateBackdrops(iMovieID)
                    populatePosters()
                    populateMovieInfo()
                End If
            End If
        End If
    End Sub

    Public Sub processResult(ByVal type As Integer, ByVal result As Object)
        If [error] = False Then
            ' Type 0 carries a parsed title with Title, Year and ID; any other type carries the
            ' list of IMDbLink search hits.
            If type = 0 Then
                currentTitle = result
                LogManual("Found IMDB Match " & currentTitle.Title & " (" & currentTitle.Year & ")")
                populateBackdropsIMDB(currentTitle.ID)
                populatePosters()
                populateMovieInfo()
            Else
                Dim imdbSearchResults As List(Of IMDBDLL.IMDbLink) = result
                ' With several hits the first is parsed anyway and the rest are kept in Results
                ' for the "More Found" button: 4 hits give "3 More Found...".
                If imdbSearchResults.Count = 1 Then
                    imdbMgr.IMDbParse(imdbSearchResults(0).URL)
                    btnMoreFound.Visible = False
                Else
                    Results.getInstance().setResults(result)
                    btnMoreFound.Visible = True
                    btnMoreFound.Text = (imdbSearchResults.Count - 1) & " More Found..."
                    imdbMgr.IMDbParse(imdbSearchResults(0).URL)
                End If
            End If
        End If

    End Sub

    Public Sub BatchProgressUpdater(ByVal value As Integer)
    End Sub

    Public Sub BatchErrorHandler(ByVal exc As Exception)
        [error] = True
        If exc.Message = "No results found!" Then
            Log("Cannot find current movie on IMDB")
            ' The batch path searches by sCurrentBatchMovie rather than the manual list's
            ' selection, and fills the sheet through getMovieInfo.
            Dim sMovieId As String = searchForMovieIMDBId(sCurrentBatchMovie)
            If bNotFoundOnIMDB And bNotFoundOnMovieDB Then
                Log("Movie could not be found on IMDB or theMovieDB.org.Your out of luck mate.")
            ElseIf sMovieId <> "0" Then
                Log("Movie found on TheMovieDB.org. Using IMDB ID to lookup movie info on IMDB")
                searchIMDBBatch(sMovieId, 1)
            Else
                bNotFoundOnIMDB = True
                Log("No IMDB ID found for this movie. Using TheMovieDB.org to get information.")
                Dim iMovieID As Integer = searchForMovie(sCurrentBatchMovie)
                If Not iMovieID = 0 Then
                    getMovieInfo(iMovieID)
                End If
            End If
        End If
        ' DoEvents lets queued window messages run, so the form keeps repainting during a long
        ' batch.
        Application.DoEvents()
    End Sub

    Public Sub BatchProcessResult(ByVal type As Integer, ByVal result As Object)
        If [error] = False Then
            If type = 0 Then
                currentTitle = result
                Log("Found IMDB Match " & currentTitle.Title & " (" & currentTitle.Year & ")")
                getMovieInfoIMDB(currentTitle)
            Else
                Dim searchResults As List(Of IMDBDLL.IMDbLink) = result
                ' The batch path always takes the first hit without offering the others.
                imdbBatchMgr.IMDbParse(searchResults(0).URL)
            End If
        End If
        Application.DoEvents()
    End Sub

    Private Sub loadSettings()
        ' One Try covers every setting, so a failure partway leaves the later controls at their
        ' designer values.
        Try
            chkIncludeCover.Checked = My.Settings.IncludeCover
            chkIncludeRating.Checked = My.Settings.IncludeRating
            chkIncludeRuntime.Checked = My.Settings.IncludeRuntime
            chkIncludeSummary.Checked = My.Settings.IncludeSummary
            chkIncludeTitle.Checked = My.Settings.IncludeTitle
            txtMovieSheetName.Text = My.Settings.MovieSheetName
            txtCoverName.Text = My.Settings.CoverName
            txtCoverHeight.Text = My.Settings.CoverHeight.ToString()
            txtCoverWidth.Text = My.Settings.CoverWidth.ToString()
            txtDefaultBackdrop.Text = My.Settings.DefaultBackdrop

            ' Only the exact, case-sensitive value "IMDB" selects IMDB; any other value selects
            ' TheMovieDB.
            If (My.Settings.PrimarySource = "IMDB") Then
                optIMDB.Checked = True
            Else
                optMovieDB.Checked = True
            End If

            If (My.Settings.AnalyseMKVs = True) Then
                optEnabled.Checked = True
            Else
                optDisabled.Checked = True
            End If

            txt1080.Text = My.Settings.p1080
            txt720.Text = My.Settings.p720
            txtDolbyDigital.Text = My.Settings.DolbyPath
            txtDTS.Text = My.Settings.DTSPath
            txtDVDIcon.Text = My.Settings.DVDPath
            txtXvidIcon.Text = My.Settings.XvidPath
            txtDivxIcon.Text = My.Settings.DvixPath
            chkUseOriginal.Checked = My.Settings.UseOriginal
            chkUseCache.Checked = My.Settings.UseCache
            chkExportCoverImage.Checked = My.Settings.ExportCover
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Function generateImage(ByVal bmpCover As Bitmap, ByVal bmpBackdrop As Bitmap, ByVal sTitle As String, ByVal sSummary As String, ByVal sRuntime As String, ByVal sRating As String) As Bitmap
        ' Fixed layout on the 1280x720 canvas: cover at the left, title band at y 100 to 200,
        ' summary box from x 405 to 1150, format icons in the lower-right corner.
        Dim bmpImage As New Bitmap(1280, 720, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim rect As New Rectangle(0, 0, 1280, 720)
        Dim rectCover As New Rectangle(50, 150, 240, 360)
        Dim rectAudio As New Rectangle(1162, 602, 113, 87)
        Dim rectVid As New Rectangle(1044, 602, 113, 87)
        Dim rectTitle As New Rectangle(0, 100, 1280, 100)
        Dim rectSummary As New Rectangle(405, 205, 745, 400)
        ' The shade starts 50 px down and is 720 high, so the top 50 px of the backdrop stay
        ' unshaded and its lowest 50 px fall off the canvas.
        Dim rectShade As New Rectangle(0, 50, 1280, 720)


        Dim fntTitle As New Font("Ariel", 32, FontStyle.Regular, GraphicsUnit.Point)
        Dim fntSummary As New Font("Ariel", 18, FontStyle.Regular, GraphicsUnit.Point)
        Dim fntRating As New Font("Ariel", 15, FontStyle.Bold, GraphicsUnit.Point)

        Dim titleFormat As New StringFormat()
        Dim summaryFormat As New StringFormat()
        Try
            summaryFormat.Alignment = StringAlignment.Near
            summaryFormat.LineAlignment = StringAlignment.Near
            titleFormat.Alignment = StringAlignment.Center
            titleFormat.LineAlignment = StringAlignment.Center

            Dim g As Graphics = Graphics.FromImage(bmpImage)
            g.Clear(Color.White)
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
            ' The backdrop is stretched to the full canvas whatever its size, and the shade is
            ' drawn after it so it darkens it.
            g.DrawImage(bmpBackdrop, rect)
            g.DrawImage(My.Resources.Images.shade, rectShade)


            ' These switches read My.Settings directly, not the check boxes, so only saved choices
            ' affect the image.
            If My.Settings.IncludeCover = True Then
                g.DrawImage(bmpCover, rectCover)
            End If

            If My.Settings.IncludeTitle = True Then
                g.DrawString(sTitle, fntTitle, Brushes.White, rectTitle, titleFormat)
            End If

            If My.Settings.IncludeSummary Then
                g.DrawString(sSummary, fntSummary, Brushes.White, rectSummary, summaryFormat)
            End If

            If My.Settings.IncludeRuntime = True Then
                ' Runtime and rating sit at y 450, inside the summary box (y 205 to 605), and are
                ' drawn after it, so they paint over long summary text.
                g.DrawImage(My.Resources.Images.clock, 425, 450)
                g.DrawString(sRuntime, fntRating, Brushes.White, 490, 475)
            End If


            If My.Settings.IncludeRating = True Then
                g.DrawImage(My.Resources.Images.favorite, 925, 450)
                g.DrawString(sRating, fntRating, Brushes.White, 1000, 475)
            End If

            ' The audio and video icons come from form fields rather than parameters, and each is
            ' drawn only when it has been set.
            If Not bmpAudioFormat Is Nothing Then
                g.DrawImage(bmpAudioFormat, rectAudio)
            End If

            If Not bmpVideoResolution Is Nothing Then
                g.DrawImage(bmpVideoResolution, rectVid)
            End If

            g.Dispose()
            fntTitle.Dispose()
            fntSummary.Dispose()
            fntRating.Dispose()
            titleFormat.Dispose()
            summaryFormat.Dispose()

            ' The results are kept in fields as well as returned; generateSilent saves
            ' createdImage after getMovieInfo.
            createdImage = bmpImage
            createdCover = bmpCover
            Return bmpImage
        Catch ex As Exception
            ' On an exception the message is shown and the function returns Nothing.
            MessageBox.Show(ex.Message)
        End Try

    End Function

    Private Function searchForMovie(ByVal sMovieName As String) As Integer
        Try
            Dim sTempMovieName = stripMovieName(sMovieName)

            ' The stripped name replaces the input only when stripping leaves something; otherwise
            ' the raw name is searched.
            If sTempMovieName <> "" Then
                sMovieName = sTempMovieName
            End If
            LogManual("Getting Movie " & sTempMovieName)

            ' MovieDBSearchURL is a format string: {0} takes API_KEY and {1} the URL-escaped name.
            Dim request As HttpWebRequest = WebRequest.Create(String.Format(My.Settings.MovieDBSearchURL, API_KEY, Uri.EscapeDataString(sMovieName)))
            Dim response As HttpWebResponse = request.GetResponse()
            Dim responseStream As System.IO.Stream = response.GetResponseStream
            Dim reader As New XmlTextReader(responseStream)
            ' With no resolver, the reader does not fetch external DTDs or entities named in the
            ' response.
            reader.XmlResolver = Nothing
            Dim doc As XDocument = XDocument.Load(reader)
            ' The connection goes back to the pool only once the response is closed.
            response.Close()
            Dim query = From n In doc.Elements("OpenSearchDescription").Elements("movies").Elements("movie") Select n

            Dim mMov = Nothing
            Dim bExactMatch = False
            For Each movie In query
                ' CStr of an XElement gives its text content, so a "Nothing found." entry is
                ' caught whatever element holds the text.
                If CStr(movie).IndexOf("Nothing found.") = -1 Then
                    ' An exact name match, ignoring case, wins and ends the loop; otherwise the
                    ' first result is kept as a fallback. For "Alien" with results "Aliens",
                    ' "Alien", the first pass keeps Aliens and the second replaces it with Alien
                    ' and sets bExactMatch.
                    If LCase(movie.Element("name").Value).Equals(LCase(sMovieName)) Then
                        mMov = movie
                        bExactMatch = True
                        Exit For
                    End If

                    If mMov Is Nothing Then
                        mMov = query(0)
                        bExactMatch = False
                    End If
                Else
                    LogManual("Movie Not Found. Searching IMDB")
                    bNotFoundOnMovieDB = True
                    ' Tab index 1 is the batch tab, so the IMDB fallback reports to the handlers
                    ' of whichever tab is active.
                    If (TabControl1.SelectedIndex = 1) Then
                        searchIMDBBatch(sMovieName, 0)
                    Else
                        searchIMDB(sMovieName, 0)
                    End If
                End If
            Next

            If Not mMov Is Nothing Then
                Log("Movie ID " & mMov.Element("id").Value & " found. Exact Match=" & bExactMatch.ToString)
                ' The id text is converted to the Integer return type; 0 means no usable result,
                ' and an exception also gives 0.
                Return mMov.Element("id").Value()
            Else
                Return 0
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same search as searchForMovie, but it returns the result's imdb_id and never starts an IMDB
    ''' search itself.
    ''' </summary>
    Private Function searchForMovieIMDBId(ByVal sMovieName As String) As String
        Try
            Dim sTempMovieName = stripMovieName(sMovieName)
            If sTempMovieName <> "" Then
                sMovieName = sTempMovieName
            End If

            LogManual("Getting Movie " & sTempMovieName)

            Dim request As HttpWebRequest = WebRequest.Create(String.Format(My.Settings.MovieDBSearchURL, API_KEY, Uri.EscapeDataString(sMovieName)))
            Dim response As HttpWebResponse = request.GetResponse()
            Log("Requesting Search Response")
            Dim responseStream As System.IO.Stream = response.GetResponseStream
            Log("Response Received")

            Dim reader As New XmlTextReader(responseStream)
            reader.XmlResolver = Nothing
            Dim doc As XDocument = XDocument.Load(reader)
            response.Close()
            Dim query = From n In doc.Elements("OpenSearchDescription").Elements("movies").Elements("movie") Select n

            Dim mMov = Nothing
            Dim bExactMatch = False
            For Each movie In query
                If CStr(movie).IndexOf("Nothing found.") = -1 Then

                    If LCase(movie.Element("name").Value).Equals(LCase(sMovieName)) Then
                        mMov = movie
                        bExactMatch = True
                        Exit For
                    End If

                    If mMov Is Nothing Then
                        mMov = query(0)
                        bExactMatch = False
                    End If
                Else
                    Log("Movie Not Found")
                End If
            Next

            ' The null-conditional makes a result without an imdb_id element give Nothing, which
            ' counts as no ID, as an empty value does.
            If Not mMov Is Nothing AndAlso mMov.Element("imdb_id")?.Value <> Nothing Then
                Log("Movie ID " & mMov.Element("id").Value & " found. Exact Match=" & bExactMatch.ToString)
                Return mMov.Element("imdb_id").Value()
            Else
                ' The Integer 0 is converted to the String "0", the sentinel ErrorHandler checks
                ' for.
                Return 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return "0"
        End Try
    End Function

    Private Sub generateSilent(ByVal sFolder As String, ByVal sMovieName As String)
        Dim iMovieID As Integer = searchForMovie(sMovieName)
        If Not iMovieID = 0 Then
            getMovieInfo(iMovieID)
            ' The sheet is written as JPEG into the movie's folder under the configured sheet
            ' name, and only when TheMovieDB returned an ID.
            createdImage.Save(Path.Combine(sFolder, My.Settings.MovieSheetName), Imaging.ImageFormat.Jpeg)
        End If
    End Sub

    ''' <summary>
    ''' Lists the movie folders of sFolder as KeyValuePair(folder path, folder name); with
    ''' bUnprocessedOnly, a folder that already holds the sheet is left out.
    ''' </summary>
    Private Function fillMovieList(ByVal lst As ListBox, ByVal sFolder As String, ByVal bUnprocessedOnly As Boolean) As String()
        ' GetDirectories throws on a missing folder, so callers such as Form1_Load must handle
        ' that.
        Dim direcs As String() = Directory.GetDirectories(sFolder)
        Array.Sort(direcs)
        lst.Items.Clear()
        ' Showing Value displays only the folder name, while Key keeps the full path for later
        ' use.
        lst.DisplayMember = "Value"
        For Each sDirec As String In direcs
            If Not (bUnprocessedOnly AndAlso File.Exists(Path.Combine(sDirec, My.Settings.MovieSheetName))) Then
                lst.Items.Add(New KeyValuePair(Of String, String)(sDirec, Path.GetFileName(sDirec)))
            End If
        Next
        ' The returned array holds every sorted subfolder, including those filtered out of the
        ' list box.
        Return direcs
    End Function

    Private Sub populateMovieList()
        direcList = fillMovieList(lstMovies, txtManualFolderSelection.Text, chkUnprocessedOnlyManual.Checked)
    End Sub

    Private Sub populateMovieListBatch()
        direcListBatch = fillMovieList(lstMoviesBatch, txtBatchProcess.Text, chkUnprocessedOnly.Checked)
    End Sub

    Private Sub searchIMDB(ByVal sText As String, ByVal iType As Integer)
        ' A new manager per search binds it to the manual delegates; the earlier manager in
        ' imdbMgr is replaced.
        imdbMgr = New IMDBDLL.IMDbManager(Me, formFunctionCaller, formErrorCaller, formProgressCaller)
        ' Clearing the flag lets processResult accept this search's results after an earlier
        ' error.
        [error] = False
        ' Type 0 is a movie name, stripped as searchForMovie does; type 1 an IMDB ID.
        If iType = 0 AndAlso stripMovieName(sText) <> "" Then
            sText = stripMovieName(sText)
        End If
        imdbMgr.IMDbSearch(sText)
    End Sub

    Private Sub searchIMDBBatch(ByVal sText As String, ByVal iType As Integer)
        ' Same as searchIMDB, but the manager reports to the batch handlers and is kept in
        ' imdbBatchMgr.
        imdbBatchMgr = New IMDBDLL.IMDbManager(Me, formBatchFunctionCaller, formBatchErrorCaller, formBatchProgressCaller)
        [error] = False
        If iType = 0 AndAlso stripMovieName(sText) <> "" Then
            sText = stripMovieName(sText)
        End If
        imdbBatchMgr.IMDbSearch(sText)
    End Sub
End Class
