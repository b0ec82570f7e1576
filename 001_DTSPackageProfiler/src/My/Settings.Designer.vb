Namespace My

    ''' <summary>
    ''' The program's user settings (app.config, userSettings). They are saved when the application shuts down.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)
        Private Shared addedHandler As Boolean

        Private Shared Sub AutoSaveSettings(ByVal sender As Object, ByVal e As EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                    addedHandler = True
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Currancy() As String
            Get
                Return CType(Me("Currancy"), String)
            End Get
            Set(ByVal value As String)
                Me("Currancy") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SelectedLocations() As String
            Get
                Return CType(Me("SelectedLocations"), String)
            End Get
            Set(ByVal value As String)
                Me("SelectedLocations") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property CallUpgrade() As Boolean
            Get
                Return CType(Me("CallUpgrade"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("CallUpgrade") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property WinAuth() As Boolean
            Get
                Return CType(Me("WinAuth"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("WinAuth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property AutoCompleteServerList() As String
            Get
                Return CType(Me("AutoCompleteServerList"), String)
            End Get
            Set(ByVal value As String)
                Me("AutoCompleteServerList") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SqlSelected() As Boolean
            Get
                Return CType(Me("SqlSelected"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SqlSelected") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LastPackageSelectionFromFile() As String
            Get
                Return CType(Me("LastPackageSelectionFromFile"), String)
            End Get
            Set(ByVal value As String)
                Me("LastPackageSelectionFromFile") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LastPackageSelectionFromSql() As String
            Get
                Return CType(Me("LastPackageSelectionFromSql"), String)
            End Get
            Set(ByVal value As String)
                Me("LastPackageSelectionFromSql") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property FilePath() As String
            Get
                Return CType(Me("FilePath"), String)
            End Get
            Set(ByVal value As String)
                Me("FilePath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Password() As String
            Get
                Return CType(Me("Password"), String)
            End Get
            Set(ByVal value As String)
                Me("Password") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property UserName() As String
            Get
                Return CType(Me("UserName"), String)
            End Get
            Set(ByVal value As String)
                Me("UserName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Server() As String
            Get
                Return CType(Me("Server"), String)
            End Get
            Set(ByVal value As String)
                Me("Server") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.DTSPackageProfiler.My.MySettings
            Get
                Return Global.DTSPackageProfiler.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
