' Builds movie sheets: it picks icon and image files, looks a movie up, renders a 1280x720 sheet
' from an XML template and saves the results into the movie's folder. The file pickers show
' OpenFileDialog1 on a separate STA thread and store the chosen path in the matching box and
' My.Settings. lookupMovie resets the screen and fills it from the primary source.
' btnGenerate_Click and btnProcess_Click produce createdImage and hand it to saveSheet.
' ApplyTemplate and saveSheet share form state (bmpFanArt1-3, bmpVideoResolution, bmpAudioFormat,
' createdCover) and read the text boxes directly, so a lookup must fill them before a sheet is
' rendered or saved.
Imports System.IO
Imports System.Xml
Imports System.Text
Imports System.Threading
Imports System.Drawing

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Global  Variables"

#End Region

#Region "Functions and Subs"

    ''' <summary>
    ''' Runs whenever the box gains focus, so tabbing into it also opens the picker. The path is
    ''' stored in My.Settings.DolbyPath, which reaches disk when My.Settings.Save runs, as
    ''' btnSaveSetting_Click does.
    ''' </summary>
    Private Sub txtDolbyDigital_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDolbyDigital.Enter

        ' A fresh dialog each time, so no file name is left over from an earlier pick.
        OpenFileDialog1 = New OpenFileDialog()

        ' The dialog runs on its own thread. Its DialogResult is discarded, and the outcome is
        ' read from FileName afterwards.
        Dim th As New Thread(AddressOf OpenFileDialog1.ShowDialog)
        ' Common file dialogs need a single-threaded apartment, and the apartment must be set
        ' before Start.
        th.SetApartmentState(ApartmentState.STA)
        ' A background thread does not keep the process alive if the form closes while the dialog
        ' is open.
        th.IsBackground = True
        th.Start()
        ' Join blocks the UI thread until the dialog closes, so FileName is final when it is read
        ' below.
        th.Join()

        ' VB treats Nothing as an empty string here, so a cancelled dialog (empty FileName) leaves
        ' the box and the setting unchanged.
        If OpenFileDialog1.FileName <> Nothing Then
            txtDolbyDigital.Text = (OpenFileDialog1.FileName)
            My.Settings.DolbyPath = txtDolbyDigital.Text
        End If
    End Sub

    ''' <summary>
    ''' Same picker steps as the Dolby box, storing the file in txtDTS and My.Settings.DTSPath.
    ''' </summary>
    Private Sub txtDTS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDTS.Enter

        OpenFileDialog1 = New OpenFileDialog()
        Dim th As New Thread(AddressOf OpenFileDialog1.ShowDialog)
        th.SetApartmentState(ApartmentState.STA)
        th.IsBackground = True
        th.Start()
        th.Join()

        If OpenFileDialog1.FileName <> Nothing Then
            txtDTS.Text = (OpenFileDialog1.FileName)
            My.Settings.DTSPath = txtDTS.Text
        End If
    End Sub

    ''' <summary>
    ''' Same picker steps, storing the chosen file in txt720 and My.Settings.p720.
    ''' </summary>
    Private Sub txt720_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt720.Enter

        OpenFileDialog1 = New OpenFileDialog()
        Dim th As New Thread(AddressOf OpenFileDialog1.ShowDialog)
        th.SetApartmentState(ApartmentState.STA)
        th.IsBackground = True
        th.Start()
        th.Join()

        If OpenFileDialog1.FileName <> Nothing Then
            txt720.Text = (OpenFileDialog1.FileName)
            My.Settings.p720 = txt720.Text
        End If
    End Sub

    ''' <summary>
    ''' Same picker steps, storing the chosen file in txt1080 and My.Settings.p1080.
    ''' </summary>
    Private Sub txt1080_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt1080.Enter

        OpenFileDialog1 = New OpenFileDialog()
        Dim th As New Thread(AddressOf OpenFileDialog1.ShowDialog)
        th.SetApartmentState(ApartmentState.STA)
        th.IsBackground = True
        th.Start()
        th.Join()

        If OpenFileDialog1.FileName <> Nothing Then
            txt1080.Text = (OpenFileDialog1.FileName)
            My.Settings.p1080 = txt1080.Text
        End If
    End Sub

    Private Sub btnRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRedo.Click
        ' lstMovies items are folder/name pairs. The Key is the movie's folder (btnGenerate_Click
        ' lists its files) and the Value is the name searched for.
        Dim kvpCurrent As KeyValuePair(Of String, String) = lstMovies.SelectedItem
        ' Repeats the lookup with the stored name, discarding whatever the previous lookup filled
        ' in.
        lookupMovie(kvpCurrent.Value)
    End Sub

    ''' <summary>Looks a movie up by name from the primary source; ReDo, a selected movie and Go use it.</summary>
    Private Sub lookupMovie(ByVal sMovieName As String)
        ' Any exception from the lookup ends it with a message box, and the panels stay as set
        ' below.
        Try
            ' Switches the screen from showing an existing sheet to the sheet-creation panel
            ' before anything is fetched.
            pnlApplyTemplate.Visible = False
            pbExistingSheet.Visible = False
            pnlCreateSheet.Visible = True
            btnRedo.Visible = False

            ' The old sheet's bitmap, if one is shown, is released before its reference is dropped.
            If Not pbExistingSheet.Image Is Nothing Then pbExistingSheet.Image.Dispose()
            ' The reference is dropped after the dispose so the picture box no longer paints the
            ' released bitmap.
            pbExistingSheet.Image = Nothing
            ' Both not-found flags start false, so a result from the previous movie cannot carry
            ' over.
            bNotFoundOnIMDB = False
            bNotFoundOnMovieDB = False
            txtManualLog.Text = ""

            ' Backdrops, fan art and posters are all emptied, so only images for the new movie can
            ' be chosen.
            lstBackdrops.Items.Clear()
            clearFanArt()
            lstPoster.DataSource = Nothing
            pbBackdropPreview.Image = Nothing
            pbPosterPreview.Image = Nothing

            aryBackdrops.Clear()
            aryPosters.Clear()
            btnMoreFound.Visible = False

            ' Lets the cleared panels repaint before the lookup, which blocks the UI thread.
            Application.DoEvents()

            ' The wait cursor stays until the next idle message after this handler returns.
            Cursor.Current = Windows.Forms.Cursors.WaitCursor
            btnIncorrectFilm.Visible = True

            ' Any value other than "MovieDB" falls through to the IMDB search.
            ' btnSaveSetting_Click stores only "IMDB" or "MovieDB".
            If My.Settings.PrimarySource = "MovieDB" Then
                Dim iMovieID As Integer
                ' A result of 0 means no match.
                iMovieID = searchForMovie(sMovieName)


                ' populateBackdrops is the only step given the ID; populatePosters and
                ' populateMovieInfo are called after it with no arguments, so their order is kept.
                If Not iMovieID = 0 Then
                    LogManual("Movie Found ID:" & iMovieID.ToString)
                    populateBackdrops(iMovieID)
                    populatePosters()
                    populateMovieInfo()
                    Application.DoEvents()
                    btnIncorrectFilm.Visible = True
                Else
                    ' The button is shown on a miss as well, so the user can pick another film
                    ' either way.
                    btnIncorrectFilm.Visible = True
                End If
            Else

                'Lets Grab all the info
                searchIMDB(sMovieName, 0)

            End If

        Catch ex As Exception
            ' Only the exception text is shown; the stack and type are dropped.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Renders a sheet from a Template.xml: image elements are drawn in document order onto a black
    ''' 1280x720 canvas, then every text element on top with its placeholders filled from the form's
    ''' text boxes. bmpCover stands in for "%COVER%", and bmpBackDrop for any SourceData containing
    ''' "BACKDROP". Returns Nothing after showing a message if anything fails.
    ''' </summary>
    Private Function ApplyTemplate(ByVal sPath As String, ByVal bmpBackDrop As Bitmap, ByVal bmpCover As Bitmap) As Bitmap
        Try
            Dim bmpApplyTemplate As Bitmap
            ' Every exception inside is caught below, so callers get Nothing and no exception.
            Cursor.Current = Cursors.WaitCursor

            'load in the template XML
            Dim TemplateStream As New FileStream(sPath, FileMode.Open)
            ' The stream is read through an XmlTextReader so the reader's settings apply before
            ' XDocument parses it.
            Dim TemplateReader As New XmlTextReader(TemplateStream)
            ' No external resources named in the template are resolved while it loads.
            TemplateReader.XmlResolver = Nothing

            ' The whole document is in memory after this, which is why the stream can be closed
            ' before the queries below are enumerated.
            Dim TemplateDoc As XDocument = XDocument.Load(TemplateReader)

            ' Four queries follow, one per part of the template. Each follows the fixed chain
            ' Template/ImageDrawTemplate/..., so elements placed elsewhere are ignored.
            Dim text As IEnumerable(Of XElement) = From node In TemplateDoc.Elements("Template").Elements("ImageDrawTemplate").Elements("Elements").Elements("TextElement")
            Dim bitmaps As IEnumerable(Of XElement) = From node In TemplateDoc.Elements("Template").Elements("ImageDrawTemplate").Elements("Elements").Elements("ImageElement")
            Dim output As IEnumerable(Of XElement) = From node In TemplateDoc.Elements("Template").Elements("ImageDrawTemplate").Elements("OutputImageSettings")
            Dim settings As IEnumerable(Of XElement) = From node In TemplateDoc.Elements("Template").Elements("Settings")

            ' Closed by hand after the load; an exception thrown during the load skips this.
            TemplateStream.Close()
            'create bitmap bmpApplyTemplate
            bmpApplyTemplate = New Bitmap(1280, 720, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

            'set dpi resolution
            Dim iDpi As Integer = CInt(output.Attributes("Dpi")(0).Value)
            ' The template's folder, used to resolve %PATH%. Example: "C:\T\Blue\Template.xml"
            ' gives "C:\T\Blue". A file named otherwise leaves the path unchanged.
            Dim sFilePath As String = sPath.Replace(Path.DirectorySeparatorChar & "Template.xml", "")

            ' Only the DPI metadata changes; the canvas stays 1280x720 pixels.
            bmpApplyTemplate.SetResolution(iDpi, iDpi)

            Dim bmpRating As Bitmap = Nothing
            Dim cActorSeparator As Char
            Dim iActorMax As Integer
            'Genres
            Dim iGenreMax As Integer
            Dim cGenreSeparator As Char
            'Rating
            Dim sRating As String = ""

            ' Settings holds the actor and genre separators, their maximum counts and the star
            ' image file.
            For Each setting As XElement In settings

                ' Each separator string is narrowed to its first character. If there are several
                ' Settings elements, the last one wins.
                cActorSeparator = setting.Element("Actors").Attribute("Separator").Value
                iActorMax = setting.Element("Actors").Attribute("MaximumValues").Value
                iGenreMax = setting.Element("Genres").Attribute("MaximumValues").Value
                cGenreSeparator = setting.Element("Genres").Attribute("Separator").Value
                sRating = setting.Element("Rating").Attribute("FileName").Value.Replace("%PATH%", "")

                Application.DoEvents()
            Next
            ' The star image is loaded even if no element uses %RATINGSTARS%. Example: FileName
            ' "%PATH%\star.png" becomes "\star.png" and then "C:\T\Blue\star.png".
            bmpRating = New Bitmap(sFilePath & sRating)

            'create graphics area
            Dim g As Graphics = Graphics.FromImage(bmpApplyTemplate)

            'clear bmpApplyTemplate
            g.Clear(Color.Black)

            'draw elements
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

            For Each bmp As XElement In bitmaps

                'Find background image
                Dim rectImage As New Rectangle

                ' The element named "Background" ignores its own coordinates and always covers the
                ' full canvas.
                If bmp.Attribute("Name").Value = "Background" Then
                    rectImage = New Rectangle(0, 0, 1280, 720)
                Else
                    rectImage = New Rectangle(CInt(bmp.Attribute("X").Value), CInt(bmp.Attribute("Y").Value), CInt(bmp.Attribute("Width").Value), CInt(bmp.Attribute("Height").Value))
                End If

                ' Only "File" sources and %RATINGSTARS% are drawn; any other Source value is
                ' skipped.
                If bmp.Attribute("Source").Value = "File" Then

                    Dim bmpimage As Bitmap
                    'backgrounds
                    Dim sImagePath As String = bmp.Attribute("SourceData").Value.Replace("%PATH%", sFilePath)

                    'get image
                    If bmp.Attribute("SourceData").Value = "%COVER%" Then
                        ' "%COVER%" is matched exactly; the later checks use substrings.
                        bmpimage = bmpCover
                    Else
                        bmpimage = New Bitmap(sImagePath)
                    End If

                    ' The checks below run in order, and each match replaces the image picked
                    ' before it. The fan-art ones apply only when that fan-art bitmap exists.
                    If Not bmp.Attribute("SourceData").Value.IndexOf("BACKDROP") = -1 Then
                        bmpimage = bmpBackDrop
                    End If

                    If Not bmp.Attribute("SourceData").Value.IndexOf("FANART") = -1 And Not bmpFanArt1 Is Nothing Then
                        bmpimage = bmpFanArt1
                    End If

                    If Not bmp.Attribute("SourceData").Value.IndexOf("thumb1") = -1 And Not bmpFanArt2 Is Nothing Then
                        bmpimage = bmpFanArt2
                    End If

                    If Not bmp.Attribute("SourceData").Value.IndexOf("thumb2") = -1 And Not bmpFanArt3 Is Nothing Then
                        bmpimage = bmpFanArt3
                    End If

                    ' For ResolutionINFO and AudioCodecINFO, the element's name decides the image
                    ' and overrides any file. If the form's bitmap is Nothing, the element is
                    ' skipped.
                    If bmp.Attribute("Name").Value.Equals("ResolutionINFO") Then
                        If Not bmpVideoResolution Is Nothing Then
                            bmpimage = bmpVideoResolution
                        Else
                            bmpimage = Nothing
                        End If
                    End If
                    If bmp.Attribute("Name").Value.Equals("AudioCodecINFO") Then
                        If Not bmpAudioFormat Is Nothing Then
                            bmpimage = bmpAudioFormat
                        Else
                            bmpimage = Nothing
                        End If
                    End If

                    ' A skipped image leaves whatever is already drawn at that spot visible.
                    If Not bmpimage Is Nothing Then
                        g.DrawImage(bmpimage, rectImage)
                    End If
                ElseIf bmp.Attribute("SourceData").Value.Equals("%RATINGSTARS%") Then

                    ' A strip of five 24-pixel stars, 120 pixels wide, is drawn once and then
                    ' cropped by the rating.
                    Dim bitRating As New Bitmap(120, 24)
                    Dim gr As Graphics = Graphics.FromImage(bitRating)

                    ' Each star sits 24 pixels right of the previous one: x = 0, 24, 48, 72, 96.
                    Dim desRec As New Rectangle(0, 0, 24, 24)
                    Dim desRec2 As New Rectangle(24, 0, 24, 24)
                    Dim desRec3 As New Rectangle(48, 0, 24, 24)
                    Dim desRec4 As New Rectangle(72, 0, 24, 24)
                    Dim desRec5 As New Rectangle(96, 0, 24, 24)

                    ' The star image is scaled into each 24x24 cell whatever its own size.
                    gr.DrawImage(bmpRating, desRec)
                    gr.DrawImage(bmpRating, desRec2)
                    gr.DrawImage(bmpRating, desRec3)
                    gr.DrawImage(bmpRating, desRec4)
                    gr.DrawImage(bmpRating, desRec5)
                    gr.Dispose()

                    ' The rating text is split on "/" and its first part is read with a dot
                    ' decimal whatever the culture; no rating reads as 0.
                    Dim iRatingNum As Double = Val(((txtRating.Text).Split("/"))(0))
                    ' 12 pixels per rating point maps a 0-10 rating onto the 120-pixel strip.
                    ' Example: "7.5/10" gives 7.5 * 10 * 1.2 = 90 pixels, which is 3.75 of 5
                    ' stars.
                    Dim iRatingWidth As Double = iRatingNum * 10 * 1.2
                    Dim Rating As Rectangle = rectImage
                    Rating.Width = iRatingWidth

                    ' The same width is used for the source and the destination, so the stars are
                    ' cropped, not squeezed. The height comes from the element's own rectangle.
                    g.DrawImage(bitRating, Rating, New Rectangle(0, 0, Rating.Width, Rating.Height), GraphicsUnit.Pixel)
                End If
            Next

            'draw text
            For Each txt As XElement In text

                ' sText is the element's Text with each placeholder it contains replaced in turn;
                ' every check looks at the original Text attribute.
                Dim sText As String = ""
                'Font
                'fonts for bmpApplyTemplate text
                'retrieve font
                Dim sFontParts() As String = txt.Attribute("Font").Value.Split(",")
                ' The font string is comma-separated: family in part 0 and a whole-number point
                ' size in part 1.
                Dim fontSize As Integer = CInt(sFontParts(1))
                Dim fontStyle As Integer = 0

                ' Exactly nine comma-separated parts are needed for style flags to be read. Each
                ' "True" adds its style, so styles combine.
                If sFontParts.Length = 9 Then
                    ' The style values are distinct bit flags, so adding them equals combining
                    ' them. Example: Bold and Italic give 1 + 2 = 3.
                    If sFontParts(2) = "True" Then
                        fontStyle = Drawing.FontStyle.Bold
                    End If
                    If sFontParts(3) = "True" Then
                        fontStyle += Drawing.FontStyle.Italic
                    End If
                    If sFontParts(4) = "True" Then
                        fontStyle += Drawing.FontStyle.Underline
                    End If
                    If sFontParts(5) = "True" Then
                        fontStyle += Drawing.FontStyle.Strikeout
                    End If
                End If

                ' A new StringFormat's alignment is Near, which is what applies when TextAlignment
                ' names none of the three words.
                Dim _format As New Drawing.StringFormat

                ' Substring checks in the order Center, Left, Right; the first match wins.
                If Not txt.Attribute("TextAlignment").Value.IndexOf("Center") = -1 Then
                    _format.Alignment = StringAlignment.Center
                ElseIf Not txt.Attribute("TextAlignment").Value.IndexOf("Left") = -1 Then
                    _format.Alignment = StringAlignment.Near
                ElseIf Not txt.Attribute("TextAlignment").Value.IndexOf("Right") = -1 Then
                    _format.Alignment = StringAlignment.Far
                End If

                ' The size is in points, so the canvas DPI set above scales the text.
                Dim font As New Font(sFontParts(0), fontSize, fontStyle, GraphicsUnit.Point)
                ' X, Y, Width and Height give the text's layout box on the canvas.
                Dim rectReplace As New Rectangle(CInt(txt.Attribute("X").Value), CInt(txt.Attribute("Y").Value), _
                                                 CInt(txt.Attribute("Width").Value), CInt(txt.Attribute("Height").Value))

                sText = txt.Attribute("Text").Value
                ' sText already holds the Text attribute, so this replacement starts from the same
                ' string.
                If Not txt.Attribute("Text").Value.IndexOf("%PLOT%") = -1 Then
                    sText = txt.Attribute("Text").Value.Replace("%PLOT%", txtSummary.Text)
                End If
                ' An empty Text is the only way sText can equal Nothing here. Otherwise the
                ' earlier replacements are kept and built on.
                If Not txt.Attribute("Text").Value.IndexOf("%TITLE%") = -1 Then
                    If sText = Nothing Then
                        sText = txt.Attribute("Text").Value.Replace("%TITLE%", txtTitle.Text)
                    Else
                        sText = sText.Replace("%TITLE%", txtTitle.Text)
                    End If
                End If
                If Not txt.Attribute("Text").Value.IndexOf("%YEAR%") = -1 Then
                    If sText = Nothing Then
                        sText = txt.Attribute("Text").Value.Replace("%YEAR%", txtYear.Text)
                    Else
                        sText = sText.Replace("%YEAR%", txtYear.Text)
                    End If
                End If
                'Check if Actors found and actor limit set
                If Not txt.Attribute("Text").Value.IndexOf("%ACTORS%") = -1 Then

                    ' Actors are the comma-split txtActors text, cut to at most iActorMax entries
                    ' and rejoined with the template's separator.
                    Dim sbActors As New StringBuilder
                    ' Parts keep the spaces that followed each comma. Example: "A, B, C" with max
                    ' 2 and separator "|" gives "A| B".
                    Dim sActors() As String = txtActors.Text.Split(",")
                    Dim iActorLimit As Integer = 0

                    ' The limit is the smaller of the maximum and the number of parts; a maximum
                    ' of 0 yields an empty list.
                    If sActors.Length > iActorMax Then
                        iActorLimit = iActorMax
                    Else
                        iActorLimit = sActors.Length
                    End If

                    ' Parts that are blank once trimmed are skipped. Only the first part is
                    ' written without a separator in front.
                    For i = 0 To (iActorLimit - 1)
                        If Not sActors(i).Trim = Nothing Then
                            If i = 0 Then
                                sbActors.Append(sActors(i))
                            Else
                                sbActors.Append(cActorSeparator & sActors(i))
                            End If
                        End If
                    Next


                    If sText = Nothing Then
                        sText = txt.Attribute("Text").Value.Replace("%ACTORS%", sbActors.ToString)
                    Else
                        sText = sText.Replace("%ACTORS%", sbActors.ToString)
                    End If
                End If
                'Check if Genres found and genre limit set
                If Not txt.Attribute("Text").Value.IndexOf("%GENRES%") = -1 Then

                    ' Genres are built the same way as actors, with the genre maximum and
                    ' separator.
                    Dim sbGenres As New StringBuilder
                    Dim sGenres() As String = txtGenres.Text.Split(",")
                    Dim iGenreLimit As Integer = 0

                    If sGenres.Length > iGenreMax Then
                        iGenreLimit = iGenreMax
                    Else
                        iGenreLimit = sGenres.Length
                    End If

                    For i = 0 To (iGenreLimit - 1)
                        If Not sGenres(i).Trim = Nothing Then
                            If i = 0 Then
                                sbGenres.Append(sGenres(i))
                            Else
                                sbGenres.Append(cGenreSeparator & sGenres(i))
                            End If
                        End If
                    Next

                    If sText = Nothing Then
                        sText = txt.Attribute("Text").Value.Replace("%GENRES%", sbGenres.ToString)
                    Else
                        sText = sText.Replace("%GENRES%", sbGenres.ToString)
                    End If
                End If

                If Not txt.Attribute("Text").Value.IndexOf("%DIRECTORS%") = -1 Then
                    If sText = Nothing Then
                        sText = txt.Attribute("Text").Value.Replace("%DIRECTORS%", txtDirectors.Text)
                    Else
                        sText = sText.Replace("%DIRECTORS%", txtDirectors.Text)
                    End If
                End If

                ' Here the replacement works on sText directly, with no empty check.
                If Not txt.Attribute("Text").Value.IndexOf("%RUNTIME%") = -1 Then
                    'Remove "min" from text value to make text wrapping consistance
                    sText = sText.Replace("%RUNTIME%", txtRunTime.Text.Replace("min", ""))
                End If

                ' The rating box text is inserted as it stands, e.g. "7.5/10".
                If Not txt.Attribute("Text").Value.IndexOf("%RATING%") = -1 Then
                    sText = sText.Replace("%RATING%", txtRating.Text)
                End If

                ' Fixed single-line boxes are cut to fit. Multiline boxes keep their rectangle and
                ' wrap in it, and AutoSize boxes get a zero-size one.
                If txt.Attribute("Multiline").Value.Equals("False") And txt.Attribute("AutoSize").Value.Equals("False") Then

                    Dim bTrunc As Boolean = False
                    ' One character is removed per loop pass.
                    Dim iCharacterCount As Integer = 1

                    ' An empty text or a zero-width box is drawn as it is.
                    If Not sText = Nothing And Not rectReplace.Width = 0 Then
                        ' The width of "..." is reserved so the ellipsis fits after cutting.
                        Dim Measure As Size = TextRenderer.MeasureText("...", font)

                        ' A 5-pixel tolerance: text at most 5 pixels wider than the box is left
                        ' whole.
                        If TextRenderer.MeasureText(sText, font).Width > (rectReplace.Width + 5) Then

                            ' Trimming goes on until the text plus the reserved ellipsis width
                            ' fits, or until the text is empty.
                            Do While sText.Length > 0 AndAlso TextRenderer.MeasureText(sText, font, New Drawing.Size(rectReplace.Width, rectReplace.Height)).Width > (rectReplace.Width - Measure.Width)
                                sText = sText.Substring(0, sText.Length - iCharacterCount)
                                bTrunc = True
                            Loop

                        End If

                        ' The ellipsis is added only when characters were removed.
                        If bTrunc = True Then
                            sText += "..."
                        End If
                        ' The box shrinks to one line of text height when that line fits within
                        ' the box height plus 5 pixels.
                        If TextRenderer.MeasureText(sText, font).Height <= (rectReplace.Height + 5) Then
                            rectReplace.Height = TextRenderer.MeasureText(sText, font).Height
                        End If
                    End If
                Else
                    ' Only AutoSize boxes reach the zero-size rectangle; multiline boxes keep
                    ' theirs.
                    If txt.Attribute("AutoSize").Value.Equals("True") Then
                        rectReplace.Width = 0
                        rectReplace.Height = 0
                    End If
                End If

                'TextColor
                Dim _textColor As New SolidBrush(ColorTranslator.FromOle(CInt(txt.Attribute("ForeColor").Value)))
                'add transparency back to color
                ' The channels are passed as (B, G, R), so red and blue trade places after
                ' FromOle, and alpha is forced to 255. For example, a ForeColor of 255 comes back
                ' from FromOle as pure red and is drawn as pure blue.
                _textColor.Color = Color.FromArgb(255, _textColor.Color.B, _textColor.Color.G, _textColor.Color.R)

                ' Smoothing and text hints are set again for each text, the same as before the
                ' image loop.
                g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
                g.DrawString(sText, font, _textColor, rectReplace, _format)
                ' The font and brush are released for each element, since a new pair is made for
                ' every text.
                font.Dispose()
                _textColor.Dispose()

            Next

            ' Any bitmaps loaded from files, including the star image and strip, are left to the
            ' garbage collector.
            g.Dispose()
            Application.DoEvents()

            ' The caller owns the returned bitmap; btnGenerate_Click stores it in createdImage.
            Return bmpApplyTemplate
        Catch ex As Exception
            MessageBox.Show(ex.Message)

            ' Callers get Nothing after the message box has already been shown.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds the template in txtSelectTemplate to the list, saves the list, rebinds both template
    ''' combos and previews the template.
    ''' </summary>
    Private Sub btnAddTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTemplate.Click
        Try
            Dim sPath As String = txtSelectTemplate.Text
            Dim sTemplatename As String = ""

            ' The template's name is the folder that holds its file. Example:
            ' "C:\T\Blue\Template.xml" gives "Blue".
            Dim sPathParts() As String = sPath.Split(Path.DirectorySeparatorChar)

            sTemplatename = sPathParts(sPathParts.Length - 2)

            ' The ListViewItem carries the name as Text and the file path as SubItems(1), which
            ' btnGenerate_Click reads back.
            Dim lstAddTemp As New ListViewItem()
            lstAddTemp.Text = sTemplatename 'add template name
            lstAddTemp.SubItems.Add(sPath) 'then path
            lstTemplates.Items.Add(lstAddTemp)

            ' The list is saved before the combos are rebound from it.
            saveTemplates()

            'Populate Templates combo
            cboTemplates.DataSource = Nothing
            ' Clearing DataSource first forces the combo to rebind, so the new item shows.
            cboTemplates.DataSource = lstTemplates.Items
            cboTemplates.DisplayMember = "Text"
            ' The selection goes to getDefaultLocation's index, not to the template just added.
            cboTemplates.SelectedIndex = getDefaultLocation()

            ' The second combo is bound to the same items, in the same way.
            cboApplyNewTemplate.DataSource = Nothing
            cboApplyNewTemplate.DataSource = lstTemplates.Items
            cboApplyNewTemplate.DisplayMember = "Text"
            cboApplyNewTemplate.SelectedIndex = getDefaultLocation()

            ' Shows the added template straight away.
            previewNewTemplate(sPath)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Reads the chosen movie, backdrop and poster, gathers video details if enabled, renders the
    ''' sheet and saves it. Any failure shows a message and stops the rest.
    ''' </summary>
    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        Try
            Dim kvpCurrent As KeyValuePair(Of String, String) = lstMovies.SelectedItem
            ' The backdrop list keeps each bitmap/path pair in the selected item's Tag. With
            ' nothing selected, SelectedItems(0) throws into the Catch.
            Dim kvBackdrop As KeyValuePair(Of Bitmap, String) = lstBackdrops.SelectedItems(0).Tag
            Dim kvPoster As KeyValuePair(Of Bitmap, String) = lstPoster.SelectedItem
            Cursor.Current = Cursors.WaitCursor
            ' Cleared so that, unless something sets them again, ApplyTemplate skips
            ' ResolutionINFO and AudioCodecINFO.
            bmpVideoResolution = Nothing
            bmpAudioFormat = Nothing

            ' Only the top level of the movie folder is searched. Extensions are lower-cased
            ' before matching, so ".MKV" counts.
            If My.Settings.AnalyseMKVs = True Then
                ' The largest video file of the movie's folder.
                Dim fiVideo As FileInfo = (From fi In New DirectoryInfo(kvpCurrent.Key).GetFiles()
                                           Where {".mkv", ".avi", ".iso", ".vob"}.Contains(fi.Extension.ToLower)
                                           Order By fi.Length Descending).FirstOrDefault
                ' Example: movie.mkv at 4 GB and sample.avi at 50 MB picks movie.mkv. A folder
                ' with no matching file skips analysis.
                If Not fiVideo Is Nothing Then
                    getVideoInfo(fiVideo.FullName)
                End If
            End If

            ' generateImage takes the poster first and the backdrop second, while ApplyTemplate
            ' takes the backdrop before the cover.
            If chkUseOriginal.Checked Then
                generateImage(kvPoster.Key, kvBackdrop.Key, txtTitle.Text, txtSummary.Text, txtRunTime.Text, txtRating.Text)
            Else
                ' Any "*" in the stored template path is removed before it is used.
                createdImage = ApplyTemplate(CType(cboTemplates.SelectedItem, ListViewItem).SubItems(1).Text.Replace("*", ""), kvBackdrop.Key, kvPoster.Key)
                ' The poster becomes createdCover, which saveSheet writes and exports.
                createdCover = kvPoster.Key
            End If
            ' createdImage is shown and saved whichever branch ran. A failed template render
            ' leaves it Nothing, and saveSheet then throws into the Catch.
            PictureBox1.Image = createdImage
            TabControl1.SelectedTab = TabPage2
            ' The sheet goes into the movie's folder (the pair's Key), with the backdrop used for
            ' the cache.
            saveSheet(kvpCurrent.Key, kvBackdrop.Key)
            LogManual("Movie sheet saved.")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves createdImage into the movie's folder; with "Cache Download Data?" also the data that
    ''' LoadXML and btnRedoWithTemplate read back, and with "Export Cover Image?" the cover.
    ''' </summary>
    Private Sub saveSheet(ByVal sFolder As String, ByVal bmpBackdrop As Bitmap)
        ' Always written as JPEG, whatever extension MovieSheetName has.
        createdImage.Save(Path.Combine(sFolder, My.Settings.MovieSheetName), Imaging.ImageFormat.Jpeg)
        ' The cache stores the text fields as attributes of a single Movie element, next to the
        ' images used for the sheet.
        If chkUseCache.Checked Then
            ' Values are taken from the text boxes at save time, so edits made after the lookup
            ' are cached too.
            Dim xMovie As New XElement("Movie", New XAttribute("Title", txtTitle.Text), New XAttribute("Year", txtYear.Text),
                                       New XAttribute("Plot", txtSummary.Text), New XAttribute("Runtime", txtRunTime.Text),
                                       New XAttribute("Rating", txtRating.Text), New XAttribute("Actors", txtActors.Text),
                                       New XAttribute("Directors", txtDirectors.Text), New XAttribute("Genres", txtGenres.Text))
            ' A second save replaces the files written before.
            xMovie.Save(Path.Combine(sFolder, "Movie_Info.xml"))
            bmpBackdrop.Save(Path.Combine(sFolder, "backdrop.jpg"), Imaging.ImageFormat.Jpeg)
            createdCover.Save(Path.Combine(sFolder, "cover.jpg"), Imaging.ImageFormat.Jpeg)
            ' Each fan-art slot i is written as fanart(i+1).jpg only if it exists. Example: slot 1
            ' becomes "fanart2.jpg".
            Dim fanArt As Bitmap() = {bmpFanArt1, bmpFanArt2, bmpFanArt3}
            For i As Integer = 0 To 2
                If Not fanArt(i) Is Nothing Then
                    fanArt(i).Save(Path.Combine(sFolder, "fanart" & (i + 1) & ".jpg"), Imaging.ImageFormat.Jpeg)
                End If
            Next
        End If
        ' The cover is scaled to the set width and height. The Using disposes the scaled copy, but
        ' not createdCover.
        If chkExportCoverImage.Checked Then
            ' Both dimensions come from settings; the aspect ratio is not kept.
            Using bmpExport As New Bitmap(createdCover, My.Settings.CoverWidth, My.Settings.CoverHeight)
                bmpExport.Save(Path.Combine(sFolder, My.Settings.CoverName), Imaging.ImageFormat.Jpeg)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Runs every movie in lstMoviesBatch in turn, saving a sheet for each one whose lookup set
    ''' createdImage. An exception stops the whole batch, because the Try surrounds the loop.
    ''' </summary>
    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        Try
            Dim iMovie As Integer = 0
            ' Batch items are folder/name pairs, like lstMovies items.
            For Each kvpMovie As KeyValuePair(Of String, String) In lstMoviesBatch.Items
                iMovie += 1
                lblStatus.Text = "Processing " & iMovie & " of " & lstMoviesBatch.Items.Count
                ' The folder and name are kept in form fields, as well as passed as arguments.
                currentBatchDirec = kvpMovie.Key
                sCurrentBatchMovie = kvpMovie.Value
                Log("Processing " & sCurrentBatchMovie)
                ' getMovieInfoIMDB appends to these three boxes.
                txtActors.Text = ""
                ' Cleared for each movie so one movie's people and genres are not added to the
                ' next.
                txtGenres.Text = ""
                txtDirectors.Text = ""
                bNotFoundOnIMDB = False
                bNotFoundOnMovieDB = False
                ' Reset so that a non-Nothing createdImage after the lookup means this movie
                ' produced a sheet.
                createdImage = Nothing
                clearFanArt()
                bmpVideoResolution = Nothing
                bmpAudioFormat = Nothing

                ' With IMDB primary the name is searched directly (second argument 0). Otherwise
                ' an IMDB ID is fetched and passed with 1.
                If My.Settings.PrimarySource = "IMDB" Then
                    searchIMDBBatch(sCurrentBatchMovie, 0)
                Else
                    Dim sMovieId As String = searchForMovieIMDBId(sCurrentBatchMovie)
                    ' "0" marks no IMDB ID; the numeric search is then tried instead.
                    If sMovieId <> "0" Then
                        searchIMDBBatch(sMovieId, 1)
                    Else
                        ' A numeric ID of 0 means no match, and the movie is logged as having no
                        ' sheet.
                        Dim iMovieID As Integer = searchForMovie(sCurrentBatchMovie)
                        If Not iMovieID = 0 Then
                            getMovieInfo(iMovieID)
                        End If
                    End If
                End If

                If createdImage Is Nothing Then
                    Log("No movie sheet made for " & sCurrentBatchMovie)
                Else
                    ' Batch saves use bmpBatchBackdrop as the cached backdrop.
                    saveSheet(currentBatchDirec, bmpBatchBackdrop)
                    pbGeneratedImage.Image = createdImage
                    Log("Movie sheet saved for " & sCurrentBatchMovie)
                End If
            Next
            ' The count is of movies run, whether or not a sheet was saved.
            lblStatus.Text = "Done: " & iMovie & " movies"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every option on the settings tab into My.Settings and writes it to disk.
    ''' </summary>
    Private Sub btnSaveSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSetting.Click
        Try
            My.Settings.IncludeCover = chkIncludeCover.Checked
            My.Settings.IncludeRating = chkIncludeRating.Checked
            My.Settings.IncludeRuntime = chkIncludeRuntime.Checked
            My.Settings.IncludeSummary = chkIncludeSummary.Checked
            My.Settings.IncludeTitle = chkIncludeTitle.Checked
            My.Settings.MovieSheetName = txtMovieSheetName.Text
            My.Settings.CoverName = txtCoverName.Text
            ' Non-numeric cover sizes make CInt throw; Save is then skipped, and values assigned
            ' above stay only in memory.
            My.Settings.CoverHeight = CInt(txtCoverHeight.Text)
            My.Settings.CoverWidth = CInt(txtCoverWidth.Text)
            My.Settings.DefaultBackdrop = txtDefaultBackdrop.Text
            ' Only these two strings are written, matching the comparisons in lookupMovie and
            ' btnProcess_Click.
            My.Settings.PrimarySource = If(optIMDB.Checked, "IMDB", "MovieDB")
            My.Settings.AnalyseMKVs = optEnabled.Checked
            My.Settings.p1080 = txt1080.Text
            My.Settings.p720 = txt720.Text
            My.Settings.DolbyPath = txtDolbyDigital.Text
            My.Settings.DTSPath = txtDTS.Text
            My.Settings.DVDPath = txtDVDIcon.Text
            My.Settings.XvidPath = txtXvidIcon.Text
            My.Settings.DvixPath = txtDivxIcon.Text
            My.Settings.UseOriginal = chkUseOriginal.Checked
            My.Settings.UseCache = chkUseCache.Checked
            My.Settings.ExportCover = chkExportCoverImage.Checked
            ' Without this call, the values assigned above are not written to disk here.
            My.Settings.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>Shows OpenFileDialog1 on an STA thread, as the icon pickers do; "" when cancelled.</summary>
    Private Function pickImageFile() As String
        ' A fresh dialog means FileName starts empty, so cancelling returns "".
        OpenFileDialog1 = New OpenFileDialog()
        Dim th As New Thread(AddressOf OpenFileDialog1.ShowDialog)
        th.SetApartmentState(ApartmentState.STA)
        th.IsBackground = True
        th.Start()
        th.Join()
        ' Read after Join, when the dialog thread has finished.
        Return OpenFileDialog1.FileName
    End Function

    Private Sub txtDefaultBackdrop_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefaultBackdrop.Enter
        Dim sFile As String = pickImageFile()
        ' Nothing equals "" in this comparison, so a cancelled pick changes nothing.
        If sFile <> Nothing Then
            txtDefaultBackdrop.Text = sFile
            My.Settings.DefaultBackdrop = sFile
        End If
    End Sub

    Private Sub btnSpecifyBackdrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpecifyBackdrop.Click
        Try
            Dim sFile As String = pickImageFile()
            If sFile <> Nothing Then
                ' The new image is loaded from disk and added with its path as the pair's string.
                addBackdrop(New KeyValuePair(Of Bitmap, String)(New Bitmap(sFile), sFile))
                ' Selects the last backdrop item, since btnGenerate_Click uses the selected item.
                lstBackdrops.Items(lstBackdrops.Items.Count - 1).Selected = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnSpecifyPoster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpecifyPoster.Click
        Try
            Dim sFile As String = pickImageFile()
            If sFile <> Nothing Then
                ' aryPosters is the list lstPoster is bound to.
                aryPosters.Add(New KeyValuePair(Of Bitmap, String)(New Bitmap(sFile), sFile))
                ' Clearing the binding first makes the list rebind to the same aryPosters instance
                ' and show the new item.
                lstPoster.DataSource = Nothing
                lstPoster.DisplayMember = "Value"
                lstPoster.DataSource = aryPosters
                ' Selects the poster just added, which is last in the list.
                lstPoster.SelectedIndex = aryPosters.Count - 1
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
