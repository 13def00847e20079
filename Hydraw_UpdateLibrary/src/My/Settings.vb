' Exposes the dialog's settings through one shared, synchronized instance, which callers reach as
' My.Settings through the module at the end. The user-scoped flag can be read and written. The
' address and account values are application-scoped and read-only here, so they come from
' configuration or from their default attributes.
Option Strict On
Option Explicit On

Namespace My

    ''' <summary>The dialog's settings: the symbol type last chosen, and the address of the symbol data service and the account it is called with.</summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the instance so that reads and writes from more than one thread are
        ''' serialized.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property UpdateVisioSymbols() As Boolean
            Get
                ' The indexer returns Object, so CType converts the value; with no saved user
                ' value, the False default applies.
                Return CType(Me("UpdateVisioSymbols"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                ' Setting the value changes it only in memory; it is kept across runs only after
                ' Save is called.
                Me("UpdateVisioSymbols") = value
            End Set
        End Property

        ''' <summary>
        ''' GetConfiguredClient reads this value each time it builds a client's endpoint.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8733/HyDrawDataService")>
        Public ReadOnly Property HyDrawDataServiceAddress() As String
            Get
                Return CType(Me("HyDrawDataServiceAddress"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("HyDrawUser")>
        Public ReadOnly Property ServiceUserName() As String
            Get
                Return CType(Me("ServiceUserName"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("YOUR_SERVICE_PASSWORD")>
        Public ReadOnly Property ServicePassword() As String
            Get
                Return CType(Me("ServicePassword"), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' HideModuleName lets callers write My.Settings without naming the module.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.Hydraw_UpdateLibrary.My.MySettings
            Get
                Return Global.Hydraw_UpdateLibrary.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
