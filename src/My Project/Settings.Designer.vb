Namespace My
    ''' <summary>The user-scoped connection fields that AktarimUI restores and saves.</summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default]() As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property KaynakServer() As String
            Get
                Return CType(Me("KaynakServer"), String)
            End Get
            Set(value As String)
                Me("KaynakServer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property KaynakKadi() As String
            Get
                Return CType(Me("KaynakKadi"), String)
            End Get
            Set(value As String)
                Me("KaynakKadi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property KaynakSifre() As String
            Get
                Return CType(Me("KaynakSifre"), String)
            End Get
            Set(value As String)
                Me("KaynakSifre") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property KaynakVtAdi() As String
            Get
                Return CType(Me("KaynakVtAdi"), String)
            End Get
            Set(value As String)
                Me("KaynakVtAdi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property HedefServer() As String
            Get
                Return CType(Me("HedefServer"), String)
            End Get
            Set(value As String)
                Me("HedefServer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property HedefKadi() As String
            Get
                Return CType(Me("HedefKadi"), String)
            End Get
            Set(value As String)
                Me("HedefKadi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property HedefSifre() As String
            Get
                Return CType(Me("HedefSifre"), String)
            End Get
            Set(value As String)
                Me("HedefSifre") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property HedefVtAdi() As String
            Get
                Return CType(Me("HedefVtAdi"), String)
            End Get
            Set(value As String)
                Me("HedefVtAdi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property HedefMasterDB() As String
            Get
                Return CType(Me("HedefMasterDB"), String)
            End Get
            Set(value As String)
                Me("HedefMasterDB") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MySettingsProperty
        <Global.System.ComponentModel.Design.HelpKeyword("My.Settings")>
        Friend ReadOnly Property Settings() As Global.CallaRio.My.MySettings
            Get
                Return Global.CallaRio.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
