' Holds the controls and shared state of a tabbed Windows Forms window that works with movie
' titles through IMDbManager. There is one manager for single-title work and another for batch
' runs, and each has its own set of callback delegates. Images are kept as Bitmap fields and as
' lists of bitmap and string pairs. Dispose releases the designer's component container and then
' always hands off to the base Form.
Imports System.IO
Imports System.IO.Path
Imports System.Security.Cryptography
Imports IMDBDLL
Imports System.Threading
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, any handler that uses a Handles clause is
    ''' attached when the field is assigned. Every control field is Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents txtBatchProcess As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnProcess As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents txtManualFolderSelection As System.Windows.Forms.TextBox
    Friend WithEvents lstMovies As System.Windows.Forms.ListBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pbPosterPreview As System.Windows.Forms.PictureBox
    Friend WithEvents lstPoster As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBackdropPreview As System.Windows.Forms.Button
    Friend WithEvents pbBackdropPreview As System.Windows.Forms.PictureBox
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents txtManualLog As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents chkIncludeTitle As System.Windows.Forms.CheckBox
    Friend WithEvents btnSaveSetting As System.Windows.Forms.Button
    Friend WithEvents txtCoverName As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtMovieSheetName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkIncludeCover As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeSummary As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeRuntime As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeRating As System.Windows.Forms.CheckBox
    Friend WithEvents btnIncorrectFilm As System.Windows.Forms.Button
    Friend WithEvents pnlIncorrectFilm As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents txtOverride As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lstMoviesBatch As System.Windows.Forms.ListBox
    Friend WithEvents chkUnprocessedOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chkUnprocessedOnlyManual As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Declaring the watcher WithEvents lets its file system events be handled through Handles
    ''' clauses, just like the controls.
    ''' </summary>
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents pnlMovieInfo As System.Windows.Forms.Panel
    Friend WithEvents txtRating As System.Windows.Forms.TextBox
    Friend WithEvents txtRunTime As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSummary As System.Windows.Forms.TextBox
    Friend WithEvents btnEditInfo As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents optMovieDB As System.Windows.Forms.RadioButton
    Friend WithEvents optIMDB As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDefaultBackdrop As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnSpecifyBackdrop As System.Windows.Forms.Button
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtXvidIcon As System.Windows.Forms.TextBox
    Friend WithEvents txtDivxIcon As System.Windows.Forms.TextBox
    Friend WithEvents txtDVDIcon As System.Windows.Forms.TextBox
    Friend WithEvents pbPreview As System.Windows.Forms.PictureBox
    Friend WithEvents Label35 As System.Windows.Forms.Label

    ''' <summary>
    ''' These two bitmaps are kept at form level, so they outlive any single method call.
    ''' </summary>
    Private createdImage As Bitmap
    Private createdCover As Bitmap
    Private bLoaded As Boolean = False
    Private currentDoc As XDocument
    ''' <summary>
    ''' These two base address prefixes are for backdrop and poster images.
    ''' </summary>
    Private sImgUrl As String = "http://images.themoviedb.org/backdrops/"
    Private sImgUrlPoster As String = "http://images.themoviedb.org/posters/"
    Private direcListBatch As String()
    Private Const API_KEY As String = "YOUR_API_KEY"
    Private direcList As String()
    ''' <summary>
    ''' This is a List of pairs rather than a Dictionary, so it keeps insertion order and accepts
    ''' the same bitmap or string more than once. aryPosters has the same shape.
    ''' </summary>
    Private aryBackdrops As New List(Of KeyValuePair(Of Bitmap, String))
    Private aryPosters As New List(Of KeyValuePair(Of Bitmap, String))
    ''' <summary>
    ''' Each array holds ManualResetEvent handles. Such an event stays signalled after Set until
    ''' Reset is called, so it releases every waiter and not just one.
    ''' </summary>
    Private resetEvents As ManualResetEvent()
    Private resetEventsPoster As ManualResetEvent()
    Private currentTitle As IMDbTitle
    ''' <summary>
    ''' The two not-found flags start out opposite: the MovieDB flag begins False and the IMDB flag
    ''' begins True.
    ''' </summary>
    Private bNotFoundOnMovieDB As Boolean = False
    Private bNotFoundOnIMDB As Boolean = True
    Private sCurrentBatchMovie As String = ""
    Private bmpAudioFormat As Bitmap
    Private bmpVideoResolution As Bitmap
    Private currentBatchDirec As String
    Private sDefaultTemplatePath As String = ""
    Private sActors As String = ""
    Private sGenres As String = ""
    Private sDirectors As String = ""
    ''' <summary>
    ''' The batch backdrop is explicitly Nothing until an image is assigned, so callers can test it
    ''' with Is Nothing.
    ''' </summary>
    Private bmpBatchBackdrop As Bitmap = Nothing
    ''' <summary>
    ''' The retry counter starts at zero. It is a form-level field, so it keeps its value across
    ''' calls until it is set back.
    ''' </summary>
    Private iRetryCount As Integer = 0
    ''' <summary>
    ''' There are three separate fan art slots plus a counter starting at zero, instead of a
    ''' collection.
    ''' </summary>
    Private bmpFanArt1 As Bitmap
    Private bmpFanArt2 As Bitmap
    Private bmpFanArt3 As Bitmap
    Private iFanartCount As Integer = 0

    ' What IMDbManager reports through: processResult, ErrorHandler, progressUpdater and their
    ' Batch twins.
    Public Delegate Sub functionCall(ByVal type As Integer, ByVal result As Object)
    ''' <summary>
    ''' Each callback kind is declared twice with identical signatures: once for manual work and
    ''' once for batch work. This keeps the two pipelines on distinct delegate types, so a batch
    ''' handler cannot be bound where a manual one is expected.
    ''' </summary>
    Public Delegate Sub errorCall(ByVal exc As Exception)
    Public Delegate Sub progressCall(ByVal value As Integer)
    Public Delegate Sub BatchFunctionCall(ByVal type As Integer, ByVal result As Object)
    Public Delegate Sub BatchErrorCall(ByVal exc As Exception)
    Public Delegate Sub BatchProgressCall(ByVal value As Integer)

    ''' <summary>
    ''' These fields hold the delegate instances matching the types above. The functionCall ones
    ''' take an Integer type code with an Object result, so one handler can receive differently
    ''' shaped results and tell them apart by the code.
    ''' </summary>
    Private formFunctionCaller As functionCall
    Private formBatchFunctionCaller As BatchFunctionCall
    Private formErrorCaller As errorCall
    Private formBatchErrorCaller As BatchErrorCall
    Private formProgressCaller As progressCall
    Private formBatchProgressCaller As BatchProgressCall
    ''' <summary>
    ''' The name is bracketed because Error is a Visual Basic keyword. It is typed Object but starts
    ''' as the Boolean False.
    ''' </summary>
    Private [error] As Object = False

    ''' <summary>
    ''' Two separate managers let a batch run and a single-title lookup each keep their own
    ''' IMDbManager state.
    ''' </summary>
    Private imdbMgr As IMDbManager
    Private imdbBatchMgr As IMDbManager

    ''' <summary>
    ''' InitializeComponent has to run before anything touches a control, because every WithEvents
    ''' control field is Nothing until then.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components throws.
        Try
            ' When disposing is False the call comes from finalization, so other managed objects
            ' are left alone. The Nothing check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form then releases its own window handle and child controls, whichever path
            ' was taken.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
