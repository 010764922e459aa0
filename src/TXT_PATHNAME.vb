'''<summary>フォルダパス名入力テキストボックス</summary>
''' <remarks>参照ボタン、フォルダのドラッグ＆ドロップで指定する</remarks>
Public Class TXT_PATHNAME
    Inherits TextBox

    ''' <summary>
    ''' One ToolTip per text box, reused by every GP_SetToolTip call.
    ''' </summary>
    Private g_objToolTip As New ToolTip                                 'ツールチップ
    Private g_strDefaultToolTipText As String = String.Empty           'パス未指定時のツールチップ

    '''<summary>項目名(メッセージ用)</summary>
    Public Property Title As String = String.Empty
    '''<summary>ウィンドウ名(ドロップ後にアクティブにするウィンドウ)</summary>
    Public Property WindowName As String = String.Empty

    '''<summary>フォルダパス名</summary>
    Public Property PathName As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            ' Only this setter and DefaultToolTipText's refresh the tooltip; text typed into the
            ' box changes PathName, which reads Text, but leaves the old tooltip.
            Me.Text = value
            GP_SetToolTip()
        End Set
    End Property
    '''<summary>パス未指定時のツールチップ</summary>
    Public Property DefaultToolTipText As String
        Get
            Return g_strDefaultToolTipText
        End Get
        Set(ByVal value As String)
            g_strDefaultToolTipText = value
            GP_SetToolTip()
        End Set
    End Property
    '''<summary>エラーメッセージ</summary>
    ''' <returns>存在するフォルダなら空文字列</returns>
    Public ReadOnly Property ErrMSG As String
        Get
            ' Checked in order, empty first and then missing folder; an existing folder is the
            ' only case that gives an empty string.
            If PathName.Length = 0 Then
                Return "「" & Title & "」が指定されていません。"
            ElseIf IO.Directory.Exists(PathName) = False Then
                Return "「" & Title & "」のフォルダが存在しません。"
            End If
            Return String.Empty
        End Get
    End Property

    '''<summary>フォルダの参照ダイアログを表示</summary>
    ''' <remarks>選択されたフォルダをパス名にする</remarks>
    Public Sub ShowFolderBrowserDialog()
        Using dlgFolder As New FolderBrowserDialog
            dlgFolder.Description = "「" & Title & "」を選択して下さい。"
            ' Seeding SelectedPath opens the dialog at the current folder; on Cancel PathName is
            ' left unchanged.
            dlgFolder.SelectedPath = PathName
            If dlgFolder.ShowDialog(Me.FindForm()) = DialogResult.OK Then
                PathName = dlgFolder.SelectedPath
            End If
        End Using
    End Sub

    '''<summary>ツールチップ設定(パス名、未指定なら既定のテキスト)</summary>
    Private Sub GP_SetToolTip()
        ' An empty path shows the default text instead of the path.
        g_objToolTip.SetToolTip(Me, If(PathName.Length = 0, g_strDefaultToolTipText, PathName))
    End Sub
    '''<summary>ドラッグエンターイベント処理</summary>
    Private Sub TXT_PATHNAME_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            ' The Copy effect is offered for any file drop, including plain files or several
            ' items; filtering happens only on drop.
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    '''<summary>ドラッグドロップイベント処理(フォルダ１つのみ)</summary>
    Private Sub TXT_PATHNAME_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) = False Then Return
        Dim tblData() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        ' Only a single existing folder is accepted; files or multiple items are ignored, yet the
        ' window activation below still runs.
        If tblData.Length = 1 AndAlso IO.Directory.Exists(tblData(0)) = True Then
            PathName = tblData(0)                                       'フォルダ名をセット
        End If
        Try
            ' AppActivate looks up a window by its title and throws when none matches, which the
            ' empty Catch absorbs.
            AppActivate(WindowName)                                     'ウィンドウをアクティブにする
        Catch ex As Exception
            '指定のウィンドウが無ければアクティブにしない
        End Try
    End Sub
End Class
