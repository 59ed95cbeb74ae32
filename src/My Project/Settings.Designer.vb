Option Strict On
Option Explicit On

Namespace My

    'EEPROM 書込み速度（EEP書込み設定）。ユーザーごとに保存される。
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property EEP低速() As Boolean
            Get
                Return CType(Me("EEP低速"), Boolean)
            End Get
            Set
                Me("EEP低速") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property EEP中速() As Boolean
            Get
                Return CType(Me("EEP中速"), Boolean)
            End Get
            Set
                Me("EEP中速") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property EEP高速() As Boolean
            Get
                Return CType(Me("EEP高速"), Boolean)
            End Get
            Set
                Me("EEP高速") = Value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.WS吸い出し2_PIC32.My.MySettings
            Get
                Return Global.WS吸い出し2_PIC32.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
