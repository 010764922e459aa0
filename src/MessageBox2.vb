'''<summary>メッセージボックス</summary>
''' <remarks></remarks>
Friend NotInheritable Class MessageBox2
    '''<summary>メッセージボックスを表示</summary>
    ''' <param name="objOwner">オーナーフォーム</param>
    ''' <param name="strText">メッセージ</param>
    ''' <param name="strCaption">見出し</param>
    ''' <param name="intButtons">ボタン</param>
    ''' <param name="intIcon">アイコン</param>
    ''' <param name="intDefaultButton">既定のボタン</param>
    ''' <returns>押されたボタン</returns>
    ''' <remarks></remarks>
    Friend Shared Function DialogShow(ByVal objOwner As IWin32Window, ByVal strText As String,
                                      ByVal strCaption As String, ByVal intButtons As MessageBoxButtons,
                                      ByVal intIcon As MessageBoxIcon,
                                      ByVal intDefaultButton As MessageBoxDefaultButton) As DialogResult
        ' A plain pass-through; the result is whatever MessageBox.Show returns.
        Return MessageBox.Show(objOwner, strText, strCaption, intButtons, intIcon, intDefaultButton)
    End Function
    '''<summary>指定秒数後に自動的に閉じるメッセージボックスを表示</summary>
    ''' <param name="objOwner">オーナーフォーム</param>
    ''' <param name="strText">メッセージ</param>
    ''' <param name="intSeconds">表示秒数</param>
    ''' <param name="strCaption">見出し</param>
    ''' <param name="intButtons">ボタン</param>
    ''' <param name="intIcon">アイコン</param>
    ''' <param name="intDefaultButton">既定のボタン</param>
    ''' <returns>押されたボタン</returns>
    ''' <remarks>表示前に無かったフォームをタイマーで閉じる</remarks>
    Friend Shared Function DialogShowTm(ByVal objOwner As IWin32Window, ByVal strText As String,
                                        ByVal intSeconds As Integer, ByVal strCaption As String,
                                        ByVal intButtons As MessageBoxButtons, ByVal intIcon As MessageBoxIcon,
                                        ByVal intDefaultButton As MessageBoxDefaultButton) As DialogResult
        ' Snapshot of the forms open before anything is shown; when the timer fires, any form not
        ' in this list is treated as opened afterwards and is closed.
        Dim lstForms As New List(Of Form)(Application.OpenForms.Cast(Of Form)())    '表示前のフォーム
        ' Interval is in milliseconds, so 5 seconds becomes 5000; the Windows Forms timer rejects
        ' an interval below 1, so intSeconds must be positive.
        Using tmrClose As New Timer With {.Interval = intSeconds * 1000}
            ' The handler runs on the UI thread because the modal loop inside MessageBox.Show
            ' keeps pumping messages, so it can fire while Show is still blocking.
            AddHandler tmrClose.Tick,
                Sub()
                    ' Stopping first makes the close attempt happen once only.
                    tmrClose.Stop()
                    ' ToArray copies the collection because closing a form removes it from
                    ' Application.OpenForms during the loop.
                    For Each frmWork As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                        If lstForms.Contains(frmWork) = False Then frmWork.Close()  'メッセージボックスを閉じる
                    Next
                End Sub
            tmrClose.Start()
            ' The Using block disposes the timer as soon as Show returns, so a box closed early by
            ' the user leaves no pending tick.
            Return MessageBox.Show(objOwner, strText, strCaption, intButtons, intIcon, intDefaultButton)
        End Using
    End Function
End Class
