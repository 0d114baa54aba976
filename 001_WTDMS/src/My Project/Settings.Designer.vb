Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ' Mono's settings provider writes a setting that was never set as empty, so every
        ' value is set again before saving.
        Public Overrides Sub Save()
            For Each prop As Global.System.Configuration.SettingsProperty In Properties
                Me(prop.Name) = Me(prop.Name)
            Next
            MyBase.Save()
        End Sub

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property FORM_PARTNUMBER_X() As Integer
            Get
                Return CType(Me("FORM_PARTNUMBER_X"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_PARTNUMBER_X") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property FORM_PARTNUMBER_Y() As Integer
            Get
                Return CType(Me("FORM_PARTNUMBER_Y"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_PARTNUMBER_Y") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property FORM_QUERYSIM_X() As Integer
            Get
                Return CType(Me("FORM_QUERYSIM_X"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_QUERYSIM_X") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property FORM_QUERYSIM_Y() As Integer
            Get
                Return CType(Me("FORM_QUERYSIM_Y"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_QUERYSIM_Y") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("427")>
        Public Property FORM_QUERYSIM_WIDHT() As Integer
            Get
                Return CType(Me("FORM_QUERYSIM_WIDHT"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_QUERYSIM_WIDHT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("588")>
        Public Property FORM_QUERYSIM_HEIGHT() As Integer
            Get
                Return CType(Me("FORM_QUERYSIM_HEIGHT"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_QUERYSIM_HEIGHT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Normal")>
        Public Property FORM_QUERYSIM_WINSTATE() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("FORM_QUERYSIM_WINSTATE"), Global.System.Windows.Forms.FormWindowState)
            End Get
            Set(value As Global.System.Windows.Forms.FormWindowState)
                Me("FORM_QUERYSIM_WINSTATE") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property FORM_QUERYSTORAGE_X() As Integer
            Get
                Return CType(Me("FORM_QUERYSTORAGE_X"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_QUERYSTORAGE_X") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property FORM_QUERYSTORAGE_Y() As Integer
            Get
                Return CType(Me("FORM_QUERYSTORAGE_Y"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_QUERYSTORAGE_Y") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("527")>
        Public Property FORM_QUERYSTORAGE_WIDTH() As Integer
            Get
                Return CType(Me("FORM_QUERYSTORAGE_WIDTH"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_QUERYSTORAGE_WIDTH") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("523")>
        Public Property FORM_QUERYSTORAGE_HEIGHT() As Integer
            Get
                Return CType(Me("FORM_QUERYSTORAGE_HEIGHT"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_QUERYSTORAGE_HEIGHT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Normal")>
        Public Property FORM_QUERYSTORAGE_WINSTATE() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("FORM_QUERYSTORAGE_WINSTATE"), Global.System.Windows.Forms.FormWindowState)
            End Get
            Set(value As Global.System.Windows.Forms.FormWindowState)
                Me("FORM_QUERYSTORAGE_WINSTATE") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property FORM_SYSLOG_X() As Integer
            Get
                Return CType(Me("FORM_SYSLOG_X"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_SYSLOG_X") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")>
        Public Property FORM_SYSLOG_Y() As Integer
            Get
                Return CType(Me("FORM_SYSLOG_Y"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_SYSLOG_Y") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("739")>
        Public Property FORM_SYSLOG_WIDTH() As Integer
            Get
                Return CType(Me("FORM_SYSLOG_WIDTH"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_SYSLOG_WIDTH") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("535")>
        Public Property FORM_SYSLOG_HEIGHT() As Integer
            Get
                Return CType(Me("FORM_SYSLOG_HEIGHT"), Integer)
            End Get
            Set(value As Integer)
                Me("FORM_SYSLOG_HEIGHT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property GRID_INFO() As String
            Get
                Return CType(Me("GRID_INFO"), String)
            End Get
            Set(value As String)
                Me("GRID_INFO") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property RECENT_LIST() As String
            Get
                Return CType(Me("RECENT_LIST"), String)
            End Get
            Set(value As String)
                Me("RECENT_LIST") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")>
        Public Property DB_HOST() As String
            Get
                Return CType(Me("DB_HOST"), String)
            End Get
            Set(value As String)
                Me("DB_HOST") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("wtdms")>
        Public Property DB_NAME() As String
            Get
                Return CType(Me("DB_NAME"), String)
            End Get
            Set(value As String)
                Me("DB_NAME") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("wtdms")>
        Public Property DB_USER() As String
            Get
                Return CType(Me("DB_USER"), String)
            End Get
            Set(value As String)
                Me("DB_USER") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("wtdms")>
        Public Property DB_PASSWORD() As String
            Get
                Return CType(Me("DB_PASSWORD"), String)
            End Get
            Set(value As String)
                Me("DB_PASSWORD") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.WT_DMS.My.MySettings
            Get
                Return Global.WT_DMS.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
