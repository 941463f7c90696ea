Namespace My

    ''' <summary>
    ''' The program's settings: window size and place, looks, sound and the addresses shown in Help.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property ProgLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("ProgLocation"), Global.System.Drawing.Point)
            End Get
            Set(value As Global.System.Drawing.Point)
                Me("ProgLocation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1000, 700")> _
        Public Property ProgSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("ProgSize"), Global.System.Drawing.Size)
            End Get
            Set(value As Global.System.Drawing.Size)
                Me("ProgSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ProgMaximized() As Boolean
            Get
                Return CType(Me("ProgMaximized"), Boolean)
            End Get
            Set(value As Boolean)
                Me("ProgMaximized") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Office2007")> _
        Public Property RibbonStyle() As String
            Get
                Return CType(Me("RibbonStyle"), String)
            End Get
            Set(value As String)
                Me("RibbonStyle") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Simple")> _
        Public Property DocStyle() As String
            Get
                Return CType(Me("DocStyle"), String)
            End Get
            Set(value As String)
                Me("DocStyle") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Blue")> _
        Public Property SkinName() As String
            Get
                Return CType(Me("SkinName"), String)
            End Get
            Set(value As String)
                Me("SkinName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property Sound() As Boolean
            Get
                Return CType(Me("Sound"), Boolean)
            End Get
            Set(value As Boolean)
                Me("Sound") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("50")> _
        Public Property Volume() As Integer
            Get
                Return CType(Me("Volume"), Integer)
            End Get
            Set(value As Integer)
                Me("Volume") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://localhost/")> _
        Public ReadOnly Property WebSite() As String
            Get
                Return CType(Me("WebSite"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("author@localhost")> _
        Public ReadOnly Property Email() As String
            Get
                Return CType(Me("Email"), String)
            End Get
        End Property
    End Class
End Namespace
