Namespace My

    'NOTE: This file is auto-generated; do not modify it directly. The defaults are here;
    ' the URL settings (application scope) are listed again in app.config.
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.Configuration.SettingsProviderAttribute(GetType(Global.System.Configuration.LocalFileSettingsProvider))>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DefaultFolder() As String
            Get
                Return CType(Me("DefaultFolder"),String)
            End Get
            Set
                Me("DefaultFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IncludeCover() As Boolean
            Get
                Return CType(Me("IncludeCover"),Boolean)
            End Get
            Set
                Me("IncludeCover") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IncludeRating() As Boolean
            Get
                Return CType(Me("IncludeRating"),Boolean)
            End Get
            Set
                Me("IncludeRating") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IncludeRuntime() As Boolean
            Get
                Return CType(Me("IncludeRuntime"),Boolean)
            End Get
            Set
                Me("IncludeRuntime") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IncludeSummary() As Boolean
            Get
                Return CType(Me("IncludeSummary"),Boolean)
            End Get
            Set
                Me("IncludeSummary") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IncludeTitle() As Boolean
            Get
                Return CType(Me("IncludeTitle"),Boolean)
            End Get
            Set
                Me("IncludeTitle") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("moviesheet.jpg")>  _
        Public Property MovieSheetName() As String
            Get
                Return CType(Me("MovieSheetName"),String)
            End Get
            Set
                Me("MovieSheetName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("folder.jpg")>  _
        Public Property CoverName() As String
            Get
                Return CType(Me("CoverName"),String)
            End Get
            Set
                Me("CoverName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("600")>  _
        Public Property CoverHeight() As Integer
            Get
                Return CType(Me("CoverHeight"),Integer)
            End Get
            Set
                Me("CoverHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
        Public Property CoverWidth() As Integer
            Get
                Return CType(Me("CoverWidth"),Integer)
            End Get
            Set
                Me("CoverWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DefaultBackdrop() As String
            Get
                Return CType(Me("DefaultBackdrop"),String)
            End Get
            Set
                Me("DefaultBackdrop") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("MovieDB")>  _
        Public Property PrimarySource() As String
            Get
                Return CType(Me("PrimarySource"),String)
            End Get
            Set
                Me("PrimarySource") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AnalyseMKVs() As Boolean
            Get
                Return CType(Me("AnalyseMKVs"),Boolean)
            End Get
            Set
                Me("AnalyseMKVs") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property p1080() As String
            Get
                Return CType(Me("p1080"),String)
            End Get
            Set
                Me("p1080") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property p720() As String
            Get
                Return CType(Me("p720"),String)
            End Get
            Set
                Me("p720") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DolbyPath() As String
            Get
                Return CType(Me("DolbyPath"),String)
            End Get
            Set
                Me("DolbyPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DTSPath() As String
            Get
                Return CType(Me("DTSPath"),String)
            End Get
            Set
                Me("DTSPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DVDPath() As String
            Get
                Return CType(Me("DVDPath"),String)
            End Get
            Set
                Me("DVDPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property XvidPath() As String
            Get
                Return CType(Me("XvidPath"),String)
            End Get
            Set
                Me("XvidPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property DvixPath() As String
            Get
                Return CType(Me("DvixPath"),String)
            End Get
            Set
                Me("DvixPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property UseOriginal() As Boolean
            Get
                Return CType(Me("UseOriginal"),Boolean)
            End Get
            Set
                Me("UseOriginal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property UseCache() As Boolean
            Get
                Return CType(Me("UseCache"),Boolean)
            End Get
            Set
                Me("UseCache") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ExportCover() As Boolean
            Get
                Return CType(Me("ExportCover"),Boolean)
            End Get
            Set
                Me("ExportCover") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SavedTemplates() As String
            Get
                Return CType(Me("SavedTemplates"),String)
            End Get
            Set
                Me("SavedTemplates") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8790/2.1/Movie.search/en/xml/{0}/{1}")>  _
        Public ReadOnly Property MovieDBSearchURL() As String
            Get
                Return CType(Me("MovieDBSearchURL"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8790/2.1/Movie.getInfo/en/xml/{0}/{1}")>  _
        Public ReadOnly Property MovieDBGetInfoUrl() As String
            Get
                Return CType(Me("MovieDBGetInfoUrl"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8790/2.1/Movie.imdbLookup/en/xml/{0}/{1}")>  _
        Public ReadOnly Property MovieDBIMDBLookup() As String
            Get
                Return CType(Me("MovieDBIMDBLookup"),String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.WDTVMovieDBGenerator.My.MySettings
            Get
                Return Global.WDTVMovieDBGenerator.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
