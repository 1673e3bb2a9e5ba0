Namespace My
    ' The user settings ReadOptions reads when it is not told to use the registry.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property InternetExplorer() As String
            Get
                Return CType(Me("InternetExplorer"), String)
            End Get
            Set(ByVal value As String)
                Me("InternetExplorer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Firefox() As String
            Get
                Return CType(Me("Firefox"), String)
            End Get
            Set(ByVal value As String)
                Me("Firefox") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Mozilla() As String
            Get
                Return CType(Me("Mozilla"), String)
            End Get
            Set(ByVal value As String)
                Me("Mozilla") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Opera() As String
            Get
                Return CType(Me("Opera"), String)
            End Get
            Set(ByVal value As String)
                Me("Opera") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property OtherBrowser() As String
            Get
                Return CType(Me("OtherBrowser"), String)
            End Get
            Set(ByVal value As String)
                Me("OtherBrowser") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property Transparency() As Double
            Get
                Return CType(Me("Transparency"), Double)
            End Get
            Set(ByVal value As Double)
                Me("Transparency") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property MinToTray() As Boolean
            Get
                Return CType(Me("MinToTray"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MinToTray") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TopMost() As Boolean
            Get
                Return CType(Me("TopMost"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("TopMost") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property LogScans() As Boolean
            Get
                Return CType(Me("LogScans"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("LogScans") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property FontBold() As Boolean
            Get
                Return CType(Me("FontBold"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("FontBold") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property CSSBinaryData() As String
            Get
                Return CType(Me("CSSBinaryData"), String)
            End Get
            Set(ByVal value As String)
                Me("CSSBinaryData") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property LargeFonts() As Boolean
            Get
                Return CType(Me("LargeFonts"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("LargeFonts") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("White")> _
        Public Property QSForeColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("QSForeColor"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("QSForeColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("DarkGray")> _
        Public Property QSBackColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("QSBackColor"), Global.System.Drawing.Color)
            End Get
            Set(ByVal value As Global.System.Drawing.Color)
                Me("QSBackColor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("none")> _
        Public Property Language() As String
            Get
                Return CType(Me("Language"), String)
            End Get
            Set(ByVal value As String)
                Me("Language") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ShowToolbar() As Boolean
            Get
                Return CType(Me("ShowToolbar"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ShowToolbar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property ToolbarLeft() As Integer
            Get
                Return CType(Me("ToolbarLeft"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ToolbarLeft") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property ToolbarTop() As Integer
            Get
                Return CType(Me("ToolbarTop"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ToolbarTop") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("150")> _
        Public Property CWidth() As Integer
            Get
                Return CType(Me("CWidth"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("200")> _
        Public Property CHeight() As Integer
            Get
                Return CType(Me("CHeight"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("CHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("200")> _
        Public Property BHeight() As Integer
            Get
                Return CType(Me("BHeight"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("BHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("415")> _
        Public Property SearchWindowHeight() As Integer
            Get
                Return CType(Me("SearchWindowHeight"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("SearchWindowHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("446")> _
        Public Property SearchWindowWidth() As Integer
            Get
                Return CType(Me("SearchWindowWidth"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("SearchWindowWidth") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
