Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The add-in's user settings: the options of the ribbon and the dialogs, the style file, and
    ''' the telemetry opt-in with the SFTP server the telemetry is sent to.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the new instance so that reads and writes through it are serialized
        ''' across threads. The wrapper is created once, when the class is first used, and every
        ''' caller of Default or My.Settings gets this same object.
        ''' </summary>
        Private Shared ReadOnly defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        ''' <summary>
        ''' Returns the shared synchronized instance rather than a new one, so a value set anywhere
        ''' in the add-in is visible everywhere without reloading.
        ''' </summary>
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' Each property below follows one pattern. The value is user-scoped, so each Windows user
        ''' keeps their own copy. When no saved value exists, the attribute's string is parsed into
        ''' the property's type; here "True" gives True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property askForShapeTableSpacing() As Boolean
            Get
                ' The indexer key must match the setting's name exactly. The indexer returns
                ' Object, so CType converts it back to the property's type.
                Return CType(Me("askForShapeTableSpacing"), Boolean)
            End Get
            Set
                ' Assigning changes the value only in memory. It lasts across starts only once
                ' Save is called, as Journal.TelemetryActivated does after each change.
                Me("askForShapeTableSpacing") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property useRoundedFlags() As Boolean
            Get
                Return CType(Me("useRoundedFlags"), Boolean)
            End Get
            Set
                Me("useRoundedFlags") = Value
            End Set
        End Property

        ''' <summary>
        ''' The path is returned exactly as stored, with no check that the file exists.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property styleFilePath() As String
            Get
                Return CType(Me("styleFilePath"), String)
            End Get
            Set
                Me("styleFilePath") = Value
            End Set
        End Property

        ''' <summary>
        ''' This option defaults to True, while its column counterpart below defaults to False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property shapeTableHorSeptsThroughRowHeaders() As Boolean
            Get
                Return CType(Me("shapeTableHorSeptsThroughRowHeaders"), Boolean)
            End Get
            Set
                Me("shapeTableHorSeptsThroughRowHeaders") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property shapeTableVertSepsThroughColHeaders() As Boolean
            Get
                Return CType(Me("shapeTableVertSepsThroughColHeaders"), Boolean)
            End Get
            Set
                Me("shapeTableVertSepsThroughColHeaders") = Value
            End Set
        End Property

        ''' <summary>
        ''' Stored as Decimal, so the default "0.18" is held exactly rather than as a binary
        ''' fraction.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0.18")>
        Public Property shapeTableDefaultSpacing() As Decimal
            Get
                Return CType(Me("shapeTableDefaultSpacing"), Decimal)
            End Get
            Set
                Me("shapeTableDefaultSpacing") = Value
            End Set
        End Property

        ''' <summary>
        ''' This spacing value and the row spacing below are Single and both default to 5.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("5")>
        Public Property stColumnSpacing() As Single
            Get
                Return CType(Me("stColumnSpacing"), Single)
            End Get
            Set
                Me("stColumnSpacing") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("5")>
        Public Property stRowSpacing() As Single
            Get
                Return CType(Me("stRowSpacing"), Single)
            End Get
            Set
                Me("stRowSpacing") = Value
            End Set
        End Property

        ''' <summary>
        ''' Both resize options default to False, so the user has to switch each one on.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property stResizeFormResizeColumns() As Boolean
            Get
                Return CType(Me("stResizeFormResizeColumns"), Boolean)
            End Get
            Set
                Me("stResizeFormResizeColumns") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property stResizeFormResizeRows() As Boolean
            Get
                Return CType(Me("stResizeFormResizeRows"), Boolean)
            End Get
            Set
                Me("stResizeFormResizeRows") = Value
            End Set
        End Property

        ''' <summary>
        ''' Journal.Log keeps telemetry entries only while this reads True. The default False means
        ''' nothing is kept until the user opts in, and the Journal setter saves each change at
        ''' once.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property telemetryActivated() As Boolean
            Get
                Return CType(Me("telemetryActivated"), Boolean)
            End Get
            Set
                Me("telemetryActivated") = Value
            End Set
        End Property

        ''' <summary>
        ''' Journal.UploadTelemetryToSftpAsync returns False without connecting while this is empty,
        ''' so nothing is uploaded until a host is set.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property telemetryServer() As String
            Get
                Return CType(Me("telemetryServer"), String)
            End Get
            Set
                Me("telemetryServer") = Value
            End Set
        End Property

        ''' <summary>
        ''' Passed as the port to SftpClient; 22 is the standard SSH port.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("22")>
        Public Property telemetryPort() As Integer
            Get
                Return CType(Me("telemetryPort"), Integer)
            End Get
            Set
                Me("telemetryPort") = Value
            End Set
        End Property

        ''' <summary>
        ''' The user name and the password below are passed with the server and port to the
        ''' SftpClient constructor, which then authenticates with that password.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property telemetryUser() As String
            Get
                Return CType(Me("telemetryUser"), String)
            End Get
            Set
                Me("telemetryUser") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property telemetryPassword() As String
            Get
                Return CType(Me("telemetryPassword"), String)
            End Get
            Set
                Me("telemetryPassword") = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' HideModuleName lets callers write My.Settings without naming this module.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        ''' <summary>
        ''' Returns MySettings.Default, so My.Settings and MySettings.Default are the same
        ''' synchronized object.
        ''' </summary>
        Friend ReadOnly Property Settings() As Global.FenroLix.My.MySettings
            Get
                Return Global.FenroLix.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
