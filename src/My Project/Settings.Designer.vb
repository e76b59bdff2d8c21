Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property PamtiKorisnik() As Integer
            Get
                Return CType(Me("PamtiKorisnik"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("PamtiKorisnik") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property KojKorisnik() As String
            Get
                Return CType(Me("KojKorisnik"), String)
            End Get
            Set(ByVal value As String)
                Me("KojKorisnik") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property PosledenLog() As String
            Get
                Return CType(Me("PosledenLog"), String)
            End Get
            Set(ByVal value As String)
                Me("PosledenLog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property NaKojMail() As String
            Get
                Return CType(Me("NaKojMail"), String)
            End Get
            Set(ByVal value As String)
                Me("NaKojMail") = value
            End Set
        End Property

        ' The database account and the mail password come from the program's .config file
        ' (App.config), not from the program itself.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public ReadOnly Property UserBaza() As String
            Get
                Return CType(Me("UserBaza"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public ReadOnly Property PassBaza() As String
            Get
                Return CType(Me("PassBaza"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public ReadOnly Property PassMail() As String
            Get
                Return CType(Me("PassMail"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.CybeLio.My.MySettings
            Get
                Return Global.CybeLio.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
