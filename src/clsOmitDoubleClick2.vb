'''<summary>二重クリック対応</summary>
''' <remarks>
''' ・直前のクリックからダブルクリック時間内のクリックを無視する
''' ・ウィンドウ起動時(アイコンのダブルクリックの２回目)のクリックを無視する
''' </remarks>
Friend Class clsOmitDoubleClick2
    Private g_blnStartup As Boolean                                     '起動時のクリックを無視する
    Private g_dtmShown As Date                                          'フォーム表示完了時刻
    ''' <summary>
    ''' Date.MinValue makes the first click after Shown pass the last-click test.
    ''' </summary>
    Private g_dtmLastClick As Date = Date.MinValue                      '直前に受け付けたクリックの時刻
    Private g_blnShown As Boolean = False                               'フォーム表示完了フラグ

    '''<summary>ウィンドウ起動時のボタンダブルクリック抑制を解除</summary>
    Friend Property OmitDoubleClick As Boolean = False

    '''<summary>コンストラクタ</summary>
    ''' <param name="objForm">対象フォーム</param>
    ''' <param name="blnStartup">True: 起動時のクリックを無視する</param>
    ''' <param name="blnEnabled">(OUT)True: 二重クリック対応可能</param>
    ''' <remarks></remarks>
    Friend Sub New(ByVal objForm As Form, ByVal blnStartup As Boolean, ByRef blnEnabled As Boolean)
        g_blnStartup = blnStartup
        ' Only reports whether a form was supplied; the form itself is not stored or used.
        blnEnabled = (objForm IsNot Nothing)
    End Sub

    '''<summary>フォーム表示完了(初期設定終了)</summary>
    Friend Property Shown As Boolean
        Get
            Return g_blnShown
        End Get
        Set(ByVal value As Boolean)
            g_blnShown = value
            ' The time is taken on every set, True or False, and starts the startup window
            ' measured in CheckDoubleClick.
            g_dtmShown = Now
        End Set
    End Property

    '''<summary>二重クリックか判定</summary>
    ''' <param name="blnCancel">True: キャンセルボタン(起動時も受け付ける)</param>
    ''' <returns>True: 無視するクリック, False: 処理するクリック</returns>
    ''' <remarks></remarks>
    Friend Function CheckDoubleClick(ByVal blnCancel As Boolean) As Boolean
        Dim dtmNow As Date = Now                                        '現在時刻
        Dim intDoubleClickTime As Integer = SystemInformation.DoubleClickTime
        ' Every click is ignored until Shown is True. After that, non-cancel clicks within the
        ' system double-click time of Shown are ignored while startup suppression is on and
        ' OmitDoubleClick is False.
        If g_blnShown = False Then Return True
        '-------------------------------------------------------
        '   ウィンドウ起動直後のクリック
        '-------------------------------------------------------
        If g_blnStartup AndAlso OmitDoubleClick = False AndAlso blnCancel = False AndAlso
           (dtmNow - g_dtmShown).TotalMilliseconds < intDoubleClickTime Then Return True
        '-------------------------------------------------------
        '   直前のクリックからダブルクリック時間内
        '-------------------------------------------------------
        If (dtmNow - g_dtmLastClick).TotalMilliseconds < intDoubleClickTime Then Return True
        ' Only accepted clicks record their time, so ignored clicks don't extend the window: with
        ' a 500 ms double-click time, clicks at 0, 300 and 600 ms give accepted, ignored,
        ' accepted.
        g_dtmLastClick = dtmNow
        Return False
    End Function
End Class
