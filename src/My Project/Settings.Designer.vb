Namespace My

    ' The user's settings, kept from one run to the next (My Project/Settings.settings).
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SavedPath_() As String
            Get
                Return CType(Me("SavedPath_"), String)
            End Get
            Set(ByVal value As String)
                Me("SavedPath_") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ImageFormatType_() As String
            Get
                Return CType(Me("ImageFormatType_"), String)
            End Get
            Set(ByVal value As String)
                Me("ImageFormatType_") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("10")> _
        Public Property PlaybackFPS_() As Decimal
            Get
                Return CType(Me("PlaybackFPS_"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("PlaybackFPS_") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("10")> _
        Public Property CreateFPS_() As Decimal
            Get
                Return CType(Me("CreateFPS_"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("CreateFPS_") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property MovieFormatComboBox_() As String
            Get
                Return CType(Me("MovieFormatComboBox_"), String)
            End Get
            Set(ByVal value As String)
                Me("MovieFormatComboBox_") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("100")> _
        Public Property SensitivityTrackbar_() As Integer
            Get
                Return CType(Me("SensitivityTrackbar_"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("SensitivityTrackbar_") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.SkyEyeViewer.My.MySettings
            Get
                Return Global.SkyEyeViewer.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
