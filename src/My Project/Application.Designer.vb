Namespace My

    '***************************************************************
    '   アプリケーション(My.Application)
    '***************************************************************
    Partial Friend Class MyApplication

        '''<summary>コンストラクタ</summary>
        ''' <remarks>終了時にユーザー設定を保存する</remarks>
        <Global.System.Diagnostics.DebuggerStepThrough()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        '''<summary>メインフォーム生成</summary>
        ''' <remarks></remarks>
        <Global.System.Diagnostics.DebuggerStepThrough()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.TextSearchKeywords1.frmTextSearchKeywords1
        End Sub

        '''<summary>ターゲットフォーム(プレファレンス用)</summary>
        ''' <remarks>現在操作中のフォーム</remarks>
        Public Property TargetForm As Global.System.Windows.Forms.Form

    End Class

End Namespace
