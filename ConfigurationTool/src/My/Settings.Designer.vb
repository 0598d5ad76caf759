Namespace My

    ''' <summary>
    ''' The user's settings from Settings.settings, saved when the program exits.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SavePath() As String
            Get
                Return CType(Me("SavePath"), String)
            End Get
            Set(ByVal value As String)
                Me("SavePath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("ON")> _
        Public Property LivePopulate() As String
            Get
                Return CType(Me("LivePopulate"), String)
            End Get
            Set(ByVal value As String)
                Me("LivePopulate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("BLACK")> _
        Public Property FacePlateColor() As String
            Get
                Return CType(Me("FacePlateColor"), String)
            End Get
            Set(ByVal value As String)
                Me("FacePlateColor") = value
            End Set
        End Property

        ''' <summary>
        ''' Mono writes a setting that still holds its default as an empty value, which reads back
        ''' as neither default. Assigning each its own value has it written as it is.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each setting As Global.System.Configuration.SettingsProperty In Me.Properties
                Me(setting.Name) = Me(setting.Name)
            Next
        End Sub
    End Class

    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ConfigurationTool.My.MySettings
            Get
                Return Global.ConfigurationTool.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
