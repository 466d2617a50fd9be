' Handles the main form's events for managing sheet templates, rendering movie sheet images,
' choosing fan art and picking icon and folder paths. Templates live in lstTemplates, where each
' item's second subitem holds a template path. The default template is the SkyBlue item, and its
' path carries a leading star. saveTemplates writes that list to My.Settings.SavedTemplates as one
' semicolon-joined string, and loadSavedTemplates rebuilds the list from it. Rendering goes
' through ApplyTemplate with a backdrop and a cover, plus the form fields bmpFanArt1 to
' bmpFanArt3, bmpVideoResolution and bmpAudioFormat, so callers set those fields before each call.
' File pickers run on a background STA thread that the UI thread joins.
Imports System
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.ComponentModel
Imports System.Threading
Imports System.Xml
Imports IMDBDLL
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renders a preview of a template from the fixed sample movie in the Sample folder beside the
    ''' executable. It does nothing when Sample has no Movie_Info.xml.
    ''' </summary>
    Private Sub previewNewTemplate(ByVal sTemplatePath As String)
        Try
            Dim sSampleFolder As String = Path.GetDirectoryName(Application.ExecutablePath) & Path.DirectorySeparatorChar & "Sample"

            If System.IO.File.Exists(sSampleFolder & Path.DirectorySeparatorChar & "Movie_Info.xml") Then
                ' The sample's metadata is loaded into the movie text boxes before the sheet is
                ' rendered.
                LoadXML(sSampleFolder & Path.DirectorySeparatorChar & "Movie_Info.xml")
                ' backdrop.jpg and cover.jpg are required: if either is missing, the Bitmap
                ' constructor throws and the Catch shows the message with no preview.
                Dim backdropImage As Bitmap = New Bitmap(sSampleFolder & Path.DirectorySeparatorChar & "backdrop.jpg")
                Dim cover As Bitmap = New Bitmap(sSampleFolder & Path.DirectorySeparatorChar & "cover.jpg")

                ' Each fan art slot is optional. A missing file sets the slot to Nothing, so art
                ' left over from an earlier movie is not drawn on the preview.
                If System.IO.File.Exists(sSampleFolder & Path.DirectorySeparatorChar & "fanart1.jpg") Then
                    bmpFanArt1 = New Bitmap(sSampleFolder & Path.DirectorySeparatorChar & "fanart1.jpg")
                Else
                    bmpFanArt1 = Nothing
                End If

                If System.IO.File.Exists(sSampleFolder & Path.DirectorySeparatorChar & "fanart2.jpg") Then
                    bmpFanArt2 = New Bitmap(sSampleFolder & Path.DirectorySeparatorChar & "fanart2.jpg")
                Else
                    bmpFanArt2 = Nothing
                End If

                If System.IO.File.Exists(sSampleFolder & Path.DirectorySeparatorChar & "fanart3.jpg") Then
                    bmpFanArt3 = New Bitmap(sSampleFolder & Path.DirectorySeparatorChar & "fanart3.jpg")
                Else
                    bmpFanArt3 = Nothing
                End If

                ' The preview always uses the built-in 1080p and DTS badge images rather than
                ' values read from a video file.
                bmpVideoResolution = My.Resources.Images.HD_1080P_1
                bmpAudioFormat = My.Resources.Images.DTS_white

                createdImage = ApplyTemplate(sTemplatePath, backdropImage, cover)
                pbPreview.Image = createdImage
                ' Removing "Template.xml" leaves the template's folder, so C:\T\Blue\Template.xml
                ' gives C:\T\Blue\wdtv_preview.jpg. Any other occurrence of that text in the path
                ' is removed as well.
                createdImage.Save(sTemplatePath.Replace("Template.xml", "") & "wdtv_preview.jpg")

                ' Lets the picture box repaint before the badge fields are reset.
                Application.DoEvents()

                ' Clears the badges so the next sheet built elsewhere does not pick up the
                ' sample's values.
                bmpVideoResolution = Nothing
                bmpAudioFormat = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the selected template as the only default. All items are first set back to white and
    ''' stripped of their star, so at most one item is marked afterwards. With nothing selected,
    ''' SelectedIndices(0) throws and the Catch reports it.
    ''' </summary>
    Private Sub btnMakeDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakeDefault.Click
        Try
            For Each i As ListViewItem In lstTemplates.Items
                i.BackColor = Color.White
                i.SubItems(1).Text = i.SubItems(1).Text.Replace("*", "")
            Next

            ' SkyBlue is the mark that getDefaultLocation searches for.
            lstTemplates.Items(lstTemplates.SelectedIndices(0)).BackColor = Color.SkyBlue
            ' The path is read before the star is added, so sDefaultTemplatePath holds the plain
            ' path.
            sDefaultTemplatePath = lstTemplates.Items(lstTemplates.SelectedIndices(0)).SubItems(1).Text
            ' The star is kept in the subitem text so that saveTemplates persists it and
            ' loadSavedTemplates can find the default again.
            lstTemplates.Items(lstTemplates.SelectedIndices(0)).SubItems(1).Text = "*" & lstTemplates.Items(lstTemplates.SelectedIndices(0)).SubItems(1).Text
            ' Saves the list first, then points both template combos at the new default.
            saveTemplates()
            cboTemplates.SelectedIndex = getDefaultLocation()
            cboApplyNewTemplate.SelectedIndex = getDefaultLocation()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every path is followed by a semicolon, so two items give
    ''' "*C:\A\Template.xml;C:\B\Template.xml;", and an empty list gives an empty string.
    ''' </summary>
    Private Sub saveTemplates()
        Try
            Dim s As String = ""
            For Each i As ListViewItem In lstTemplates.Items
                s &= i.SubItems(1).Text & ";"
            Next
            My.Settings.SavedTemplates = s
            My.Settings.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the index of the first SkyBlue item. When no item is marked, FirstOrDefault over
    ''' integers gives 0, so callers select the first template. The function has no declared type,
    ''' so the index comes back as Object. After an error it shows the message and returns Nothing.
    ''' </summary>
    Private Function getDefaultLocation()
        Try
            Return (From li As ListViewItem In lstTemplates.Items Where li.BackColor = Color.SkyBlue Select li.Index).FirstOrDefault
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds lstTemplates from the saved string. The trailing semicolon yields an empty last
    ''' piece, which the Nothing test skips, because an empty string equals Nothing in VB.
    ''' </summary>
    Private Sub loadSavedTemplates()
        Try
            Dim sSaved As String = My.Settings.SavedTemplates
            Dim sLists() As String = sSaved.Split(";")
            For Each s As String In sLists
                If Not s = Nothing Then
                    Dim sDisplayText As String = ""
                    ' The display text is the second-to-last path segment, the template's folder:
                    ' C:\T\Blue\Template.xml shows as "Blue". A path with no separator makes the
                    ' index -1, which throws and ends the loop, so the entries after it are not
                    ' loaded.
                    Dim sPathParts() As String = s.Split(Path.DirectorySeparatorChar)
                    sDisplayText = sPathParts(sPathParts.Length - 2)
                    Dim item As New ListViewItem
                    item.Text = sDisplayText
                    ' The stored subitem keeps any star, so the default survives the next
                    ' saveTemplates.
                    item.SubItems.Add(s)
                    ' Any starred entry is colored SkyBlue. If several entries carry a star, the
                    ' last one sets sDefaultTemplatePath.
                    If Not s.IndexOf("*") = -1 Then
                        item.BackColor = Color.SkyBlue
                        sDefaultTemplatePath = s.Replace("*", "")
                    End If
                    lstTemplates.Items.Add(item)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnRemoveTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveTemplate.Click
        Try
            ' Requires a selection. The list is saved at once, so the settings always match what
            ' is shown.
            lstTemplates.Items.RemoveAt(lstTemplates.SelectedIndices(0))
            saveTemplates()
            ' Clearing DataSource first makes the combo rebind to the changed item list. If the
            ' removed item was the default, getDefaultLocation falls back to index 0.
            cboTemplates.DataSource = Nothing
            cboTemplates.DataSource = lstTemplates.Items
            cboTemplates.DisplayMember = "Text"
            cboTemplates.SelectedIndex = getDefaultLocation()

            cboApplyNewTemplate.DataSource = Nothing
            cboApplyNewTemplate.DataSource = lstTemplates.Items
            cboApplyNewTemplate.DisplayMember = "Text"
            cboApplyNewTemplate.SelectedIndex = getDefaultLocation()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checking the box hides and disables the template choice. The choice is saved to settings on
    ''' every change.
    ''' </summary>
    Private Sub chkUseOriginal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseOriginal.CheckedChanged
        If chkUseOriginal.Checked = True Then
            lstTemplates.Enabled = False
            cboTemplates.Visible = False
            lblTemplates.Visible = False
        Else
            lblTemplates.Visible = True
            lstTemplates.Enabled = True
            cboTemplates.Visible = True
        End If
        My.Settings.UseOriginal = chkUseOriginal.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Fills the movie text boxes from a Movie_Info.xml file whose root element is Movie.
    ''' </summary>
    Private Sub LoadXML(ByVal sXMLPath As String)
        Try
            Dim xmlFile As New XmlTextReader(sXMLPath)
            ' With no resolver, the reader does not fetch external resources such as DTDs while
            ' parsing.
            xmlFile.XmlResolver = Nothing
            Dim xDoc As Xml.Linq.XDocument = Xml.Linq.XDocument.Load(xmlFile)
            ' The reader can be closed right after the load, because the XDocument holds the whole
            ' content in memory.
            xmlFile.Close()

            'Get the Movie_Info node.
            Dim movieInfoNode = From p In xDoc.Elements("Movie") Select p

            ' Throws when the root element is not Movie, and the Catch reports it.
            Dim movieInfoXML As Xml.Linq.XElement = movieInfoNode.ElementAt(0)
            currentTitle = New IMDbTitle
            With currentTitle
                ' Title, Year, Plot, Runtime and Rating are required. A missing one returns
                ' Nothing from Attribute, and reading its Value throws, which leaves the boxes
                ' after it unchanged.
                txtTitle.Text = movieInfoXML.Attribute("Title").Value
                txtYear.Text = movieInfoXML.Attribute("Year").Value
                txtSummary.Text = movieInfoXML.Attribute("Plot").Value
                txtRunTime.Text = movieInfoXML.Attribute("Runtime").Value
                txtRating.Text = movieInfoXML.Attribute("Rating").Value

                ' Actors, Directors and Genres are optional. When one is absent, its box keeps the
                ' value from the previously loaded movie.
                If Not movieInfoXML.Attribute("Actors") Is Nothing Then
                    txtActors.Text = movieInfoXML.Attribute("Actors").Value
                End If

                If Not movieInfoXML.Attribute("Directors") Is Nothing Then
                    txtDirectors.Text = movieInfoXML.Attribute("Directors").Value
                End If

                If Not movieInfoXML.Attribute("Genres") Is Nothing Then
                    txtGenres.Text = movieInfoXML.Attribute("Genres").Value
                End If

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the selected movie's sheet with the template chosen in cboApplyNewTemplate, using
    ''' the images cached in the movie's folder, which is the pair's Key. Nothing here reloads the
    ''' text boxes, so the sheet uses whatever LoadXML filled in when the movie was selected.
    ''' </summary>
    Private Sub btnRedoWithTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRedoWithTemplate.Click
        Try
            Dim sSourcePath As String
            Dim kvpCurrent As KeyValuePair(Of String, String) = lstMovies.SelectedItem
            ' Movie_Info.xml is the marker of a cached movie. Without it the user is told to use
            ' ReDo.
            If System.IO.File.Exists(kvpCurrent.Key & Path.DirectorySeparatorChar & "Movie_Info.xml") Then
                Dim backdropImage As Bitmap = New Bitmap(kvpCurrent.Key & Path.DirectorySeparatorChar & "backdrop.jpg")
                Dim cover As Bitmap = New Bitmap(kvpCurrent.Key & Path.DirectorySeparatorChar & "cover.jpg")

                If System.IO.File.Exists(kvpCurrent.Key & Path.DirectorySeparatorChar & "fanart1.jpg") Then
                    bmpFanArt1 = New Bitmap(kvpCurrent.Key & Path.DirectorySeparatorChar & "fanart1.jpg")
                Else
                    bmpFanArt1 = Nothing
                End If

                If System.IO.File.Exists(kvpCurrent.Key & Path.DirectorySeparatorChar & "fanart2.jpg") Then
                    bmpFanArt2 = New Bitmap(kvpCurrent.Key & Path.DirectorySeparatorChar & "fanart2.jpg")
                Else
                    bmpFanArt2 = Nothing
                End If

                If System.IO.File.Exists(kvpCurrent.Key & Path.DirectorySeparatorChar & "fanart3.jpg") Then
                    bmpFanArt3 = New Bitmap(kvpCurrent.Key & Path.DirectorySeparatorChar & "fanart3.jpg")
                Else
                    bmpFanArt3 = Nothing
                End If

                ' The shown sheet was opened from the same file that is overwritten below. A
                ' Bitmap built from a file holds that file open, so it is disposed first to let
                ' Save write it.
                If Not pbExistingSheet.Image Is Nothing Then pbExistingSheet.Image.Dispose()
                pbExistingSheet.Image = Nothing
                ' The badges are cleared here. When analysis is off or no video is found, they
                ' stay Nothing for ApplyTemplate.
                bmpVideoResolution = Nothing
                bmpAudioFormat = Nothing


                ' Picks the largest video among the .mkv, .avi, .wmv and .vob files directly in
                ' the folder. With 700 MB and 4 GB files, the 4 GB one is analysed. The strict >
                ' keeps the first file found when sizes tie.
                If My.Settings.AnalyseMKVs = True Then
                    Dim di As New IO.DirectoryInfo(kvpCurrent.Key)

                    Dim fi As IO.FileInfo = Nothing

                    Dim lstVideoFiles As New List(Of IO.FileInfo)
                    lstVideoFiles.AddRange(di.GetFiles("*.mkv"))
                    lstVideoFiles.AddRange(di.GetFiles("*.avi"))
                    lstVideoFiles.AddRange(di.GetFiles("*.wmv"))
                    lstVideoFiles.AddRange(di.GetFiles("*.vob"))

                    Dim iSize As Long = 0
                    For Each fi In lstVideoFiles
                        If fi.Length > iSize Then
                            sSourcePath = fi.FullName
                            iSize = fi.Length
                        End If
                    Next
                    ' When the folder holds no video, sSourcePath is still Nothing and analysis is
                    ' skipped.
                    If Not sSourcePath = Nothing Then
                        getVideoInfo(sSourcePath)
                    End If
                End If

                ' The sheet is rebuilt with the template chosen beside "Apply New Template:"; the
                ' star of the default template is dropped from its path.
                Dim sTemplate As String = CType(cboApplyNewTemplate.SelectedItem, ListViewItem).SubItems(1).Text
                sTemplate = sTemplate.Replace("*", "")
                createdImage = ApplyTemplate(sTemplate, backdropImage, cover)

                pbExistingSheet.Image = createdImage
                ' Overwrites the movie's sheet as a JPEG under the sheet name set in My.Settings.
                createdImage.Save(kvpCurrent.Key & Path.DirectorySeparatorChar & My.Settings.MovieSheetName, Imaging.ImageFormat.Jpeg)

                Application.DoEvents()

            Else
                MessageBox.Show("There is no cached information stored on this movie. Press 'ReDo' and generate a new movie sheet. This will create a cache of data for this movie")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the info panel according to the button's text, so the two captions must stay exactly
    ''' as written here.
    ''' </summary>
    Private Sub btnEditMovieInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditMovieInfo.Click
        If btnEditMovieInfo.Text = "Edit Movie Info" Then
            pnlMovieInfo.Visible = True
            btnEditMovieInfo.Text = "Hide Movie Info"
            pnlMovieInfo.BringToFront()
            ' Half the width and half the height keep the sheet's 16:9 shape: 960 by 540 gives 480
            ' by 270.
            pbExistingSheet.Size = New Size(pbExistingSheet.Size.Width / 2, pbExistingSheet.Size.Height / 2)
        Else
            pnlMovieInfo.Visible = False
            btnEditMovieInfo.Text = "Edit Movie Info"
            ' Restores the fixed 960 by 540 size rather than doubling the current one.
            pbExistingSheet.Size = New Size(960, 540)
        End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try

            ' A new dialog is made on each click, and the shared field is replaced, so
            ' CloseThread's handler is attached to this dialog only.
            OpenFileDialog1 = New OpenFileDialog
            OpenFileDialog1.Filter = "XML Files (*.xml)|*.xml;"


            'Set up a thread for the folder browser dialog to work in. This is needed as the windows file browser only works in a single threaded apartment.
            Dim mThread As New System.Threading.Thread(Sub()
                                                           AddHandler OpenFileDialog1.Disposed, AddressOf CloseThread
                                                           OpenFileDialog1.ShowDialog()
                                                       End Sub)

            ' Shell file dialogs need a single-threaded apartment. Marking the thread as
            ' background is also what lets CloseThread end it.
            mThread.SetApartmentState(ApartmentState.STA)
            mThread.IsBackground = True
            mThread.Start()

            'Wait for the thread to finish (The CloseThread sub will close this dialogue and abort this thread)
            mThread.Join()
            ' FileName is empty when the user cancels, so the box keeps its old value.
            If OpenFileDialog1.FileName <> Nothing Then
                txtSelectTemplate.Text = OpenFileDialog1.FileName
            End If
            OpenFileDialog1.Filter = ""

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Assigns the selected backdrop to fan art slot 1, marked in the list with Blue. When the slot
    ''' is empty, the item is marked and the bitmap is copied. When the slot is set and this item is
    ''' the Blue one, the mark and check are removed. When the slot is set on another item, the mark
    ''' moves to this item and the slot is reloaded.
    ''' </summary>
    Private Sub mnuFanArt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFanArt1.Click
        Try
            If mnuFanArt1.Checked = False Then
                lstBackdrops.SelectedItems(0).BackColor = Color.Blue
                mnuFanArt1.Checked = True
                ' Each backdrop item's Tag is a pair of its bitmap and a string. New Bitmap makes
                ' a separate copy for the slot.
                Dim kvBackdrop As KeyValuePair(Of System.Drawing.Bitmap, String) = lstBackdrops.SelectedItems(0).Tag
                bmpFanArt1 = New Bitmap(kvBackdrop.Key)
            Else
                If lstBackdrops.SelectedItems(0).BackColor = Color.Blue Then
                    mnuFanArt1.Checked = False
                    lstBackdrops.SelectedItems(0).BackColor = Color.White
                Else
                    For Each i As ListViewItem In lstBackdrops.Items
                        If i.BackColor = Color.Blue Then
                            i.BackColor = Color.White
                        End If
                    Next
                    lstBackdrops.SelectedItems(0).BackColor = Color.Blue
                    Dim kvBackdrop As KeyValuePair(Of System.Drawing.Bitmap, String) = lstBackdrops.SelectedItems(0).Tag
                    bmpFanArt1 = New Bitmap(kvBackdrop.Key)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the menu only when exactly one backdrop is selected, which lets the fan art handlers
    ''' read SelectedItems(0) without a range check.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Try
            If lstBackdrops.Items.Count = 0 Then
                e.Cancel = True
            Else
                If lstBackdrops.SelectedItems.Count <> 1 Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the slot 1 handler for slot 2, using Red as its mark.
    ''' </summary>
    Private Sub mnuFanArt2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFanArt2.Click
        Try
            If mnuFanArt2.Checked = False Then
                lstBackdrops.SelectedItems(0).BackColor = Color.Red
                mnuFanArt2.Checked = True
                Dim kvBackdrop As KeyValuePair(Of System.Drawing.Bitmap, String) = lstBackdrops.SelectedItems(0).Tag
                bmpFanArt2 = New Bitmap(kvBackdrop.Key)
            Else
                If lstBackdrops.SelectedItems(0).BackColor = Color.Red Then
                    mnuFanArt2.Checked = False
                    lstBackdrops.SelectedItems(0).BackColor = Color.White
                Else
                    For Each i As ListViewItem In lstBackdrops.Items
                        If i.BackColor = Color.Red Then
                            i.BackColor = Color.White
                        End If
                    Next
                    lstBackdrops.SelectedItems(0).BackColor = Color.Red
                    Dim kvBackdrop As KeyValuePair(Of System.Drawing.Bitmap, String) = lstBackdrops.SelectedItems(0).Tag
                    bmpFanArt2 = New Bitmap(kvBackdrop.Key)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the slot 1 handler for slot 3, using Green as its mark.
    ''' </summary>
    Private Sub mnuFanArt3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFanArt3.Click
        Try
            If mnuFanArt3.Checked = False Then
                lstBackdrops.SelectedItems(0).BackColor = Color.Green
                mnuFanArt3.Checked = True
                Dim kvBackdrop As KeyValuePair(Of System.Drawing.Bitmap, String) = lstBackdrops.SelectedItems(0).Tag
                bmpFanArt3 = New Bitmap(kvBackdrop.Key)
            Else
                If lstBackdrops.SelectedItems(0).BackColor = Color.Green Then
                    mnuFanArt3.Checked = False
                    lstBackdrops.SelectedItems(0).BackColor = Color.White
                Else
                    For Each i As ListViewItem In lstBackdrops.Items
                        If i.BackColor = Color.Green Then
                            i.BackColor = Color.White
                        End If
                    Next
                    lstBackdrops.SelectedItems(0).BackColor = Color.Green
                    Dim kvBackdrop As KeyValuePair(Of System.Drawing.Bitmap, String) = lstBackdrops.SelectedItems(0).Tag
                    bmpFanArt3 = New Bitmap(kvBackdrop.Key)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' clearFanArt only empties the slots and menu checks, so the list colors are reset here.
    ''' </summary>
    Private Sub btnClearFanArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearFanArt.Click
        clearFanArt()
        For Each i As ListViewItem In lstBackdrops.Items
            i.BackColor = Color.White
        Next
    End Sub

    ''' <summary>
    ''' Runs the picker whenever the box gains focus, using the same background STA thread pattern
    ''' as btnBrowse. The chosen path goes into My.Settings but is not saved to disk here.
    ''' </summary>
    Private Sub txtDVDIcon_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDVDIcon.Enter
        OpenFileDialog1 = New OpenFileDialog
        OpenFileDialog1.Filter = "JPG Files (*.jpg)|*.jpg;"
        Dim mThread As New System.Threading.Thread(Sub()
                                                       AddHandler OpenFileDialog1.Disposed, AddressOf CloseThread
                                                       OpenFileDialog1.ShowDialog()
                                                   End Sub)

        mThread.SetApartmentState(ApartmentState.STA)
        mThread.IsBackground = True
        mThread.Start()

        'Wait for the thread to finish (The CloseThread sub will close this dialogue and abort this thread)
        mThread.Join()
        If OpenFileDialog1.FileName <> Nothing Then
            txtDVDIcon.Text = OpenFileDialog1.FileName
            My.Settings.DVDPath = txtDVDIcon.Text
        End If
    End Sub

    Private Sub txtXvidIcon_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtXvidIcon.Enter
        'Browse for Xvid image
        OpenFileDialog1 = New OpenFileDialog
        ' No filter is set, so every file type is offered.
        Dim mThread As New System.Threading.Thread(Sub()
                                                       AddHandler OpenFileDialog1.Disposed, AddressOf CloseThread
                                                       OpenFileDialog1.ShowDialog()
                                                   End Sub)

        mThread.SetApartmentState(ApartmentState.STA)
        mThread.IsBackground = True
        mThread.Start()

        'Wait for the thread to finish (The CloseThread sub will close this dialogue and abort this thread)
        mThread.Join()
        If OpenFileDialog1.FileName <> Nothing Then
            txtXvidIcon.Text = OpenFileDialog1.FileName
            My.Settings.XvidPath = txtXvidIcon.Text
        End If
    End Sub

    Private Sub txtDivxIcon_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDivxIcon.Enter
        'Browse for Divx image
        OpenFileDialog1 = New OpenFileDialog
        ' Same pattern as the Xvid picker, with the result stored in the DvixPath setting.
        Dim mThread As New System.Threading.Thread(Sub()
                                                       AddHandler OpenFileDialog1.Disposed, AddressOf CloseThread
                                                       OpenFileDialog1.ShowDialog()
                                                   End Sub)

        mThread.SetApartmentState(ApartmentState.STA)
        mThread.IsBackground = True
        mThread.Start()

        'Wait for the thread to finish (The CloseThread sub will close this dialogue and abort this thread)
        mThread.Join()
        If OpenFileDialog1.FileName <> Nothing Then
            txtDivxIcon.Text = OpenFileDialog1.FileName
            My.Settings.DvixPath = txtDivxIcon.Text
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Leaving the first tab collapses the info panel and resets both button captions, so the
        ' first tab always reopens in its normal layout.
        If Not TabControl1.SelectedIndex = 0 Then
            pnlMovieInfo.Visible = False
            btnEditMovieInfo.Text = "Edit Movie Info"
            pbExistingSheet.Size = New Size(960, 540)
            btnEditInfo.Text = "Edit Movie Info"
        End If
    End Sub

    Private Sub clearFanArt()
        bmpFanArt1 = Nothing
        bmpFanArt2 = Nothing
        bmpFanArt3 = Nothing
        mnuFanArt1.Checked = False
        mnuFanArt2.Checked = False
        mnuFanArt3.Checked = False
    End Sub

    ''' <summary>
    ''' Hooked to a picker dialog's Disposed event: ends the background STA thread that showed the
    ''' dialog, so the UI thread's Join returns. The UI thread itself is never ended.
    ''' </summary>
    Private Sub CloseThread(ByVal sender As Object, ByVal e As System.EventArgs)
        If Thread.CurrentThread.IsBackground Then
            Thread.CurrentThread.Abort()
        End If
    End Sub

    Private Sub txtManualFolderSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtManualFolderSelection.Click
        Try
            ' A chosen folder becomes the saved default and the watched folder, and it also
            ' becomes the batch folder. The watcher path is set before the lists are rebuilt from
            ' it.
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
                txtManualFolderSelection.Text = FolderBrowserDialog1.SelectedPath
                My.Settings.DefaultFolder = FolderBrowserDialog1.SelectedPath
                My.Settings.Save()
                FileSystemWatcher1.Path = FolderBrowserDialog1.SelectedPath
                populateMovieList()
                txtBatchProcess.Text = FolderBrowserDialog1.SelectedPath
                populateMovieListBatch()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub txtBatchProcess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBatchProcess.Click
        Try
            ' Changes only the batch folder; the choice is not saved to settings.
            If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
                txtBatchProcess.Text = FolderBrowserDialog1.SelectedPath
                populateMovieListBatch()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub chkUnprocessedOnlyManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUnprocessedOnlyManual.CheckedChanged
        Try
            ' Rebuilds the list so the filter takes effect at once.
            populateMovieList()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub chkUnprocessedOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUnprocessedOnly.CheckedChanged
        Try
            populateMovieListBatch()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>The lists follow movie folders made, removed or renamed in the watched folder.</summary>
    Private Sub FileSystemWatcher1_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileSystemWatcher1.Created, FileSystemWatcher1.Deleted, FileSystemWatcher1.Renamed
        Try
            populateMovieList()
            populateMovieListBatch()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A movie with a sheet shows it, with its cached info; a movie without is looked up.
    ''' </summary>
    Private Sub lstMovies_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMovies.SelectedIndexChanged
        Try
            ' The selection can be empty, for example while the list is rebuilt, so the handler
            ' returns early.
            If lstMovies.SelectedItem Is Nothing Then
                Exit Sub
            End If
            Dim kvpCurrent As KeyValuePair(Of String, String) = lstMovies.SelectedItem
            Dim sSheet As String = Path.Combine(kvpCurrent.Key, My.Settings.MovieSheetName)
            If File.Exists(sSheet) Then
                pnlCreateSheet.Visible = False
                ' The old image is disposed to release its file before the new sheet is opened.
                If Not pbExistingSheet.Image Is Nothing Then pbExistingSheet.Image.Dispose()
                pbExistingSheet.Image = New Bitmap(sSheet)
                pbExistingSheet.Visible = True
                pnlApplyTemplate.Visible = True
                btnRedo.Visible = True
                If File.Exists(Path.Combine(kvpCurrent.Key, "Movie_Info.xml")) Then
                    LoadXML(Path.Combine(kvpCurrent.Key, "Movie_Info.xml"))
                End If
            Else
                ' A movie with no sheet is looked up by the pair's Value.
                lookupMovie(kvpCurrent.Value)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub lstBackdrops_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBackdrops.SelectedIndexChanged
        If lstBackdrops.SelectedItems.Count > 0 Then
            Dim kvBackdrop As KeyValuePair(Of System.Drawing.Bitmap, String) = lstBackdrops.SelectedItems(0).Tag
            ' The preview shows the list's own bitmap, not a copy.
            pbBackdropPreview.Image = kvBackdrop.Key
        End If
    End Sub

    Private Sub lstPoster_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPoster.SelectedIndexChanged
        If Not lstPoster.SelectedItem Is Nothing Then
            ' Poster items are the pairs themselves, not pairs stored in a Tag.
            Dim kvPoster As KeyValuePair(Of System.Drawing.Bitmap, String) = lstPoster.SelectedItem
            pbPosterPreview.Image = kvPoster.Key
        End If
    End Sub

    Private Sub btnBackdropPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackdropPreview.Click
        If lstBackdrops.SelectedItems.Count > 0 Then
            Dim kvBackdrop As KeyValuePair(Of System.Drawing.Bitmap, String) = lstBackdrops.SelectedItems(0).Tag
            ' Shows the selected backdrop on TabPage4 and switches to that tab.
            PictureBox2.Image = kvBackdrop.Key
            TabControl1.SelectedTab = TabPage4
        End If
    End Sub

    Private Sub btnMoreFound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoreFound.Click
        Try
            If Results.getInstance().ShowDialog(Me) = DialogResult.OK Then
                ' The error flag is reset before the chosen result's URL is parsed.
                [error] = False
                imdbMgr.IMDbParse(Results.getInstance().SelectedLink.URL)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnIncorrectFilm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIncorrectFilm.Click
        pnlIncorrectFilm.Visible = True
    End Sub

    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        ' An empty override is ignored.
        If txtOverride.Text <> "" Then
            lookupMovie(txtOverride.Text)
        End If
    End Sub

    Private Sub btnEditInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditInfo.Click
        ' This toggle goes by the panel's visibility, unlike btnEditMovieInfo, which goes by its
        ' own caption.
        If pnlMovieInfo.Visible Then
            pnlMovieInfo.Visible = False
            btnEditInfo.Text = "Edit Movie Info"
        Else
            pnlMovieInfo.Visible = True
            btnEditInfo.Text = "Hide Movie Info"
            pnlMovieInfo.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Both buttons close the form.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click, Button1.Click
        Me.Close()
    End Sub
End Class
