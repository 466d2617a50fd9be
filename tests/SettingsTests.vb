''' <summary>The Settings tab: Save Settings, and the templates list.</summary>
<Collection("Program")>
Public Class SettingsTests
    Inherits FormTest

    ''' <summary>
    ''' Every checkbox is moved off its default and every field is given a value, so a field that is
    ''' not stored would fail one of the checks on the second window.
    ''' </summary>
    <Fact>
    Public Sub SaveSettingsStoresEveryFieldForTheNextStart()
        Dim form = OpenForm()
        form.TabControl1.SelectedTab = form.TabPage5
        For Each check In {form.chkIncludeCover, form.chkIncludeRating, form.chkIncludeRuntime, form.chkIncludeSummary, form.chkIncludeTitle, form.chkUseCache}
            check.Checked = False
        Next
        form.chkExportCoverImage.Checked = True
        form.txtMovieSheetName.Text = "sheet.jpg"
        form.txtCoverName.Text = "cover.png"
        form.txtCoverWidth.Text = "200"
        form.txtCoverHeight.Text = "300"
        form.txtDefaultBackdrop.Text = "/b.png"
        form.optIMDB.Checked = True
        form.optEnabled.Checked = True
        Dim icons = {form.txt1080, form.txt720, form.txtDolbyDigital, form.txtDTS, form.txtDVDIcon, form.txtXvidIcon, form.txtDivxIcon}
        For i As Integer = 0 To icons.Length - 1
            icons(i).Text = "/icon" & i & ".png"
        Next
        form.btnSaveSetting.PerformClick()

        ' Reload drops the values in memory and rereads the saved ones, which proves the button
        ' persisted them.
        Settings.Reload()
        Assert.Equal("IMDB", Settings.PrimarySource)
        Assert.Equal(200, Settings.CoverWidth)
        ' A second window checks the load side: every control must come back from the stored
        ' settings.
        Dim again = OpenForm()
        Assert.False(again.chkIncludeCover.Checked Or again.chkIncludeRating.Checked Or again.chkIncludeRuntime.Checked Or again.chkIncludeSummary.Checked Or again.chkIncludeTitle.Checked Or again.chkUseCache.Checked)
        Assert.True(again.chkExportCoverImage.Checked)
        Assert.Equal({"sheet.jpg", "cover.png", "200", "300", "/b.png"}, {again.txtMovieSheetName.Text, again.txtCoverName.Text, again.txtCoverWidth.Text, again.txtCoverHeight.Text, again.txtDefaultBackdrop.Text})
        Assert.True(again.optIMDB.Checked)
        Assert.True(again.optEnabled.Checked)
        ' The icon boxes are listed in the same order as when they were filled, so box i must read
        ' "/icon" & i & ".png".
        Assert.Equal(Enumerable.Range(0, 7).Select(Function(i) "/icon" & i & ".png"), {again.txt1080, again.txt720, again.txtDolbyDigital, again.txtDTS, again.txtDVDIcon, again.txtXvidIcon, again.txtDivxIcon}.Select(Function(t) t.Text))
    End Sub

    ''' <summary>
    ''' Giving an icon box focus opens a file dialog. Cancelling it must leave the box and its
    ''' setting empty, even though the dialog still holds a path from an earlier pick.
    ''' </summary>
    <Fact>
    Public Sub CancellingAnIconPickerKeepsItsField()
        Dim form = OpenForm()
        form.TabControl1.SelectedTab = form.TabPage5
        For Each box In {form.txtDTS, form.txt720, form.txt1080}
            ' What an earlier pick through the dialog left in it.
            form.OpenFileDialog1.FileName = Path.Combine(DataFolder, "icons", "dolby.png")
            ' The dialog blocks the UI thread while it is open, so the Cancel press is queued on a
            ' pool thread before focus is moved.
            Threading.ThreadPool.QueueUserWorkItem(AddressOf CancelFileDialog)
            form.ActiveControl = box
            Assert.Equal("", box.Text)
        Next
        ' The joined string is "" only when all three settings are empty.
        Assert.Equal("", Settings.DTSPath & Settings.p720 & Settings.p1080)
    End Sub

    ''' <summary>Presses Cancel on the file dialog that a picker shows on a thread of its own.</summary>
    Private Shared Sub CancelFileDialog(ByVal state As Object)
        ' Polls every 100 ms for a visible window titled "Open". OpenForms may change while it is
        ' read from this other thread; the resulting InvalidOperationException just means another
        ' try.
        Dim dialog As Form = Nothing
        Do While dialog Is Nothing
            Threading.Thread.Sleep(100)
            Try
                dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Open" AndAlso f.Visible)
            Catch ex As InvalidOperationException
            End Try
        Loop
        ' Invoke runs the click on the dialog's own thread, as Windows Forms controls require.
        dialog.Invoke(Sub() CType(dialog.CancelButton, Button).PerformClick())
    End Sub

    <Fact>
    Public Sub TemplatesAreAddedWithAPreviewMadeDefaultRemovedOrLeftForTheOriginal()
        ' The program draws the preview from the Sample folder beside the running executable.
        Dim sample = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Sample")
        ' The Sample folder is copied only when it is missing, so a folder already beside the
        ' executable is kept.
        If Not Directory.Exists(sample) Then
            Directory.CreateDirectory(sample)
            For Each file In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sample"))
                IO.File.Copy(file, Path.Combine(sample, Path.GetFileName(file)))
            Next
        End If
        ' The two templates differ only in their marker colour, so one pixel of a preview tells
        ' which template drew it.
        Dim red = MakeTemplate("Red", Color.Red)
        Dim blue = MakeTemplate("Blue", Color.Blue)
        Dim form = OpenForm()
        ' Unticking Use Original makes the template combo appear.
        form.chkUseOriginal.Checked = False
        Assert.True(form.cboTemplates.Visible)
        form.TabControl1.SelectedTab = form.TabPage5
        For Each template In {red, blue}
            form.txtSelectTemplate.Text = template
            form.btnAddTemplate.PerformClick()
        Next
        Assert.Equal({"Red", "Blue"}, form.lstTemplates.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Assert.NotNull(form.pbPreview.Image)
        ' Each template's wdtv_preview.jpg is written beside its Template.xml, and its centre
        ' pixel must be strongly red or strongly blue.
        Assert.True(PixelAt(Path.Combine(Path.GetDirectoryName(red), "wdtv_preview.jpg"), 50, 50).R > 200)
        Assert.True(PixelAt(Path.Combine(Path.GetDirectoryName(blue), "wdtv_preview.jpg"), 50, 50).B > 200)

        form.lstTemplates.Items(0).Selected = True
        form.btnMakeDefault.PerformClick()
        ' The default template is marked by a leading "*" on its path. SavedTemplates holds each
        ' path ended by ";" with the default's star, for example "*<red>;<blue>;".
        Assert.Equal("*" & red, form.lstTemplates.Items(0).SubItems(1).Text)
        Settings.Reload()
        Assert.Equal("*" & red & ";" & blue & ";", Settings.SavedTemplates)
        Dim again = OpenForm()
        ' A new window highlights the default in SkyBlue and preselects it in the combo.
        Assert.Equal(Color.SkyBlue, again.lstTemplates.Items(0).BackColor)
        Assert.Equal("Red", again.cboTemplates.Text)

        form.lstTemplates.Items(0).Selected = False
        form.lstTemplates.Items(1).Selected = True
        form.btnRemoveTemplate.PerformClick()
        Assert.Equal(1, form.lstTemplates.Items.Count)
        ' This is read from the settings in memory without Reload, so removing a template updates
        ' SavedTemplates at once.
        Assert.Equal("*" & red & ";", Settings.SavedTemplates)

        form.TabControl1.SelectedIndex = 0
        ' Ticking Use Original again hides the combo, disables the list and sets UseOriginal at
        ' once.
        form.chkUseOriginal.Checked = True
        Assert.False(form.cboTemplates.Visible)
        Assert.False(form.lstTemplates.Enabled)
        Assert.True(Settings.UseOriginal)
    End Sub
End Class
