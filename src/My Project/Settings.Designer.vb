Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("UTF8")>  _
        Public Property Encoding() As String
            Get
                Return CType(Me("Encoding"),String)
            End Get
            Set
                Me("Encoding") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property UseVposSeparation() As Boolean
            Get
                Return CType(Me("UseVposSeparation"),Boolean)
            End Get
            Set
                Me("UseVposSeparation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShowDetailsInHtmlView() As Boolean
            Get
                Return CType(Me("ShowDetailsInHtmlView"),Boolean)
            End Get
            Set
                Me("ShowDetailsInHtmlView") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property KeepDisconnectedClients() As Boolean
            Get
                Return CType(Me("KeepDisconnectedClients"),Boolean)
            End Get
            Set
                Me("KeepDisconnectedClients") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowConnectedClients() As Boolean
            Get
                Return CType(Me("ShowConnectedClients"),Boolean)
            End Get
            Set
                Me("ShowConnectedClients") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("9998")>  _
        Public Property TcpPortNo() As Integer
            Get
                Return CType(Me("TcpPortNo"),Integer)
            End Get
            Set
                Me("TcpPortNo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property UpgradeRequired() As Boolean
            Get
                Return CType(Me("UpgradeRequired"),Boolean)
            End Get
            Set
                Me("UpgradeRequired") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AppFirstStart() As Boolean
            Get
                Return CType(Me("AppFirstStart"),Boolean)
            End Get
            Set
                Me("AppFirstStart") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FrmShowTextFirstStart() As Boolean
            Get
                Return CType(Me("FrmShowTextFirstStart"),Boolean)
            End Get
            Set
                Me("FrmShowTextFirstStart") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FrmFindInAllTablesFirstStart() As Boolean
            Get
                Return CType(Me("FrmFindInAllTablesFirstStart"),Boolean)
            End Get
            Set
                Me("FrmFindInAllTablesFirstStart") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FrmMainLeft() As Integer
            Get
                Return CType(Me("FrmMainLeft"),Integer)
            End Get
            Set
                Me("FrmMainLeft") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FrmMainTop() As Integer
            Get
                Return CType(Me("FrmMainTop"),Integer)
            End Get
            Set
                Me("FrmMainTop") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("868")>  _
        Public Property FrmMainWidth() As Integer
            Get
                Return CType(Me("FrmMainWidth"),Integer)
            End Get
            Set
                Me("FrmMainWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("508")>  _
        Public Property FrmMainHeight() As Integer
            Get
                Return CType(Me("FrmMainHeight"),Integer)
            End Get
            Set
                Me("FrmMainHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FrmMainMaximized() As Boolean
            Get
                Return CType(Me("FrmMainMaximized"),Boolean)
            End Get
            Set
                Me("FrmMainMaximized") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FrmShowTextLeft() As Integer
            Get
                Return CType(Me("FrmShowTextLeft"),Integer)
            End Get
            Set
                Me("FrmShowTextLeft") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FrmShowTextTop() As Integer
            Get
                Return CType(Me("FrmShowTextTop"),Integer)
            End Get
            Set
                Me("FrmShowTextTop") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("663")>  _
        Public Property FrmShowTextWidth() As Integer
            Get
                Return CType(Me("FrmShowTextWidth"),Integer)
            End Get
            Set
                Me("FrmShowTextWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("420")>  _
        Public Property FrmShowTextHeight() As Integer
            Get
                Return CType(Me("FrmShowTextHeight"),Integer)
            End Get
            Set
                Me("FrmShowTextHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FrmShowTextMaximized() As Boolean
            Get
                Return CType(Me("FrmShowTextMaximized"),Boolean)
            End Get
            Set
                Me("FrmShowTextMaximized") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FrmFindInAllTablesLeft() As Integer
            Get
                Return CType(Me("FrmFindInAllTablesLeft"),Integer)
            End Get
            Set
                Me("FrmFindInAllTablesLeft") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FrmFindInAllTablesTop() As Integer
            Get
                Return CType(Me("FrmFindInAllTablesTop"),Integer)
            End Get
            Set
                Me("FrmFindInAllTablesTop") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("654")>  _
        Public Property FrmFindInAllTablesWidth() As Integer
            Get
                Return CType(Me("FrmFindInAllTablesWidth"),Integer)
            End Get
            Set
                Me("FrmFindInAllTablesWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("358")>  _
        Public Property FrmFindInAllTablesHeight() As Integer
            Get
                Return CType(Me("FrmFindInAllTablesHeight"),Integer)
            End Get
            Set
                Me("FrmFindInAllTablesHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FrmFindInAllTablesMaximized() As Boolean
            Get
                Return CType(Me("FrmFindInAllTablesMaximized"),Boolean)
            End Get
            Set
                Me("FrmFindInAllTablesMaximized") = value
            End Set
        End Property

        'Mono writes a setting that was never assigned as an empty value; assigning each its own
        'value makes every setting be written as it is.
        Private Sub MySettings_SettingsSaving(sender As Object, e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each value As Global.System.Configuration.SettingsPropertyValue In Me.PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
        End Sub
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.TCP_Logger.My.MySettings
            Get
                Return Global.TCP_Logger.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
