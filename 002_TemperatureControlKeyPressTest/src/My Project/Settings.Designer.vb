Namespace My
    ''' <summary>
    ''' The user-scoped settings of Settings.settings: the last serial port and the key limits as JSON.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property SerialPortName() As String
            Get
                Return CType(Me("SerialPortName"), String)
            End Get
            Set(value As String)
                Me("SerialPortName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property scope() As String
            Get
                Return CType(Me("scope"), String)
            End Get
            Set(value As String)
                Me("scope") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.TemperatureControlKeyPressTest.My.MySettings
            Get
                Return Global.TemperatureControlKeyPressTest.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
