Namespace My

    ''' <summary>
    ''' User settings: the last report folder, the user name on reports, the skin, the restored
    ''' combo indexes and the default Z method.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean
        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
#If _MyType = "WindowsForms" Then
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ReportsPath() As String
            Get
                Return CType(Me("ReportsPath"), String)
            End Get
            Set(value As String)
                Me("ReportsPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property UserName() As String
            Get
                Return CType(Me("UserName"), String)
            End Get
            Set(value As String)
                Me("UserName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Office 2016 Colorful")>
        Public Property ActiveSkin() As String
            Get
                Return CType(Me("ActiveSkin"), String)
            End Get
            Set(value As String)
                Me("ActiveSkin") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property FluidMedium() As Integer
            Get
                Return CType(Me("FluidMedium"), Integer)
            End Get
            Set(value As Integer)
                Me("FluidMedium") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("9")>
        Public Property FlowUnit() As Integer
            Get
                Return CType(Me("FlowUnit"), Integer)
            End Get
            Set(value As Integer)
                Me("FlowUnit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property ViscosityUnit() As Integer
            Get
                Return CType(Me("ViscosityUnit"), Integer)
            End Get
            Set(value As Integer)
                Me("ViscosityUnit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property TemperatureUnit() As Integer
            Get
                Return CType(Me("TemperatureUnit"), Integer)
            End Get
            Set(value As Integer)
                Me("TemperatureUnit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property DensityUnit() As Integer
            Get
                Return CType(Me("DensityUnit"), Integer)
            End Get
            Set(value As Integer)
                Me("DensityUnit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property DPUnit() As Integer
            Get
                Return CType(Me("DPUnit"), Integer)
            End Get
            Set(value As Integer)
                Me("DPUnit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property PressureUnit() As Integer
            Get
                Return CType(Me("PressureUnit"), Integer)
            End Get
            Set(value As Integer)
                Me("PressureUnit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property ZcalcType() As Integer
            Get
                Return CType(Me("ZcalcType"), Integer)
            End Get
            Set(value As Integer)
                Me("ZcalcType") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.RenteRen.My.MySettings
            Get
                Return Global.RenteRen.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
