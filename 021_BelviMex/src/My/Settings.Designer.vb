Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The user settings of this assembly: the last employee who signed in through ConnectDialog.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LastEmployeeName() As String
            Get
                Return CType(Me("LastEmployeeName"), String)
            End Get
            Set(ByVal value As String)
                Me("LastEmployeeName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property LastEmployeeID() As Integer
            Get
                Return CType(Me("LastEmployeeID"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LastEmployeeID") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.BelviMex.My.MySettings
            Get
                Return Global.BelviMex.My.MySettings.Default
            End Get
        End Property
    End Module

End Namespace
