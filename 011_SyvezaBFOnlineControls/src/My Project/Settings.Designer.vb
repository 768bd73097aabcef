Option Strict On
Option Explicit On

Namespace My
    ''' <summary>
    ''' The user settings of Settings.settings: where the Match window was last shown.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared ReadOnly defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property MatchViewIsMaximized() As Boolean
            Get
                Return CType(Me("MatchViewIsMaximized"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MatchViewIsMaximized") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property MatchViewLastLocationX() As Integer
            Get
                Return CType(Me("MatchViewLastLocationX"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MatchViewLastLocationX") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property MatchViewLastLocationY() As Integer
            Get
                Return CType(Me("MatchViewLastLocationY"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MatchViewLastLocationY") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property MatchViewLastSizeWidth() As Integer
            Get
                Return CType(Me("MatchViewLastSizeWidth"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MatchViewLastSizeWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property MatchViewLastSizeHeight() As Integer
            Get
                Return CType(Me("MatchViewLastSizeHeight"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MatchViewLastSizeHeight") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.Syveza.BFOnline.Controls.My.MySettings
            Get
                Return Global.Syveza.BFOnline.Controls.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
