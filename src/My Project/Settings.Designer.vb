Namespace My

    ' The program's saved choices, user-scoped, with the defaults of a first start.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        ' The application framework saves the settings at shutdown when SaveMySettingsOnExit is set.
        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        ' Mono saves a setting left at its default as an empty value; setting each to its own value saves the real one.
        Public Overrides Sub Save()
            For Each p As Global.System.Configuration.SettingsProperty In Properties
                Me(p.Name) = Me(p.Name)
            Next
            MyBase.Save()
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LogFile() As String
            Get
                Return CType(Me("LogFile"), String)
            End Get
            Set(value As String)
                Me("LogFile") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property AutoConnect() As Boolean
            Get
                Return CType(Me("AutoConnect"), Boolean)
            End Get
            Set(value As Boolean)
                Me("AutoConnect") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("3")>
        Public Property SIMPeriodType() As Integer
            Get
                Return CType(Me("SIMPeriodType"), Integer)
            End Get
            Set(value As Integer)
                Me("SIMPeriodType") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property SIMPeriodDivider() As Integer
            Get
                Return CType(Me("SIMPeriodDivider"), Integer)
            End Get
            Set(value As Integer)
                Me("SIMPeriodDivider") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("NONE")>
        Public Property COM1stName() As String
            Get
                Return CType(Me("COM1stName"), String)
            End Get
            Set(value As String)
                Me("COM1stName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("NONE")>
        Public Property COM2ndName() As String
            Get
                Return CType(Me("COM2ndName"), String)
            End Get
            Set(value As String)
                Me("COM2ndName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property COMAuto() As Boolean
            Get
                Return CType(Me("COMAuto"), Boolean)
            End Get
            Set(value As Boolean)
                Me("COMAuto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property ForeFlightIntfc() As Boolean
            Get
                Return CType(Me("ForeFlightIntfc"), Boolean)
            End Get
            Set(value As Boolean)
                Me("ForeFlightIntfc") = value
            End Set
        End Property

        ' Where the ForeFlight sentences go; its default is the broadcast address.
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("255.255.255.255")>
        Public Property ForeFlightAddress() As String
            Get
                Return CType(Me("ForeFlightAddress"), String)
            End Get
            Set(value As String)
                Me("ForeFlightAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property OpenMinimized() As Boolean
            Get
                Return CType(Me("OpenMinimized"), Boolean)
            End Get
            Set(value As Boolean)
                Me("OpenMinimized") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Brightness() As String
            Get
                Return CType(Me("Brightness"), String)
            End Get
            Set(value As String)
                Me("Brightness") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property RU1map() As Integer
            Get
                Return CType(Me("RU1map"), Integer)
            End Get
            Set(value As Integer)
                Me("RU1map") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("2")>
        Public Property RU2map() As Integer
            Get
                Return CType(Me("RU2map"), Integer)
            End Get
            Set(value As Integer)
                Me("RU2map") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.SIMRadio.My.MySettings
            Get
                Return Global.SIMRadio.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
