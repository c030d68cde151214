''-----------------------------------------------------------
'' 設定: My.Settings（frmMain の Load で読み込み、FormClosing で書き込む。終了時に保存）
''-----------------------------------------------------------

Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Synchronized(New MySettings), MySettings)
        Private Shared blnAddedHandler As Boolean

        '終了時に保存
        Private Shared Sub AutoSaveSettings(ByVal sender As Object, ByVal e As EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not blnAddedHandler Then
                    AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                    blnAddedHandler = True
                End If
                Return defaultInstance
            End Get
        End Property

        '終了時に設定を保存
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")> _
        Public Property blnSaveSettings() As Boolean
            Get
                Return CType(Me("blnSaveSettings"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("blnSaveSettings") = value
            End Set
        End Property

        '目盛の種類（mivarexlib._ScaleType: 1 = linear）
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("1")> _
        Public Property intScaleType() As Integer
            Get
                Return CType(Me("intScaleType"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("intScaleType") = value
            End Set
        End Property

        '上下反転
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False")> _
        Public Property blnUDReverse() As Boolean
            Get
                Return CType(Me("blnUDReverse"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("blnUDReverse") = value
            End Set
        End Property

        'リストに背景色を設定
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")> _
        Public Property blnLstvBackColor() As Boolean
            Get
                Return CType(Me("blnLstvBackColor"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("blnLstvBackColor") = value
            End Set
        End Property

        '自動保存
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")> _
        Public Property blnSaveAuto() As Boolean
            Get
                Return CType(Me("blnSaveAuto"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("blnSaveAuto") = value
            End Set
        End Property

        '自動保存の間隔（分）
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("10")> _
        Public Property intAutoSaveInterval() As Integer
            Get
                Return CType(Me("intAutoSaveInterval"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("intAutoSaveInterval") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ColorMapEditor.My.MySettings
            Get
                Return Global.ColorMapEditor.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
