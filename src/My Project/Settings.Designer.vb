Namespace My

    '***************************************************************
    '   ユーザー設定(My.Settings)
    '***************************************************************
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)
        Private Shared addedHandler As Boolean                              '終了時保存ハンドラ登録済みフラグ
        Private Shared addedHandlerLockObject As New Object

        '''<summary>アプリケーション終了時に設定を保存</summary>
        ''' <remarks></remarks>
        Private Shared Sub AutoSaveSettings(sender As Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                defaultInstance.Save()
            End If
        End Sub

        '''<summary>既定のインスタンス</summary>
        ''' <remarks>初回参照時に終了時保存ハンドラを登録する</remarks>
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

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property UpgradeRequired() As Boolean
            Get
                Return CType(Me("UpgradeRequired"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UpgradeRequired") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()>
        Public Property Title() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("Title"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
                Me("Title") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()>
        Public Property RootPath() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("RootPath"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
                Me("RootPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()>
        Public Property Extentions() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("Extentions"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
                Me("Extentions") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property UCase() As Boolean
            Get
                Return CType(Me("UCase"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UCase") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property Regex() As Boolean
            Get
                Return CType(Me("Regex"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("Regex") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property PrevNext() As Boolean
            Get
                Return CType(Me("PrevNext"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("PrevNext") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property CellWordWrap() As Boolean
            Get
                Return CType(Me("CellWordWrap"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("CellWordWrap") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property NewLine() As Integer
            Get
                Return CType(Me("NewLine"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("NewLine") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>
        Public Property FormLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("FormLocation"), Global.System.Drawing.Point)
            End Get
            Set(ByVal value As Global.System.Drawing.Point)
                Me("FormLocation") = value
            End Set
        End Property
    End Class

End Namespace
