Namespace My

    ''' <summary>
    ''' User-scoped settings, kept between runs. "None" marks a value that is not known yet.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' Mono saves a setting that still holds its default as an empty value; set to itself, it
        ''' is saved as "None".
        ''' </summary>
        Public Overrides Sub Save()
            For Each value As Global.System.Configuration.SettingsPropertyValue In PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
            MyBase.Save()
        End Sub

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("None")> _
        Public Property DropboxPath() As String
            Get
                Return CType(Me("DropboxPath"), String)
            End Get
            Set(value As String)
                Me("DropboxPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("None")> _
        Public Property LatestVersion() As String
            Get
                Return CType(Me("LatestVersion"), String)
            End Get
            Set(value As String)
                Me("LatestVersion") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Dropbox_Folder_Sync.My.MySettings
            Get
                Return Global.Dropbox_Folder_Sync.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
