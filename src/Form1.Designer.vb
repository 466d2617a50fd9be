Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.pnlApplyTemplate = New System.Windows.Forms.Panel()
        Me.btnEditMovieInfo = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnRedoWithTemplate = New System.Windows.Forms.Button()
        Me.cboApplyNewTemplate = New System.Windows.Forms.ComboBox()
        Me.pnlCreateSheet = New System.Windows.Forms.Panel()
        Me.lblTemplates = New System.Windows.Forms.Label()
        Me.cboTemplates = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnClearFanArt = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lstBackdrops = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuFanArt1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFanArt2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFanArt3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSpecifyBackdrop = New System.Windows.Forms.Button()
        Me.btnBackdropPreview = New System.Windows.Forms.Button()
        Me.btnEditInfo = New System.Windows.Forms.Button()
        Me.btnIncorrectFilm = New System.Windows.Forms.Button()
        Me.pnlMovieInfo = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtYear = New System.Windows.Forms.TextBox()
        Me.txtDirectors = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtActors = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtGenres = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtRating = New System.Windows.Forms.TextBox()
        Me.txtRunTime = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSummary = New System.Windows.Forms.TextBox()
        Me.pnlIncorrectFilm = New System.Windows.Forms.Panel()
        Me.btnGo = New System.Windows.Forms.Button()
        Me.txtOverride = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnSpecifyPoster = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lstPoster = New System.Windows.Forms.ListBox()
        Me.btnGenerate = New System.Windows.Forms.Button()
        Me.btnRedo = New System.Windows.Forms.Button()
        Me.btnMoreFound = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.chkUnprocessedOnlyManual = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtManualLog = New System.Windows.Forms.TextBox()
        Me.lstMovies = New System.Windows.Forms.ListBox()
        Me.txtManualFolderSelection = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkUnprocessedOnly = New System.Windows.Forms.CheckBox()
        Me.lstMoviesBatch = New System.Windows.Forms.ListBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btnProcess = New System.Windows.Forms.Button()
        Me.txtBatchProcess = New System.Windows.Forms.TextBox()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.chkExportCoverImage = New System.Windows.Forms.CheckBox()
        Me.chkUseCache = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCoverHeight = New System.Windows.Forms.TextBox()
        Me.txtMovieSheetName = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCoverWidth = New System.Windows.Forms.TextBox()
        Me.txtCoverName = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.chkUseOriginal = New System.Windows.Forms.CheckBox()
        Me.btnMakeDefault = New System.Windows.Forms.Button()
        Me.btnAddTemplate = New System.Windows.Forms.Button()
        Me.btnRemoveTemplate = New System.Windows.Forms.Button()
        Me.lstTemplates = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtSelectTemplate = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtXvidIcon = New System.Windows.Forms.TextBox()
        Me.txtDivxIcon = New System.Windows.Forms.TextBox()
        Me.txtDVDIcon = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt720 = New System.Windows.Forms.TextBox()
        Me.txt1080 = New System.Windows.Forms.TextBox()
        Me.txtDTS = New System.Windows.Forms.TextBox()
        Me.txtDolbyDigital = New System.Windows.Forms.TextBox()
        Me.optDisabled = New System.Windows.Forms.RadioButton()
        Me.optEnabled = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtDefaultBackdrop = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.optMovieDB = New System.Windows.Forms.RadioButton()
        Me.optIMDB = New System.Windows.Forms.RadioButton()
        Me.btnSaveSetting = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkIncludeCover = New System.Windows.Forms.CheckBox()
        Me.chkIncludeSummary = New System.Windows.Forms.CheckBox()
        Me.chkIncludeRuntime = New System.Windows.Forms.CheckBox()
        Me.chkIncludeTitle = New System.Windows.Forms.CheckBox()
        Me.chkIncludeRating = New System.Windows.Forms.CheckBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.pbExistingSheet = New System.Windows.Forms.PictureBox()
        Me.pbBackdropPreview = New System.Windows.Forms.PictureBox()
        Me.pbPosterPreview = New System.Windows.Forms.PictureBox()
        Me.pbGeneratedImage = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.pbPreview = New System.Windows.Forms.PictureBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.pnlApplyTemplate.SuspendLayout()
        Me.pnlCreateSheet.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.pnlMovieInfo.SuspendLayout()
        Me.pnlIncorrectFilm.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbExistingSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbBackdropPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPosterPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbGeneratedImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1255, 716)
        Me.TabControl1.TabIndex = 4
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.pnlApplyTemplate)
        Me.TabPage3.Controls.Add(Me.pbExistingSheet)
        Me.TabPage3.Controls.Add(Me.pnlCreateSheet)
        Me.TabPage3.Controls.Add(Me.btnRedo)
        Me.TabPage3.Controls.Add(Me.btnMoreFound)
        Me.TabPage3.Controls.Add(Me.btnExit)
        Me.TabPage3.Controls.Add(Me.chkUnprocessedOnlyManual)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.txtManualLog)
        Me.TabPage3.Controls.Add(Me.lstMovies)
        Me.TabPage3.Controls.Add(Me.txtManualFolderSelection)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1247, 690)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Pick N' Choose"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnlApplyTemplate
        '
        Me.pnlApplyTemplate.Controls.Add(Me.btnEditMovieInfo)
        Me.pnlApplyTemplate.Controls.Add(Me.Label18)
        Me.pnlApplyTemplate.Controls.Add(Me.btnRedoWithTemplate)
        Me.pnlApplyTemplate.Controls.Add(Me.cboApplyNewTemplate)
        Me.pnlApplyTemplate.Location = New System.Drawing.Point(197, 631)
        Me.pnlApplyTemplate.Name = "pnlApplyTemplate"
        Me.pnlApplyTemplate.Size = New System.Drawing.Size(453, 33)
        Me.pnlApplyTemplate.TabIndex = 23
        Me.pnlApplyTemplate.Visible = False
        '
        'btnEditMovieInfo
        '
        Me.btnEditMovieInfo.Location = New System.Drawing.Point(348, 3)
        Me.btnEditMovieInfo.Name = "btnEditMovieInfo"
        Me.btnEditMovieInfo.Size = New System.Drawing.Size(102, 23)
        Me.btnEditMovieInfo.TabIndex = 23
        Me.btnEditMovieInfo.Text = "Edit Movie Info"
        Me.btnEditMovieInfo.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(3, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(108, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Apply New Template:"
        '
        'btnRedoWithTemplate
        '
        Me.btnRedoWithTemplate.Location = New System.Drawing.Point(279, 3)
        Me.btnRedoWithTemplate.Name = "btnRedoWithTemplate"
        Me.btnRedoWithTemplate.Size = New System.Drawing.Size(58, 23)
        Me.btnRedoWithTemplate.TabIndex = 21
        Me.btnRedoWithTemplate.Text = "Go"
        Me.btnRedoWithTemplate.UseVisualStyleBackColor = True
        '
        'cboApplyNewTemplate
        '
        Me.cboApplyNewTemplate.FormattingEnabled = True
        Me.cboApplyNewTemplate.Location = New System.Drawing.Point(117, 5)
        Me.cboApplyNewTemplate.Name = "cboApplyNewTemplate"
        Me.cboApplyNewTemplate.Size = New System.Drawing.Size(156, 21)
        Me.cboApplyNewTemplate.TabIndex = 20
        '
        'pnlCreateSheet
        '
        Me.pnlCreateSheet.Controls.Add(Me.lblTemplates)
        Me.pnlCreateSheet.Controls.Add(Me.cboTemplates)
        Me.pnlCreateSheet.Controls.Add(Me.GroupBox1)
        Me.pnlCreateSheet.Controls.Add(Me.btnEditInfo)
        Me.pnlCreateSheet.Controls.Add(Me.btnIncorrectFilm)
        Me.pnlCreateSheet.Controls.Add(Me.pnlMovieInfo)
        Me.pnlCreateSheet.Controls.Add(Me.pnlIncorrectFilm)
        Me.pnlCreateSheet.Controls.Add(Me.GroupBox2)
        Me.pnlCreateSheet.Controls.Add(Me.btnGenerate)
        Me.pnlCreateSheet.Location = New System.Drawing.Point(197, 4)
        Me.pnlCreateSheet.Name = "pnlCreateSheet"
        Me.pnlCreateSheet.Size = New System.Drawing.Size(1056, 621)
        Me.pnlCreateSheet.TabIndex = 17
        '
        'lblTemplates
        '
        Me.lblTemplates.AutoSize = True
        Me.lblTemplates.Location = New System.Drawing.Point(445, 542)
        Me.lblTemplates.Name = "lblTemplates"
        Me.lblTemplates.Size = New System.Drawing.Size(92, 13)
        Me.lblTemplates.TabIndex = 17
        Me.lblTemplates.Text = "Template To Use:"
        '
        'cboTemplates
        '
        Me.cboTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplates.FormattingEnabled = True
        Me.cboTemplates.Location = New System.Drawing.Point(448, 560)
        Me.cboTemplates.Name = "cboTemplates"
        Me.cboTemplates.Size = New System.Drawing.Size(177, 21)
        Me.cboTemplates.TabIndex = 16
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnClearFanArt)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.lstBackdrops)
        Me.GroupBox1.Controls.Add(Me.btnSpecifyBackdrop)
        Me.GroupBox1.Controls.Add(Me.btnBackdropPreview)
        Me.GroupBox1.Controls.Add(Me.pbBackdropPreview)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(458, 300)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Available Backdrops"
        '
        'btnClearFanArt
        '
        Me.btnClearFanArt.Location = New System.Drawing.Point(158, 273)
        Me.btnClearFanArt.Name = "btnClearFanArt"
        Me.btnClearFanArt.Size = New System.Drawing.Size(81, 23)
        Me.btnClearFanArt.TabIndex = 13
        Me.btnClearFanArt.Text = "Clear FanArt Selections"
        Me.btnClearFanArt.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(6, 267)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(46, 13)
        Me.Label31.TabIndex = 12
        Me.Label31.Text = "Legend:"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Green
        Me.Label30.Location = New System.Drawing.Point(108, 282)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(44, 13)
        Me.Label30.TabIndex = 11
        Me.Label30.Text = "FanArt3"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Red
        Me.Label29.Location = New System.Drawing.Point(58, 282)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(44, 13)
        Me.Label29.TabIndex = 10
        Me.Label29.Text = "FanArt2"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(8, 282)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(44, 13)
        Me.Label28.TabIndex = 9
        Me.Label28.Text = "FanArt1"
        '
        'lstBackdrops
        '
        Me.lstBackdrops.CausesValidation = False
        Me.lstBackdrops.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lstBackdrops.FullRowSelect = True
        Me.lstBackdrops.HideSelection = False
        Me.lstBackdrops.Location = New System.Drawing.Point(6, 20)
        Me.lstBackdrops.MultiSelect = False
        Me.lstBackdrops.Name = "lstBackdrops"
        Me.lstBackdrops.Size = New System.Drawing.Size(129, 214)
        Me.lstBackdrops.TabIndex = 8
        Me.lstBackdrops.UseCompatibleStateImageBehavior = False
        Me.lstBackdrops.View = System.Windows.Forms.View.List
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFanArt1, Me.mnuFanArt2, Me.mnuFanArt3})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowCheckMargin = True
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(165, 70)
        '
        'mnuFanArt1
        '
        Me.mnuFanArt1.Name = "mnuFanArt1"
        Me.mnuFanArt1.Size = New System.Drawing.Size(164, 22)
        Me.mnuFanArt1.Text = "Set As Fan Art 1"
        '
        'mnuFanArt2
        '
        Me.mnuFanArt2.Name = "mnuFanArt2"
        Me.mnuFanArt2.Size = New System.Drawing.Size(164, 22)
        Me.mnuFanArt2.Text = "Set As FanArt 2"
        '
        'mnuFanArt3
        '
        Me.mnuFanArt3.Name = "mnuFanArt3"
        Me.mnuFanArt3.Size = New System.Drawing.Size(164, 22)
        Me.mnuFanArt3.Text = "Set As FanArt 3"
        '
        'btnSpecifyBackdrop
        '
        Me.btnSpecifyBackdrop.Location = New System.Drawing.Point(6, 240)
        Me.btnSpecifyBackdrop.Name = "btnSpecifyBackdrop"
        Me.btnSpecifyBackdrop.Size = New System.Drawing.Size(129, 23)
        Me.btnSpecifyBackdrop.TabIndex = 7
        Me.btnSpecifyBackdrop.Text = "Specify Backdrop..."
        Me.btnSpecifyBackdrop.UseVisualStyleBackColor = True
        '
        'btnBackdropPreview
        '
        Me.btnBackdropPreview.Location = New System.Drawing.Point(364, 245)
        Me.btnBackdropPreview.Name = "btnBackdropPreview"
        Me.btnBackdropPreview.Size = New System.Drawing.Size(75, 23)
        Me.btnBackdropPreview.TabIndex = 6
        Me.btnBackdropPreview.Text = "HD Preview "
        Me.btnBackdropPreview.UseVisualStyleBackColor = True
        '
        'btnEditInfo
        '
        Me.btnEditInfo.Location = New System.Drawing.Point(448, 595)
        Me.btnEditInfo.Name = "btnEditInfo"
        Me.btnEditInfo.Size = New System.Drawing.Size(131, 23)
        Me.btnEditInfo.TabIndex = 15
        Me.btnEditInfo.Text = "Edit Movie Info..."
        Me.btnEditInfo.UseVisualStyleBackColor = True
        '
        'btnIncorrectFilm
        '
        Me.btnIncorrectFilm.Location = New System.Drawing.Point(20, 14)
        Me.btnIncorrectFilm.Name = "btnIncorrectFilm"
        Me.btnIncorrectFilm.Size = New System.Drawing.Size(129, 23)
        Me.btnIncorrectFilm.TabIndex = 10
        Me.btnIncorrectFilm.Text = "Not The Right Film?"
        Me.btnIncorrectFilm.UseVisualStyleBackColor = True
        Me.btnIncorrectFilm.Visible = False
        '
        'pnlMovieInfo
        '
        Me.pnlMovieInfo.Controls.Add(Me.Label24)
        Me.pnlMovieInfo.Controls.Add(Me.txtYear)
        Me.pnlMovieInfo.Controls.Add(Me.txtDirectors)
        Me.pnlMovieInfo.Controls.Add(Me.Label23)
        Me.pnlMovieInfo.Controls.Add(Me.txtActors)
        Me.pnlMovieInfo.Controls.Add(Me.Label22)
        Me.pnlMovieInfo.Controls.Add(Me.txtGenres)
        Me.pnlMovieInfo.Controls.Add(Me.Label21)
        Me.pnlMovieInfo.Controls.Add(Me.Label20)
        Me.pnlMovieInfo.Controls.Add(Me.Label19)
        Me.pnlMovieInfo.Controls.Add(Me.txtRating)
        Me.pnlMovieInfo.Controls.Add(Me.txtRunTime)
        Me.pnlMovieInfo.Controls.Add(Me.Label10)
        Me.pnlMovieInfo.Controls.Add(Me.txtTitle)
        Me.pnlMovieInfo.Controls.Add(Me.Label9)
        Me.pnlMovieInfo.Controls.Add(Me.Label8)
        Me.pnlMovieInfo.Controls.Add(Me.txtSummary)
        Me.pnlMovieInfo.Location = New System.Drawing.Point(504, 46)
        Me.pnlMovieInfo.Name = "pnlMovieInfo"
        Me.pnlMovieInfo.Size = New System.Drawing.Size(536, 425)
        Me.pnlMovieInfo.TabIndex = 14
        Me.pnlMovieInfo.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(252, 344)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(29, 13)
        Me.Label24.TabIndex = 18
        Me.Label24.Text = "Year"
        '
        'txtYear
        '
        Me.txtYear.Location = New System.Drawing.Point(307, 337)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.Size = New System.Drawing.Size(100, 20)
        Me.txtYear.TabIndex = 17
        '
        'txtDirectors
        '
        Me.txtDirectors.Location = New System.Drawing.Point(307, 311)
        Me.txtDirectors.Name = "txtDirectors"
        Me.txtDirectors.Size = New System.Drawing.Size(188, 20)
        Me.txtDirectors.TabIndex = 16
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(252, 313)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(49, 13)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Directors"
        '
        'txtActors
        '
        Me.txtActors.Location = New System.Drawing.Point(67, 318)
        Me.txtActors.Multiline = True
        Me.txtActors.Name = "txtActors"
        Me.txtActors.Size = New System.Drawing.Size(178, 72)
        Me.txtActors.TabIndex = 14
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(14, 318)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(37, 13)
        Me.Label22.TabIndex = 13
        Me.Label22.Text = "Actors"
        '
        'txtGenres
        '
        Me.txtGenres.Location = New System.Drawing.Point(251, 257)
        Me.txtGenres.Name = "txtGenres"
        Me.txtGenres.Size = New System.Drawing.Size(244, 20)
        Me.txtGenres.TabIndex = 12
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(204, 264)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(41, 13)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "Genres"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(11, 290)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(38, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Rating"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(11, 264)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(50, 13)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "RunTime"
        '
        'txtRating
        '
        Me.txtRating.Location = New System.Drawing.Point(67, 283)
        Me.txtRating.Name = "txtRating"
        Me.txtRating.Size = New System.Drawing.Size(100, 20)
        Me.txtRating.TabIndex = 8
        '
        'txtRunTime
        '
        Me.txtRunTime.Location = New System.Drawing.Point(67, 257)
        Me.txtRunTime.Name = "txtRunTime"
        Me.txtRunTime.Size = New System.Drawing.Size(84, 20)
        Me.txtRunTime.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(71, 38)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(30, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Title:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(149, 35)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(244, 20)
        Me.txtTitle.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(146, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(247, 25)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Edit Movie Information"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 63)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Summary:"
        '
        'txtSummary
        '
        Me.txtSummary.Location = New System.Drawing.Point(6, 79)
        Me.txtSummary.Multiline = True
        Me.txtSummary.Name = "txtSummary"
        Me.txtSummary.Size = New System.Drawing.Size(489, 172)
        Me.txtSummary.TabIndex = 0
        '
        'pnlIncorrectFilm
        '
        Me.pnlIncorrectFilm.Controls.Add(Me.btnGo)
        Me.pnlIncorrectFilm.Controls.Add(Me.txtOverride)
        Me.pnlIncorrectFilm.Controls.Add(Me.Label7)
        Me.pnlIncorrectFilm.Location = New System.Drawing.Point(155, 0)
        Me.pnlIncorrectFilm.Name = "pnlIncorrectFilm"
        Me.pnlIncorrectFilm.Size = New System.Drawing.Size(255, 46)
        Me.pnlIncorrectFilm.TabIndex = 11
        Me.pnlIncorrectFilm.Visible = False
        '
        'btnGo
        '
        Me.btnGo.Location = New System.Drawing.Point(175, 20)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(58, 23)
        Me.btnGo.TabIndex = 2
        Me.btnGo.Text = "Go"
        Me.btnGo.UseVisualStyleBackColor = True
        '
        'txtOverride
        '
        Me.txtOverride.Location = New System.Drawing.Point(7, 23)
        Me.txtOverride.Name = "txtOverride"
        Me.txtOverride.Size = New System.Drawing.Size(162, 20)
        Me.txtOverride.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(165, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Try enter the film name differently:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnSpecifyPoster)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.pbPosterPreview)
        Me.GroupBox2.Controls.Add(Me.lstPoster)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 349)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(409, 269)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Available Posters"
        '
        'btnSpecifyPoster
        '
        Me.btnSpecifyPoster.Location = New System.Drawing.Point(6, 240)
        Me.btnSpecifyPoster.Name = "btnSpecifyPoster"
        Me.btnSpecifyPoster.Size = New System.Drawing.Size(129, 23)
        Me.btnSpecifyPoster.TabIndex = 8
        Me.btnSpecifyPoster.Text = "Specify Poster..."
        Me.btnSpecifyPoster.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(514, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 13)
        Me.Label3.TabIndex = 5
        '
        'lstPoster
        '
        Me.lstPoster.FormattingEnabled = True
        Me.lstPoster.Location = New System.Drawing.Point(6, 19)
        Me.lstPoster.Name = "lstPoster"
        Me.lstPoster.Size = New System.Drawing.Size(129, 199)
        Me.lstPoster.TabIndex = 0
        '
        'btnGenerate
        '
        Me.btnGenerate.Location = New System.Drawing.Point(448, 477)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(140, 59)
        Me.btnGenerate.TabIndex = 5
        Me.btnGenerate.Text = "Generate Movie Sheet"
        Me.btnGenerate.UseVisualStyleBackColor = True
        '
        'btnRedo
        '
        Me.btnRedo.Location = New System.Drawing.Point(133, 80)
        Me.btnRedo.Name = "btnRedo"
        Me.btnRedo.Size = New System.Drawing.Size(48, 23)
        Me.btnRedo.TabIndex = 18
        Me.btnRedo.Text = "ReDo"
        Me.btnRedo.UseVisualStyleBackColor = True
        Me.btnRedo.Visible = False
        '
        'btnMoreFound
        '
        Me.btnMoreFound.Location = New System.Drawing.Point(8, 320)
        Me.btnMoreFound.Name = "btnMoreFound"
        Me.btnMoreFound.Size = New System.Drawing.Size(173, 23)
        Me.btnMoreFound.TabIndex = 16
        Me.btnMoreFound.Text = "Button2"
        Me.btnMoreFound.UseVisualStyleBackColor = True
        Me.btnMoreFound.Visible = False
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(8, 648)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(89, 34)
        Me.btnExit.TabIndex = 13
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'chkUnprocessedOnlyManual
        '
        Me.chkUnprocessedOnlyManual.AutoSize = True
        Me.chkUnprocessedOnlyManual.Location = New System.Drawing.Point(9, 47)
        Me.chkUnprocessedOnlyManual.Name = "chkUnprocessedOnlyManual"
        Me.chkUnprocessedOnlyManual.Size = New System.Drawing.Size(143, 17)
        Me.chkUnprocessedOnlyManual.TabIndex = 12
        Me.chkUnprocessedOnlyManual.Text = "Show Unprocessed Only"
        Me.chkUnprocessedOnlyManual.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 364)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Status"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Movies Found:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Select Folder Containing Movies:"
        '
        'txtManualLog
        '
        Me.txtManualLog.Location = New System.Drawing.Point(8, 386)
        Me.txtManualLog.Multiline = True
        Me.txtManualLog.Name = "txtManualLog"
        Me.txtManualLog.Size = New System.Drawing.Size(168, 205)
        Me.txtManualLog.TabIndex = 6
        '
        'lstMovies
        '
        Me.lstMovies.FormattingEnabled = True
        Me.lstMovies.Location = New System.Drawing.Point(9, 104)
        Me.lstMovies.Name = "lstMovies"
        Me.lstMovies.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.lstMovies.Size = New System.Drawing.Size(173, 212)
        Me.lstMovies.TabIndex = 2
        '
        'txtManualFolderSelection
        '
        Me.txtManualFolderSelection.Location = New System.Drawing.Point(8, 24)
        Me.txtManualFolderSelection.Name = "txtManualFolderSelection"
        Me.txtManualFolderSelection.Size = New System.Drawing.Size(173, 20)
        Me.txtManualFolderSelection.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pbGeneratedImage)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.chkUnprocessedOnly)
        Me.TabPage1.Controls.Add(Me.lstMoviesBatch)
        Me.TabPage1.Controls.Add(Me.lblStatus)
        Me.TabPage1.Controls.Add(Me.btnProcess)
        Me.TabPage1.Controls.Add(Me.txtBatchProcess)
        Me.TabPage1.Controls.Add(Me.txtStatus)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1247, 690)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Batch Process"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 544)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(89, 34)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Exit"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chkUnprocessedOnly
        '
        Me.chkUnprocessedOnly.AutoSize = True
        Me.chkUnprocessedOnly.Location = New System.Drawing.Point(12, 32)
        Me.chkUnprocessedOnly.Name = "chkUnprocessedOnly"
        Me.chkUnprocessedOnly.Size = New System.Drawing.Size(143, 17)
        Me.chkUnprocessedOnly.TabIndex = 8
        Me.chkUnprocessedOnly.Text = "Show Unprocessed Only"
        Me.chkUnprocessedOnly.UseVisualStyleBackColor = True
        '
        'lstMoviesBatch
        '
        Me.lstMoviesBatch.FormattingEnabled = True
        Me.lstMoviesBatch.Location = New System.Drawing.Point(12, 55)
        Me.lstMoviesBatch.Name = "lstMoviesBatch"
        Me.lstMoviesBatch.Size = New System.Drawing.Size(192, 160)
        Me.lstMoviesBatch.TabIndex = 7
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(9, 231)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(21, 13)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.Text = "##"
        '
        'btnProcess
        '
        Me.btnProcess.Location = New System.Drawing.Point(212, 3)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(75, 23)
        Me.btnProcess.TabIndex = 5
        Me.btnProcess.Text = "Process" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.btnProcess.UseVisualStyleBackColor = True
        '
        'txtBatchProcess
        '
        Me.txtBatchProcess.Location = New System.Drawing.Point(12, 5)
        Me.txtBatchProcess.Name = "txtBatchProcess"
        Me.txtBatchProcess.Size = New System.Drawing.Size(189, 20)
        Me.txtBatchProcess.TabIndex = 3
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(12, 247)
        Me.txtStatus.Multiline = True
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatus.Size = New System.Drawing.Size(275, 161)
        Me.txtStatus.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PictureBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1247, 690)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Generated Image"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.PictureBox2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(1247, 690)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Preview"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label35)
        Me.TabPage5.Controls.Add(Me.pbPreview)
        Me.TabPage5.Controls.Add(Me.GroupBox8)
        Me.TabPage5.Controls.Add(Me.lblVersion)
        Me.TabPage5.Controls.Add(Me.GroupBox7)
        Me.TabPage5.Controls.Add(Me.GroupBox6)
        Me.TabPage5.Controls.Add(Me.GroupBox5)
        Me.TabPage5.Controls.Add(Me.GroupBox4)
        Me.TabPage5.Controls.Add(Me.btnSaveSetting)
        Me.TabPage5.Controls.Add(Me.GroupBox3)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(1247, 690)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Settings"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(765, 331)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(48, 13)
        Me.Label35.TabIndex = 22
        Me.Label35.Text = "Preview:"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.chkExportCoverImage)
        Me.GroupBox8.Controls.Add(Me.chkUseCache)
        Me.GroupBox8.Controls.Add(Me.Label5)
        Me.GroupBox8.Controls.Add(Me.txtCoverHeight)
        Me.GroupBox8.Controls.Add(Me.txtMovieSheetName)
        Me.GroupBox8.Controls.Add(Me.Label27)
        Me.GroupBox8.Controls.Add(Me.Label6)
        Me.GroupBox8.Controls.Add(Me.txtCoverWidth)
        Me.GroupBox8.Controls.Add(Me.txtCoverName)
        Me.GroupBox8.Controls.Add(Me.Label26)
        Me.GroupBox8.Controls.Add(Me.Label25)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 181)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(249, 193)
        Me.GroupBox8.TabIndex = 20
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Export Options"
        '
        'chkExportCoverImage
        '
        Me.chkExportCoverImage.AutoSize = True
        Me.chkExportCoverImage.Location = New System.Drawing.Point(12, 134)
        Me.chkExportCoverImage.Name = "chkExportCoverImage"
        Me.chkExportCoverImage.Size = New System.Drawing.Size(125, 17)
        Me.chkExportCoverImage.TabIndex = 21
        Me.chkExportCoverImage.Text = "Export Cover Image?"
        Me.chkExportCoverImage.UseVisualStyleBackColor = True
        '
        'chkUseCache
        '
        Me.chkUseCache.AutoSize = True
        Me.chkUseCache.Location = New System.Drawing.Point(12, 157)
        Me.chkUseCache.Name = "chkUseCache"
        Me.chkUseCache.Size = New System.Drawing.Size(140, 17)
        Me.chkUseCache.TabIndex = 20
        Me.chkUseCache.Text = "Cache Download Data?"
        Me.chkUseCache.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Save Movie Sheet As:"
        '
        'txtCoverHeight
        '
        Me.txtCoverHeight.Location = New System.Drawing.Point(125, 101)
        Me.txtCoverHeight.Name = "txtCoverHeight"
        Me.txtCoverHeight.Size = New System.Drawing.Size(44, 20)
        Me.txtCoverHeight.TabIndex = 19
        '
        'txtMovieSheetName
        '
        Me.txtMovieSheetName.Location = New System.Drawing.Point(125, 19)
        Me.txtMovieSheetName.Name = "txtMovieSheetName"
        Me.txtMovieSheetName.Size = New System.Drawing.Size(83, 20)
        Me.txtMovieSheetName.TabIndex = 6
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(98, 109)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(18, 13)
        Me.Label27.TabIndex = 18
        Me.Label27.Text = "H:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Save Cover As:"
        '
        'txtCoverWidth
        '
        Me.txtCoverWidth.Location = New System.Drawing.Point(125, 77)
        Me.txtCoverWidth.Name = "txtCoverWidth"
        Me.txtCoverWidth.Size = New System.Drawing.Size(44, 20)
        Me.txtCoverWidth.TabIndex = 17
        '
        'txtCoverName
        '
        Me.txtCoverName.Location = New System.Drawing.Point(125, 52)
        Me.txtCoverName.Name = "txtCoverName"
        Me.txtCoverName.Size = New System.Drawing.Size(83, 20)
        Me.txtCoverName.TabIndex = 8
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(98, 85)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(21, 13)
        Me.Label26.TabIndex = 16
        Me.Label26.Text = "W:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(9, 85)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(91, 13)
        Me.Label25.TabIndex = 15
        Me.Label25.Text = "Cover export size:"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(5, 672)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(79, 13)
        Me.lblVersion.TabIndex = 14
        Me.lblVersion.Text = "Current Version"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btnBrowse)
        Me.GroupBox7.Controls.Add(Me.chkUseOriginal)
        Me.GroupBox7.Controls.Add(Me.btnMakeDefault)
        Me.GroupBox7.Controls.Add(Me.btnAddTemplate)
        Me.GroupBox7.Controls.Add(Me.btnRemoveTemplate)
        Me.GroupBox7.Controls.Add(Me.lstTemplates)
        Me.GroupBox7.Controls.Add(Me.Label17)
        Me.GroupBox7.Controls.Add(Me.txtSelectTemplate)
        Me.GroupBox7.Location = New System.Drawing.Point(273, 436)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(476, 218)
        Me.GroupBox7.TabIndex = 13
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "TViXiE Templates"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(378, 21)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 7
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'chkUseOriginal
        '
        Me.chkUseOriginal.AutoSize = True
        Me.chkUseOriginal.Location = New System.Drawing.Point(10, 53)
        Me.chkUseOriginal.Name = "chkUseOriginal"
        Me.chkUseOriginal.Size = New System.Drawing.Size(83, 17)
        Me.chkUseOriginal.TabIndex = 6
        Me.chkUseOriginal.Text = "Use Original"
        Me.chkUseOriginal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUseOriginal.UseVisualStyleBackColor = True
        '
        'btnMakeDefault
        '
        Me.btnMakeDefault.Location = New System.Drawing.Point(347, 180)
        Me.btnMakeDefault.Name = "btnMakeDefault"
        Me.btnMakeDefault.Size = New System.Drawing.Size(88, 23)
        Me.btnMakeDefault.TabIndex = 5
        Me.btnMakeDefault.Text = "Make Default"
        Me.btnMakeDefault.UseVisualStyleBackColor = True
        '
        'btnAddTemplate
        '
        Me.btnAddTemplate.Location = New System.Drawing.Point(337, 47)
        Me.btnAddTemplate.Name = "btnAddTemplate"
        Me.btnAddTemplate.Size = New System.Drawing.Size(35, 23)
        Me.btnAddTemplate.TabIndex = 4
        Me.btnAddTemplate.Text = "Add"
        Me.btnAddTemplate.UseVisualStyleBackColor = True
        '
        'btnRemoveTemplate
        '
        Me.btnRemoveTemplate.Location = New System.Drawing.Point(138, 180)
        Me.btnRemoveTemplate.Name = "btnRemoveTemplate"
        Me.btnRemoveTemplate.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveTemplate.TabIndex = 3
        Me.btnRemoveTemplate.Text = "Remove"
        Me.btnRemoveTemplate.UseVisualStyleBackColor = True
        '
        'lstTemplates
        '
        Me.lstTemplates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lstTemplates.FullRowSelect = True
        Me.lstTemplates.Location = New System.Drawing.Point(138, 76)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(297, 97)
        Me.lstTemplates.TabIndex = 2
        Me.lstTemplates.UseCompatibleStateImageBehavior = False
        Me.lstTemplates.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Name"
        Me.ColumnHeader2.Width = 110
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Path"
        Me.ColumnHeader3.Width = 180
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(7, 26)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(125, 13)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "Select Template To Add:"
        '
        'txtSelectTemplate
        '
        Me.txtSelectTemplate.Location = New System.Drawing.Point(138, 23)
        Me.txtSelectTemplate.Name = "txtSelectTemplate"
        Me.txtSelectTemplate.Size = New System.Drawing.Size(234, 20)
        Me.txtSelectTemplate.TabIndex = 0
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label32)
        Me.GroupBox6.Controls.Add(Me.Label33)
        Me.GroupBox6.Controls.Add(Me.Label34)
        Me.GroupBox6.Controls.Add(Me.txtXvidIcon)
        Me.GroupBox6.Controls.Add(Me.txtDivxIcon)
        Me.GroupBox6.Controls.Add(Me.txtDVDIcon)
        Me.GroupBox6.Controls.Add(Me.Label15)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.txt720)
        Me.GroupBox6.Controls.Add(Me.txt1080)
        Me.GroupBox6.Controls.Add(Me.txtDTS)
        Me.GroupBox6.Controls.Add(Me.txtDolbyDigital)
        Me.GroupBox6.Controls.Add(Me.optDisabled)
        Me.GroupBox6.Controls.Add(Me.optEnabled)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Location = New System.Drawing.Point(273, 172)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(476, 258)
        Me.GroupBox6.TabIndex = 12
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Analyse Media Files"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(242, 223)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(29, 13)
        Me.Label32.TabIndex = 17
        Me.Label32.Text = "XVid"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(244, 192)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(28, 13)
        Me.Label33.TabIndex = 16
        Me.Label33.Text = "Divx"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(242, 159)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(30, 13)
        Me.Label34.TabIndex = 15
        Me.Label34.Text = "DVD"
        '
        'txtXvidIcon
        '
        Me.txtXvidIcon.Location = New System.Drawing.Point(277, 220)
        Me.txtXvidIcon.Name = "txtXvidIcon"
        Me.txtXvidIcon.Size = New System.Drawing.Size(193, 20)
        Me.txtXvidIcon.TabIndex = 14
        '
        'txtDivxIcon
        '
        Me.txtDivxIcon.Location = New System.Drawing.Point(277, 185)
        Me.txtDivxIcon.Name = "txtDivxIcon"
        Me.txtDivxIcon.Size = New System.Drawing.Size(193, 20)
        Me.txtDivxIcon.TabIndex = 13
        '
        'txtDVDIcon
        '
        Me.txtDVDIcon.Location = New System.Drawing.Point(277, 156)
        Me.txtDVDIcon.Name = "txtDVDIcon"
        Me.txtDVDIcon.Size = New System.Drawing.Size(193, 20)
        Me.txtDVDIcon.TabIndex = 12
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(242, 133)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(31, 13)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "720p"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(236, 98)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 13)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "1080p"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(242, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "DTS"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(179, 39)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 13)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Dolby Digital(AC3)"
        '
        'txt720
        '
        Me.txt720.Location = New System.Drawing.Point(277, 130)
        Me.txt720.Name = "txt720"
        Me.txt720.Size = New System.Drawing.Size(193, 20)
        Me.txt720.TabIndex = 6
        '
        'txt1080
        '
        Me.txt1080.Location = New System.Drawing.Point(277, 95)
        Me.txt1080.Name = "txt1080"
        Me.txt1080.Size = New System.Drawing.Size(193, 20)
        Me.txt1080.TabIndex = 5
        '
        'txtDTS
        '
        Me.txtDTS.Location = New System.Drawing.Point(277, 66)
        Me.txtDTS.Name = "txtDTS"
        Me.txtDTS.Size = New System.Drawing.Size(193, 20)
        Me.txtDTS.TabIndex = 4
        '
        'txtDolbyDigital
        '
        Me.txtDolbyDigital.Location = New System.Drawing.Point(277, 36)
        Me.txtDolbyDigital.Name = "txtDolbyDigital"
        Me.txtDolbyDigital.Size = New System.Drawing.Size(193, 20)
        Me.txtDolbyDigital.TabIndex = 3
        '
        'optDisabled
        '
        Me.optDisabled.AutoSize = True
        Me.optDisabled.Location = New System.Drawing.Point(10, 102)
        Me.optDisabled.Name = "optDisabled"
        Me.optDisabled.Size = New System.Drawing.Size(66, 17)
        Me.optDisabled.TabIndex = 2
        Me.optDisabled.TabStop = True
        Me.optDisabled.Text = "Disabled"
        Me.optDisabled.UseVisualStyleBackColor = True
        '
        'optEnabled
        '
        Me.optEnabled.AutoSize = True
        Me.optEnabled.Location = New System.Drawing.Point(10, 79)
        Me.optEnabled.Name = "optEnabled"
        Me.optEnabled.Size = New System.Drawing.Size(64, 17)
        Me.optEnabled.TabIndex = 1
        Me.optEnabled.TabStop = True
        Me.optEnabled.Text = "Enabled"
        Me.optEnabled.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(7, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(160, 56)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "If enabled application will add audio format && video format icons to the generate" & _
            "d movie sheet."
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtDefaultBackdrop)
        Me.GroupBox5.Location = New System.Drawing.Point(510, 15)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(239, 138)
        Me.GroupBox5.TabIndex = 11
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Select Default Backdrop To Use if None Is Found"
        '
        'txtDefaultBackdrop
        '
        Me.txtDefaultBackdrop.Location = New System.Drawing.Point(6, 45)
        Me.txtDefaultBackdrop.Name = "txtDefaultBackdrop"
        Me.txtDefaultBackdrop.Size = New System.Drawing.Size(227, 20)
        Me.txtDefaultBackdrop.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.optMovieDB)
        Me.GroupBox4.Controls.Add(Me.optIMDB)
        Me.GroupBox4.Location = New System.Drawing.Point(273, 15)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(200, 138)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Select Primary Source"
        '
        'optMovieDB
        '
        Me.optMovieDB.AutoSize = True
        Me.optMovieDB.Location = New System.Drawing.Point(17, 70)
        Me.optMovieDB.Name = "optMovieDB"
        Me.optMovieDB.Size = New System.Drawing.Size(106, 17)
        Me.optMovieDB.TabIndex = 1
        Me.optMovieDB.TabStop = True
        Me.optMovieDB.Text = "TheMovieDB.org"
        Me.optMovieDB.UseVisualStyleBackColor = True
        '
        'optIMDB
        '
        Me.optIMDB.AutoSize = True
        Me.optIMDB.Location = New System.Drawing.Point(17, 36)
        Me.optIMDB.Name = "optIMDB"
        Me.optIMDB.Size = New System.Drawing.Size(52, 17)
        Me.optIMDB.TabIndex = 0
        Me.optIMDB.TabStop = True
        Me.optIMDB.Text = "IMDB"
        Me.optIMDB.UseVisualStyleBackColor = True
        '
        'btnSaveSetting
        '
        Me.btnSaveSetting.Location = New System.Drawing.Point(8, 436)
        Me.btnSaveSetting.Name = "btnSaveSetting"
        Me.btnSaveSetting.Size = New System.Drawing.Size(157, 56)
        Me.btnSaveSetting.TabIndex = 9
        Me.btnSaveSetting.Text = "Save Settings"
        Me.btnSaveSetting.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkIncludeCover)
        Me.GroupBox3.Controls.Add(Me.chkIncludeSummary)
        Me.GroupBox3.Controls.Add(Me.chkIncludeRuntime)
        Me.GroupBox3.Controls.Add(Me.chkIncludeTitle)
        Me.GroupBox3.Controls.Add(Me.chkIncludeRating)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 15)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(259, 146)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Movie Sheet Contents (For Original Template Only)"
        '
        'chkIncludeCover
        '
        Me.chkIncludeCover.AutoSize = True
        Me.chkIncludeCover.Location = New System.Drawing.Point(6, 114)
        Me.chkIncludeCover.Name = "chkIncludeCover"
        Me.chkIncludeCover.Size = New System.Drawing.Size(92, 17)
        Me.chkIncludeCover.TabIndex = 4
        Me.chkIncludeCover.Text = "Include Cover"
        Me.chkIncludeCover.UseVisualStyleBackColor = True
        '
        'chkIncludeSummary
        '
        Me.chkIncludeSummary.AutoSize = True
        Me.chkIncludeSummary.Location = New System.Drawing.Point(6, 45)
        Me.chkIncludeSummary.Name = "chkIncludeSummary"
        Me.chkIncludeSummary.Size = New System.Drawing.Size(107, 17)
        Me.chkIncludeSummary.TabIndex = 1
        Me.chkIncludeSummary.Text = "Include Summary"
        Me.chkIncludeSummary.UseVisualStyleBackColor = True
        '
        'chkIncludeRuntime
        '
        Me.chkIncludeRuntime.AutoSize = True
        Me.chkIncludeRuntime.Location = New System.Drawing.Point(6, 91)
        Me.chkIncludeRuntime.Name = "chkIncludeRuntime"
        Me.chkIncludeRuntime.Size = New System.Drawing.Size(103, 17)
        Me.chkIncludeRuntime.TabIndex = 3
        Me.chkIncludeRuntime.Text = "Include Runtime"
        Me.chkIncludeRuntime.UseVisualStyleBackColor = True
        '
        'chkIncludeTitle
        '
        Me.chkIncludeTitle.AutoSize = True
        Me.chkIncludeTitle.Location = New System.Drawing.Point(6, 22)
        Me.chkIncludeTitle.Name = "chkIncludeTitle"
        Me.chkIncludeTitle.Size = New System.Drawing.Size(84, 17)
        Me.chkIncludeTitle.TabIndex = 0
        Me.chkIncludeTitle.Text = "Include Title"
        Me.chkIncludeTitle.UseVisualStyleBackColor = True
        '
        'chkIncludeRating
        '
        Me.chkIncludeRating.AutoSize = True
        Me.chkIncludeRating.Location = New System.Drawing.Point(6, 68)
        Me.chkIncludeRating.Name = "chkIncludeRating"
        Me.chkIncludeRating.Size = New System.Drawing.Size(95, 17)
        Me.chkIncludeRating.TabIndex = 2
        Me.chkIncludeRating.Text = "Include Rating"
        Me.chkIncludeRating.UseVisualStyleBackColor = True
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.NotifyFilter = System.IO.NotifyFilters.DirectoryName
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'pbExistingSheet
        '
        Me.pbExistingSheet.Location = New System.Drawing.Point(759, 628)
        Me.pbExistingSheet.Name = "pbExistingSheet"
        Me.pbExistingSheet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbExistingSheet.Size = New System.Drawing.Size(100, 50)
        Me.pbExistingSheet.TabIndex = 19
        Me.pbExistingSheet.TabStop = False
        '
        'pbBackdropPreview
        '
        Me.pbBackdropPreview.Location = New System.Drawing.Point(185, 20)
        Me.pbBackdropPreview.Name = "pbBackdropPreview"
        Me.pbBackdropPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbBackdropPreview.Size = New System.Drawing.Size(254, 219)
        Me.pbBackdropPreview.TabIndex = 1
        Me.pbBackdropPreview.TabStop = False
        '
        'pbPosterPreview
        '
        Me.pbPosterPreview.Location = New System.Drawing.Point(185, 20)
        Me.pbPosterPreview.Name = "pbPosterPreview"
        Me.pbPosterPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbPosterPreview.Size = New System.Drawing.Size(180, 198)
        Me.pbPosterPreview.TabIndex = 1
        Me.pbPosterPreview.TabStop = False
        '
        'pbGeneratedImage
        '
        Me.pbGeneratedImage.Location = New System.Drawing.Point(321, 55)
        Me.pbGeneratedImage.Name = "pbGeneratedImage"
        Me.pbGeneratedImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbGeneratedImage.Size = New System.Drawing.Size(960, 540)
        Me.pbGeneratedImage.TabIndex = 15
        Me.pbGeneratedImage.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1280, 720)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(1280, 720)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'pbPreview
        '
        Me.pbPreview.Location = New System.Drawing.Point(765, 357)
        Me.pbPreview.Name = "pbPreview"
        Me.pbPreview.Size = New System.Drawing.Size(463, 305)
        Me.pbPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbPreview.TabIndex = 21
        Me.pbPreview.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1255, 716)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "WDTV theMovieDb.org Movie Sheet Creator "
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.pnlApplyTemplate.ResumeLayout(False)
        Me.pnlApplyTemplate.PerformLayout()
        Me.pnlCreateSheet.ResumeLayout(False)
        Me.pnlCreateSheet.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.pnlMovieInfo.ResumeLayout(False)
        Me.pnlMovieInfo.PerformLayout()
        Me.pnlIncorrectFilm.ResumeLayout(False)
        Me.pnlIncorrectFilm.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbExistingSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbBackdropPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPosterPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbGeneratedImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
