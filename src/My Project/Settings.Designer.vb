Option Strict On
Option Explicit On

Namespace My

    ' User-scoped settings; the defaults live in the attributes only.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared addedHandler As Boolean

        ' The application framework saves the settings at shutdown only through this handler.
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then My.Settings.Save()
        End Sub

        ' Mono saves a setting that still holds its default as an empty value, which replaces a
        ' text default at the next start; setting each one to its own value keeps it.
        Public Overrides Sub Save()
            For Each setting As Global.System.Configuration.SettingsProperty In Properties
                Me(setting.Name) = Me(setting.Name)
            Next
            MyBase.Save()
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

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Top() As Integer
            Get
                Return CType(Me("Top"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Top") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Left() As Integer
            Get
                Return CType(Me("Left"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Left") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Height() As Integer
            Get
                Return CType(Me("Height"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Height") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Width() As Integer
            Get
                Return CType(Me("Width"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Width") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>
        Public Property WindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("WindowState"), Global.System.Windows.Forms.FormWindowState)
            End Get
            Set(ByVal value As Global.System.Windows.Forms.FormWindowState)
                Me("WindowState") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property MenuBar() As Boolean
            Get
                Return CType(Me("MenuBar"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MenuBar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("COM1")>
        Public Property CommPort() As String
            Get
                Return CType(Me("CommPort"), String)
            End Get
            Set(ByVal value As String)
                Me("CommPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Restricted_access_tags() As String
            Get
                Return CType(Me("Restricted_access_tags"), String)
            End Get
            Set(ByVal value As String)
                Me("Restricted_access_tags") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property Accel_Correction_Enable() As Boolean
            Get
                Return CType(Me("Accel_Correction_Enable"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("Accel_Correction_Enable") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("3")>
        Public Property TerminationPercentage() As Integer
            Get
                Return CType(Me("TerminationPercentage"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("TerminationPercentage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Tag_Number_Allocation.csv")>
        Public Property TagIDPath() As String
            Get
                Return CType(Me("TagIDPath"), String)
            End Get
            Set(ByVal value As String)
                Me("TagIDPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LastFolder() As String
            Get
                Return CType(Me("LastFolder"), String)
            End Get
            Set(ByVal value As String)
                Me("LastFolder") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.G5_Host.My.MySettings
            Get
                Return Global.G5_Host.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
