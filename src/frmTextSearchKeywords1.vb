''' <summary>
''' Gathers a search title, a root folder, file extensions and a list of keywords, checks them, and
''' hands them to a dlgTextSearchKeywords1Bt dialog that runs the search while Excel is in use.
''' Saved title, root and extension triples live in g_tblSystem: Form_Load reads them from parallel
''' My.Settings string collections, GP_ShowCombo lists them, a successful run or the delete menu
''' changes them, and Form_FormClosed writes them back only when g_swUpdate is set. Form_Shown
''' checks for Excel, clears the form, fills the combo and then tells the double-click guard that
''' setup is done. Each button and menu handler first asks that guard whether to act.
''' </summary>
Public Class frmTextSearchKeywords1
    '***************************************************************
    '   定数・変数定義
    '***************************************************************

    Private g_objOmitDoubleClick As clsOmitDoubleClick2                 '二重クリック対応オブジェクト
    ''' <summary>
    ''' Every button and menu click handler returns without doing anything while this is False. It
    ''' starts False and is passed to the clsOmitDoubleClick2 constructor in New.
    ''' </summary>
    Private g_blnEnabledODC As Boolean = False                          '二重クリック対応オブジェクト使用可能フラグ

    '   検索対象システムタイトル関連
    Private g_swUpdate As Boolean = False                               '更新フラグ
    ''' <summary>
    ''' One saved search target. Its three fields are stored in three parallel settings collections,
    ''' where position i of each collection forms entry i. Extentions holds the trimmed
    ''' comma-separated text from TXT_EXT, not the split list.
    ''' </summary>
    Private Structure g_typSystem                                       '検索対象システムタイトルテーブル構造体
        Dim Title As String                                             '　タイトル
        Dim RootPath As String                                          '　ルートパス
        Dim Extentions As String                                        '　拡張子リスト
    End Structure
    ''' <summary>
    ''' Kept in step with CBO_SYSTEM_TITLE.Items, because GP_ShowCombo fills the combo from this
    ''' array in order, so a combo index addresses the same entry here. An empty table is an array
    ''' with upper bound -1, which lets GetUpperBound(0) be called anywhere.
    ''' </summary>
    Private g_tblSystem() As g_typSystem                                '検索対象システムタイトルテーブル

    '***************************************************************
    '   コンストラクタ
    '***************************************************************
    '''<summary>コンストラクタ</summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' The rest of the setup runs only when DesignMode reports False.
        If Not Me.DesignMode Then
            Dim intWidth As Integer                                             'キーワード列幅

            '-------------------------------------------------------
            '   二重クリック対応オブジェクト生成
            '-------------------------------------------------------
            g_objOmitDoubleClick = New clsOmitDoubleClick2(Me, True, g_blnEnabledODC)

            '-------------------------------------------------------
            '   検索キーワード(DataGridView)初期設定
            '-------------------------------------------------------
            With DGV_KEYWORDS                                                   'DataGridViewオブジェクト
                ' The keyword grid is one headerless, unsortable column whose cells enter edit
                ' mode as soon as they are selected, and whose rows and columns cannot be resized
                ' by the user.
                .AutoSize = False
                .AllowUserToResizeColumns = False
                .AllowUserToResizeRows = False
                .EnableHeadersVisualStyles = False
                .RowHeadersVisible = False
                .ColumnHeadersVisible = False
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .ColumnCount = 1
                .DefaultCellStyle.ForeColor = Color.Black
                .DefaultCellStyle.BackColor = Color.White
                .EditMode = DataGridViewEditMode.EditOnEnter
                ' The column width is the grid width minus VerticalScrollingOffset minus a
                ' 20-pixel margin. For example, a 300-pixel grid with an offset of 0 gives a
                ' 280-pixel column. It is set only here, with AutoSizeMode None.
                intWidth = .Width - .VerticalScrollingOffset - 20               '列幅
                With .Columns(0)                                                'キーワード列
                    .Width = intWidth
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .ToolTipText = "検索キーワードを入力して下さい。"
                End With
            End With

            '-------------------------------------------------------
            '   ルートフォルダ初期設定
            '-------------------------------------------------------
            With CCN_PATHNAME
                .Title = "ルートフォルダ"
                .DefaultToolTipText = "探索を行なう最上位フォルダを指定して下さい。"
                ' WindowName receives the form caption, the same text that AppActivate looks up in
                ' the drop handlers.
                .WindowName = Me.Text
            End With

            ' The table starts empty (upper bound -1), so later GetUpperBound(0) calls are valid
            ' before Form_Load fills it.
            ReDim g_tblSystem(-1)                                               '検索対象システムテーブル初期化
            ' The DPI adjustment runs after the column width has been taken from the grid's
            ' unscaled width.
            GP_AdjustFormSizeByDpi(Me)                                          'DPIに合わせてフォームサイズ調整
        End If
    End Sub

    '***************************************************************
    '   フォームイベント処理
    '***************************************************************
    '''<summary>フォームアクティベイトイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub Form_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        '-------------------------------------------------------
        '   オーナーフォーム設定
        '-------------------------------------------------------
        g_objOwnerForm = Me                                     'オーナーフォーム
    End Sub
    '''<summary>フォームドラッグドロップイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub Form_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop
        Dim tblData() As String         'セットされたデータ
        Dim strData As String           'データ

        '-------------------------------------------------------
        '   FileDrop以外の場合は処理しない
        '-------------------------------------------------------
        If e.Data.GetDataPresent(DataFormats.FileDrop) = False Then Return          'FileDrop以外の場合は処理しない
        ' A FileDrop payload is an array of full paths, one for each dragged item.
        tblData = CType(e.Data.GetData(DataFormats.FileDrop), String())             'データ(ファイル)取り出し
        ' Only a single dropped item is considered. Two or more show a warning and leave the path
        ' field unchanged.
        If tblData.Length > 1 Then
            '---------------------------------------------------
            '   複数のファイルがドラッグされた場合によるエラー
            '---------------------------------------------------
            MessageBox2.DialogShow(Me, "１フォルダのみドラッグして下さい。",
                                    "TextSearchKeywords1", MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        Else
            '---------------------------------------------------
            '   フォルダがドラッグされた場合フォルダ名をセット
            '---------------------------------------------------
            For Each strData In tblData
                ' A dropped file, as opposed to a folder, is ignored without a message, so the
                ' path field only receives a directory that exists at drop time.
                If IO.Directory.Exists(strData) = True Then                         '有効フォルダ？
                    CCN_PATHNAME.PathName = strData                                 '　ディレクトリ名をルートフォルダパス欄にセット
                    Exit For
                End If
            Next
        End If
        ' Copy is set after handling, whatever the outcome of the checks above.
        e.Effect = DragDropEffects.Copy                                             'ドラッグアンドドロップデータ設定
        Try
            ' Brings this window forward by its caption after a drop from another application. Any
            ' exception, such as no window matching Me.Text, is swallowed.
            AppActivate(Me.Text)                                                    '自分のウィンドウをアクティブにする
        Catch ex As Exception

        End Try
    End Sub
    '''<summary>フォームドラッグエンターイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub Form_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        ' Only file drops are accepted. Other formats keep the default effect, so they cannot be
        ' dropped here.
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            e.Effect = DragDropEffects.Copy                                         'ドラッグアンドドロップデータ設定
        End If
    End Sub
    '''<summary>フォームクローズイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub Form_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Assignments go to the shared default settings instance. This handler itself does not
        ' call Save.
        Dim stsMnt As My.MySettings = My.MySettings.Default

        '-------------------------------------------------------
        '   ウィンドウ位置、サイズ情報
        '-------------------------------------------------------
        If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then
            ' The location is not stored while the window is minimized, because a minimized form
            ' reports an off-screen position that would bring the window back out of view next
            ' time.
            stsMnt.FormLocation = Me.Location
        End If

        '-------------------------------------------------------
        '   検索対象システムタイトル情報
        '-------------------------------------------------------
        If (g_swUpdate = True) Then
            Dim i As Integer                                                        'インデックス
            ' All three collections are rebuilt from scratch in table order so they stay parallel.
            ' An empty table leaves three empty collections, which Form_Load reads back as zero
            ' entries.
            stsMnt.Title = New System.Collections.Specialized.StringCollection      '新しくインスタンスを生成
            stsMnt.RootPath = New System.Collections.Specialized.StringCollection   '新しくインスタンスを生成
            stsMnt.Extentions = New System.Collections.Specialized.StringCollection '新しくインスタンスを生成
            For i = 0 To g_tblSystem.GetUpperBound(0)
                stsMnt.Title.Add(g_tblSystem(i).Title)
                stsMnt.RootPath.Add(g_tblSystem(i).RootPath)
                stsMnt.Extentions.Add(g_tblSystem(i).Extentions)
            Next
        End If
        '---------------------------------------------------
        '   その他
        '---------------------------------------------------
        stsMnt.UCase = CHK_CASE.Checked                                             '大文字、小文字の区別
        ' The options are saved on every close, whether or not the title table changed.
        stsMnt.Regex = CHK_REGEX.Checked                                            '正規表現の使用
        stsMnt.PrevNext = CHK_PREV_NEXT.Checked                                     '前後の行を検索対象に追加
        stsMnt.NewLine = CBO_NEWLINE.SelectedIndex                                  '改行コードモード
        stsMnt.CellWordWrap = CHK_WORDWRAP.Checked                                  'セルテキストの折り返し
        ' This only drops the local reference. The values already assigned stay on the settings
        ' object.
        stsMnt = Nothing
    End Sub
    '''<summary>フォームロードイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim intIndex As Integer         'インデックス

        '-----------------------------------------------------------------------
        '   初期化
        '-----------------------------------------------------------------------
        g_objOwnerForm = Me                                                                 'オーナーフォーム
        ' Both globals are pointed at this form here, and again in GP_OK_Click after the search
        ' dialog closes.
        My.Application.TargetForm = Me                                                      'ターゲットフォーム(プレファレンス用)
        ' Both context-menu items start hidden. The grid's Leave handler and the combo selection
        ' handler show them once there is something to clear or delete.
        MNU_CLEAR_KEYWORD.Visible = False                                                   'キーワード消去
        MNU_DELETE_TITLE.Visible = False                                                    'システムタイトル削除

        '-----------------------------------------------------------------------
        '   前回終了時のユーザー設定をロード
        '-----------------------------------------------------------------------
        intIndex = -1                                                                       '検索対象システムのインデックス
        With My.MySettings.Default
            '-------------------------------------------------------------------
            '   My.Settings.UpgradeRequiredがTrueの場合はMy.Settings.Upgrade
            '   をコールしてユーザー設定をロード
            '-------------------------------------------------------------------
            If .UpgradeRequired = True Then                                                 '前回バージョンからのアップグレード?
                ' Upgrade copies the user settings kept for the previous version. UpgradeRequired
                ' is then set to False and saved, so the copy happens only once after each new
                ' version.
                .Upgrade()                                                                  '前回のユーザー設定を復元する 
                .UpgradeRequired = False                                                    'アップグレードが完了したことを示す
                .Save()                                                                     '設定値を書き込む
            End If

            '-------------------------------------------------------------------
            '   検索対象システムタイトルのロード
            '-------------------------------------------------------------------
            ReDim g_tblSystem(intIndex)                                                     '検索対象システムテーブル

            ' Title is Nothing when no entries have ever been saved. In that case the table stays
            ' empty.
            If .Title Is Nothing = False Then                                               '検索対象システムタイトルが登録されているか
                '---------------------------------------------------------------
                '   タイトル
                '---------------------------------------------------------------
                Dim enuTitle As System.Collections.Specialized.StringEnumerator = .Title.GetEnumerator()
                ' The first pass sizes the table from the number of titles, growing it by one slot
                ' for each title. For example, three titles leave an upper bound of 2.
                While enuTitle.MoveNext()                                                   'タイトル数ループで検索
                    intIndex += 1                                                           'インデックス+1
                    ReDim Preserve g_tblSystem(intIndex)                                    '検索対象システムテーブル
                    g_tblSystem(intIndex).Title = enuTitle.Current                          'Titleセット
                End While
                ' The index returns to 0 so the next collection is written from the first slot.
                intIndex = 0
                '---------------------------------------------------------------
                '   ルートパス
                '---------------------------------------------------------------
                Dim enuRootPath As System.Collections.Specialized.StringEnumerator = .RootPath.GetEnumerator()
                ' Root paths and extension lists fill the existing slots by position, so entry i
                ' takes the i-th string of each collection. The table length comes from Title
                ' alone.
                While enuRootPath.MoveNext()                                                'ルートパス数ループで検索
                    g_tblSystem(intIndex).RootPath = enuRootPath.Current                    'RootPathセット
                    intIndex += 1
                End While
                intIndex = 0
                '---------------------------------------------------------------
                '   拡張子リスト
                '---------------------------------------------------------------
                Dim enuExtentions As System.Collections.Specialized.StringEnumerator = .Extentions.GetEnumerator()
                While enuExtentions.MoveNext()                                              '拡張子リスト数ループで検索
                    g_tblSystem(intIndex).Extentions = enuExtentions.Current                'Extentionsセット
                    intIndex += 1
                End While
                intIndex = 0
            End If

            '-------------------------------------------------------------------
            '   その他
            '-------------------------------------------------------------------
            CHK_CASE.Checked = .UCase                                                   '大文字、小文字の区別
            CHK_REGEX.Checked = .Regex                                                  '正規表現の使用
            CHK_PREV_NEXT.Checked = .PrevNext                                           '前後の行を検索対象に追加
            ' The line-ending mode is kept as a combo index, so it is restored by position in
            ' CBO_NEWLINE's item list.
            CBO_NEWLINE.SelectedIndex = .NewLine                                        '改行コードモード
            CHK_WORDWRAP.Checked = .CellWordWrap                                        'セルテキストの折り返し
        End With

        '-------------------------------------------------------
        '   表示位置を復帰
        '-------------------------------------------------------
        Call GP_FormAdjustLocation1(Me, My.MySettings.Default.FormLocation, False, Nothing)     'フォームのロケーションを設定
    End Sub
    '''<summary>フォームシェイブドイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        '-----------------------------------------------------------------------
        '   form表示時の状態表示
        '-----------------------------------------------------------------------
        STS_STATUS.Text = "Excelを確認しています．．．．"           'ステータスラインメッセージ出力
        ' Refresh plus DoEvents paint the status text before the Excel check, which can take a
        ' moment.
        Me.Refresh()                                                'Form再表示
        Application.DoEvents()                                      'イベント処理再開

        '-----------------------------------------------------------------------
        '   Excelの確認
        '-----------------------------------------------------------------------
        If FP_CheckExcelInstalled(Me, True) = False Then            'Excel存在チェック OK? NG?
            ' When Excel is not found the form closes. Return skips the rest of the setup,
            ' including the Shown notice to the double-click guard.
            Me.Close()                                              'Formをクローズ
            Return                                                  'プロシージャー終了
        End If

        '-----------------------------------------------------------------------
        '   フォームをクリア
        '   検索対象システムタイトルリストボックスを表示
        '-----------------------------------------------------------------------
        Call GP_ClearForm()                                         'Formクリア
        ' ClearForm runs before ShowCombo. This way, when exactly one entry is saved, ShowCombo's
        ' automatic selection of that entry, and the path and extensions it fills in, are not
        ' wiped out again.
        Call GP_ShowCombo()                                         'コンボボックスの内容を表示

        '-----------------------------------------------------------------------
        '   初期設定
        '-----------------------------------------------------------------------
        STS_STATUS.Text = "タイトル、ルートフォルダ、キーワード等を指定して「処理開始」をクリックして下さい。 (Ver" & My.Application.Info.Version.ToString() & ")"               'ステータスラインメッセージ出力
        '-----------------------------------------------------------------------
        '   フォーカス設定
        '-----------------------------------------------------------------------
        If (g_tblSystem.GetUpperBound(0) = 0) Then
            ' With exactly one saved entry, which ShowCombo has already selected, focus goes
            ' straight to the first keyword cell. Otherwise the user starts at the title combo
            ' with no grid cell current.
            DGV_KEYWORDS.Rows(0).Cells(0).Selected = True
            DGV_KEYWORDS.Select()
        Else
            CBO_SYSTEM_TITLE.Select()
            DGV_KEYWORDS.CurrentCell = Nothing
        End If
        ' Focus is handed back to the form itself after the control selection above.
        Me.Select()

        '-----------------------------------------------------------------------
        '   二重クリック対応オブジェクトに初期設定終了を通知
        '-----------------------------------------------------------------------
        g_objOmitDoubleClick.Shown = True
    End Sub

    '***************************************************************
    '   コントロールイベント
    '***************************************************************
    '''<summary>[BTN_OK]クリックイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        '-------------------------------------------------------
        '   二重クリック対応の場合
        '-------------------------------------------------------
        If g_blnEnabledODC = True Then                                  '二重クリック対応の場合
            ' True from CheckDoubleClick means this click is to be ignored.
            If g_objOmitDoubleClick.CheckDoubleClick(False) = True Then '二重クリック？
                Exit Sub                                                '処理終了
            End If
        Else
            ' When the guard is not enabled, the button does nothing at all.
            Exit Sub                                                    '二重クリック対応不可なら処理終了
        End If

        ' Moving focus to the OK button takes it away from the grid. A keyword cell still in edit
        ' mode is then committed and DGV_Keywords_Leave runs. DoEvents lets this finish before
        ' FP_CheckForm reads the grid.
        Call BTN_OK.Focus()                                             'フォーカス移動
        Application.DoEvents()                                          'イベント処理

        Call GP_OK_Click()                                              'ＯＫボタンクリック
    End Sub
    '''<summary>[BTN_CANCEL]クリックイベント処理</summary>
    ''' <remarks>
    ''' ・エクセル出力中の場合は出力キャンセルボタン
    ''' </remarks>
    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click

        '-------------------------------------------------------
        '   二重クリック対応の場合
        '-------------------------------------------------------
        If g_blnEnabledODC = True Then                                  'ダブルクリック対応の場合
            ' Cancel passes True to CheckDoubleClick, while every other handler here passes False.
            If g_objOmitDoubleClick.CheckDoubleClick(True) = True Then  'ダブルクリック(1回目)？
                Exit Sub                                                '処理終了
            End If
        Else
            Exit Sub                                                    '二重クリック対応不可なら処理終了
        End If

        ' While g_swExcelDuringProc is set, Cancel only raises g_swPrintCancel and the form stays
        ' open. Otherwise it closes the form.
        If g_swExcelDuringProc = True Then
            g_swPrintCancel = True                                      'キャンセルフラグ on
        Else
            Me.Close()                                                  'ダイアログボックス閉じる
        End If
    End Sub
    '''<summary>[BTN_PATHNAME]クリックイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub BTN_PATHNAME_Click(sender As Object, e As EventArgs) Handles BTN_PATHNAME.Click
        '-------------------------------------------------------
        '   二重クリック対応の場合
        '-------------------------------------------------------
        If g_blnEnabledODC = True Then                                  '二重クリック対応の場合
            If g_objOmitDoubleClick.CheckDoubleClick(False) = True Then '二重クリック?
                Exit Sub                                                '　処理終了
            End If
        Else
            Exit Sub                                                    '二重クリック対応不可なら処理終了
        End If

        ' The folder dialog belongs to CCN_PATHNAME, which puts the chosen folder into its own
        ' PathName.
        CCN_PATHNAME.ShowFolderBrowserDialog()                          'Call
    End Sub
    '''<summary>[CBO_SYSTEM_TITLE]選択項目変更イベント処理</summary>
    ''' <remarks></remarks>
    Private Sub CBO_SYSTEM_TITLE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBO_SYSTEM_TITLE.SelectedIndexChanged
        Dim intIndex As Integer         '検索対象システムのインデックス

        ' The index into CBO_SYSTEM_TITLE.Items, which GP_ShowCombo builds in g_tblSystem order,
        ' so the same index reads the saved entry.
        intIndex = CBO_SYSTEM_TITLE.SelectedIndex                                               'インデックス取得
        If intIndex >= 0 Then
            '---------------------------------------------------------------------------------------
            '   既存システムが選択された場合はパスをセット
            '---------------------------------------------------------------------------------------
            CCN_PATHNAME.PathName = g_tblSystem(intIndex).RootPath                              '指定されたディレクトリ名をルートフォルダパス欄にセット
            TXT_EXT.Text = g_tblSystem(intIndex).Extentions                                     '拡張子リスト(Callしているため後)
            ' Delete is offered only while a saved entry is selected. MNU_DELETE_TITLE_Click reads
            ' this same SelectedIndex.
            MNU_DELETE_TITLE.Visible = True                                                     'システムタイトル削除可
        Else
            '---------------------------------------------------------------------------------------
            '   新規システムが入力された場合
            '---------------------------------------------------------------------------------------
            CCN_PATHNAME.PathName = String.Empty                                                'パスを初期化
            TXT_EXT.Text = String.Empty                                                         '拡張子を初期化
            MNU_DELETE_TITLE.Visible = False                                                    'システムタイトル削除不可
        End If
    End Sub
    '''<summary>[CBO_SYSTEM_TITLE]テキスト変更イベント処理</summary>
    ''' <remarks>
    ''' ・選択中のタイトルを入力で変更した場合は新規システムとする
    ''' ・(Monoでは入力で選択が解除されても選択項目変更イベントが発生しない)
    ''' </remarks>
    Private Sub CBO_SYSTEM_TITLE_TextChanged(sender As Object, e As EventArgs) Handles CBO_SYSTEM_TITLE.TextChanged
        ' Runs the new-title branch only when nothing is selected and the delete item is still
        ' available, that is, on the first edit after choosing an entry. Later keystrokes skip it
        ' because the item is then hidden. Available is read rather than Visible because it
        ' reports the value the code set, even while the context menu is closed.
        If CBO_SYSTEM_TITLE.SelectedIndex < 0 AndAlso MNU_DELETE_TITLE.Available = True Then
            Call CBO_SYSTEM_TITLE_SelectedIndexChanged(sender, e)                           '新規システム
        End If
    End Sub
    '''<summary>[CMS_PASTE]クリックイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub CMS_PASTE_Click(sender As Object, e As EventArgs) Handles CMS_PASTE.Click
        Dim strClip As String           'クリップボードの文字列
        Dim tblData As String()         '行毎の配列
        Dim strLine As String           '行
        Dim i, j As Integer             'インデックス

        '-----------------------------------------------------------------------
        '   クリップボードにテキストデータが無い場合は処理しない
        '-----------------------------------------------------------------------
        If Clipboard.ContainsText = False Then Exit Sub

        ' Prefixing String.Empty turns a Nothing result into an empty string, so the Length test
        ' works.
        strClip = String.Empty & Clipboard.GetText()                                'クリップボードからテキスト取得
        If strClip.Length = 0 Then Exit Sub                                         'テキストデータが無いので中止
        ' Splits on CR and then removes LF from each piece. For example, "abc" CR LF "def" CR LF
        ' splits into "abc", LF+"def" and LF, which become "abc", "def" and "". The empty piece is
        ' skipped, leaving two rows.
        tblData = strClip.Split(ControlChars.Cr)                                    '行単位に分解
        i = 0
        j = -1
        With DGV_KEYWORDS                                                           'DataGridViewオブジェクト
            ' Pasting replaces every existing keyword rather than inserting at the current cell.
            If .Rows.Count <> 0 Then
                .Rows.Clear()
            End If
            While i <= tblData.GetUpperBound(0)
                strLine = tblData(i).Replace(ControlChars.Lf, String.Empty)         '改行コードを除く
                If strLine.Length <> 0 Then                                         '１文字以上？
                    .Rows.Add()                                                     '行追加
                    ' j counts the rows added, so each new keyword is written to the row just
                    ' appended.
                    j = j + 1                                                       'データセット先インデックスセット
                    .Rows(j).Cells(0).Value = strLine                               'キーワードセット
                End If
                i = i + 1                                                           'インデックス+1
            End While
            .RefreshEdit()                                                          '編集中のセルにも貼り付けた値を表示
        End With
    End Sub
    '''<summary>[DGV_KEYWORDS]ドラグアンドドロップイベント処理</summary>
    ''' <remarks>
    ''' ・キーワードファイルからキーワードを読み込む
    ''' </remarks>
    Private Sub DGV_KEYWORDS_DragDrop(sender As Object, e As DragEventArgs) Handles DGV_KEYWORDS.DragDrop
        Dim tblData As String()                                                             'セットされたデータ
        Dim strFileName As String                                                           'キーワードデータファイル名

        '-------------------------------------------------------
        '   FileDropの場合のみ処理する
        '-------------------------------------------------------
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then                          'FileDropの場合のみ処理する
            tblData = CType(e.Data.GetData(DataFormats.FileDrop), String())                 'データ(ファイル)取り出し
            Try
                ' The window is activated before the checks below, so even a rejected drop brings
                ' the form forward.
                AppActivate(Me.Text)                                                        '自分のウィンドウをアクティブにする
            Catch ex As Exception

            End Try
            ' Only a single dropped file is read. Several files, or a file whose extension is not
            ' .txt in any letter case, are ignored without a message.
            If tblData.Length <> 1 Then Exit Sub                                            '１ファイル以外は処理しない
            strFileName = tblData(0)                                                        'キーワードデータファイル名取り出し
            If IO.Path.GetExtension(strFileName).ToUpper() <> ".TXT" Then Exit Sub          'ファイル拡張子取り出し
            '-------------------------------------------------------
            '   キーワードを読み込み
            '-------------------------------------------------------
            Try
                ' This StreamReader overload uses Encoding.Default unless the file starts with a
                ' byte-order mark, which it detects.
                Using sr As New IO.StreamReader(strFileName, System.Text.Encoding.Default)  'キーワードファイルを開く
                    Dim intIndex As Integer                                                 'インデックス
                    intIndex = 0
                    With DGV_KEYWORDS                                                       'DataGridViewオブジェクト
                        If .Rows.Count <> 0 Then
                            .Rows.Clear()
                        End If
                        ' Every line becomes a row, including blank ones. FP_CheckForm later skips
                        ' the blank rows.
                        While sr.EndOfStream = False
                            .Rows.Add()                                                     '行追加
                            .Rows(intIndex).Cells(0).Value = sr.ReadLine()                  'キーワードセット
                            intIndex += 1
                        End While
                        .RefreshEdit()                                                      '編集中のセルにも読み込んだ値を表示
                    End With
                    sr.Close()                                                              'キーワードファイルクローズ
                End Using
            Catch ex As Exception
                ' A failure while opening or reading is reported. Rows already cleared stay
                ' cleared, and any lines read before the failure remain in the grid.
                MessageBox2.DialogShow(Me, "ファイルの読み出しに失敗しました。" & vbCrLf &
                                        ex.Message, "テキストキーワード使用一覧", MessageBoxButtons.OK,
                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try
        End If
        ' The current cell is released after every drop, including ignored ones.
        DGV_KEYWORDS.CurrentCell = Nothing                                                  'カレントセル解除
    End Sub
    '''<summary>[DGV_KEYWORDS]ドラグエンターイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub DGV_KEYWORDS_DragEnter(sender As Object, e As DragEventArgs) Handles DGV_KEYWORDS.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    '''<summary>[DGV_Keywords]リーブイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub DGV_Keywords_Leave(sender As Object, e As EventArgs) Handles DGV_KEYWORDS.Leave
        DGV_KEYWORDS.CurrentCell = Nothing                                                  'カレントセル解除
        ' Rows.Count can include the grid's empty new-row placeholder. MNU_CLEAR_KEYWORD_Click
        ' checks IsNewRow again before asking.
        MNU_CLEAR_KEYWORD.Visible = (DGV_KEYWORDS.Rows.Count > 0)                           'キーワード消去
    End Sub
    '''<summary>[MNU_CLEAR_KEYWORD]クリックイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub MNU_CLEAR_KEYWORD_Click(sender As Object, e As EventArgs) Handles MNU_CLEAR_KEYWORD.Click
        '-------------------------------------------------------
        '   二重クリック対応の場合
        '-------------------------------------------------------
        If g_blnEnabledODC = True Then                                          '二重クリック対応の場合
            If g_objOmitDoubleClick.CheckDoubleClick(False) = True Then         '二重クリック?
                Exit Sub                                                        '　処理終了
            End If
        Else
            Exit Sub                                                            '二重クリック対応不可なら処理終了
        End If

        With DGV_KEYWORDS                                                       'DataGridViewオブジェクト
            ' When row 0 is the new-row placeholder, the grid holds no real keywords, so no prompt
            ' is shown.
            If .Rows.Count > 0 AndAlso .Rows(0).IsNewRow = False Then
                If MessageBox2.DialogShow(Me, "「検索キーワード」を消去します。" & vbCrLf & "よろしいですね？",
                                        "テキストキーワード使用一覧", MessageBoxButtons.YesNo, MessageBoxIcon.Information,
                                        MessageBoxDefaultButton.Button1) = DialogResult.Yes Then    'Call
                    .Rows.Clear()                                                   '行をクリア
                End If
            End If
        End With
    End Sub
    '''<summary>[MNU_DELETE_TITLE]クリックイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub MNU_DELETE_TITLE_Click(sender As Object, e As EventArgs) Handles MNU_DELETE_TITLE.Click
        Dim intIndex As Integer         '検索対象システムのインデックス

        '---------------------------------------------------------------
        '   二重クリック対応の場合
        '---------------------------------------------------------------
        If g_blnEnabledODC = True Then                                          '二重クリック対応の場合
            If g_objOmitDoubleClick.CheckDoubleClick(False) = True Then         '二重クリック?
                Exit Sub                                                        '　処理終了
            End If
        Else
            Exit Sub                                                            '二重クリック対応不可なら処理終了
        End If

        intIndex = CBO_SYSTEM_TITLE.SelectedIndex                           'インデックス取得
        ' -1 means nothing is selected, for example after the title was typed over. There is then
        ' no entry to delete.
        If intIndex < 0 Then Exit Sub                                       'インデックスが異常の場合は中止
        If MessageBox2.DialogShow(Me, "システムタイトル「" & CBO_SYSTEM_TITLE.Text & "」を削除します。" & vbCrLf &
                                    "よろしいですね？", "テキストキーワード使用一覧",
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Information,
                                    MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
        '---------------------------------------------------------------
        '   ボタンのダブルクリック抑制を解除
        '---------------------------------------------------------------
        g_objOmitDoubleClick.OmitDoubleClick = True     'ウィンドウ起動時のボタンダブルクリック抑制を解除
        ' The controls are disabled while the table is rebuilt and the combo refilled, then
        ' enabled again at the end.
        Call GP_SetEnabled(False)                                           'ボタン類は一旦動作禁止
        Dim intUpperBound As Integer                                        'インデックス最大値
        Dim tblWork(-1) As g_typSystem                                      '削除後テーブル(ワーク)
        Dim i, j As Integer                                                 'インデックス
        intUpperBound = g_tblSystem.GetUpperBound(0)
        ' The new array has one slot fewer. Deleting from three entries (upper bound 2) gives
        ' tblWork(1), and deleting the only entry gives an empty array.
        ReDim tblWork(intUpperBound - 1)                                    '削除後システムタイトルテーブル
        i = 0                                                               'Index
        j = -1                                                              '削除後Index
        ' Copies every entry except intIndex and keeps their order. For example, deleting index 1
        ' from A, B, C leaves A, C.
        While i <= intUpperBound                                            'システムタイトルテーブル設定数ループ
            If i <> intIndex Then                                           '削除行ではない場合
                j += 1                                                      'Index+1
                tblWork(j) = g_tblSystem(i)                                 'データセット
            End If
            i += 1                                                          'Index+1
        End While
        g_tblSystem = tblWork                                               '削除後テーブルをシステムタイトルテーブルにする
        ' Marks the table so that Form_FormClosed rewrites the saved collections.
        g_swUpdate = True                                                   '検索対象システム情報を更新
        ' ClearForm runs after ShowCombo, so the form ends with no title selected even when
        ' exactly one entry remains.
        Call GP_ShowCombo()                                                 '検索対象システムコンボボックス
        Call GP_ClearForm()                                                 'Formをクリア
        Call GP_SetEnabled(True)                                            'ボタン類を動作許可
    End Sub
    '''<summary>[MNU_GUIDE]クリックイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub MNU_GUIDE_Click(sender As Object, e As EventArgs) Handles MNU_GUIDE.Click
        Dim strAppFolder As String          'exeフォルダー名

        '---------------------------------------------------------------
        '   二重クリック対応の場合
        '---------------------------------------------------------------
        If g_blnEnabledODC = True Then                                          '二重クリック対応の場合
            If g_objOmitDoubleClick.CheckDoubleClick(False) = True Then             '二重クリック?
                Exit Sub                                                        '　処理終了
            End If
        Else
            Exit Sub                                                            '二重クリック対応不可なら処理終了
        End If
        strAppFolder = FP_GET_AppPath()                                         'exeフォルダー取得
        Try
            ' Opens the guide text file next to the executable with the shell's associated
            ' program. A missing file or a missing association is shown as the exception message.
            System.Diagnostics.Process.Start(IO.Path.Combine(strAppFolder, "テキストキーワード使用一覧.txt"))
        Catch ex As Exception
            MessageBox2.DialogShow(Me, ex.Message, "テキストキーワード使用一覧", MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    '***************************************************************
    '   Click処理
    '***************************************************************
    '''<summary>ＯＫボタンクリック処理</summary>
    ''' <remarks></remarks>
    Private Sub GP_OK_Click()
        Dim strDispKeyword As String                        '画面表示用キーワード指定
        Dim tblKeyword() As String                          'キーワードテーブル
        Dim tblExtention() As String                        '拡張子テーブル
        strDispKeyword = String.Empty                       '初期化
        ' Both arrays are reset to empty (upper bound -1) so FP_CheckForm receives real arrays.
        ' When the extension field is blank, GP_CheckExtentions leaves tblExtention as this empty
        ' array.
        Erase tblKeyword                                    '削除
        Erase tblExtention                                  '削除
        ReDim tblKeyword(-1)                                'キーワードテーブル初期化
        ReDim tblExtention(-1)                              '拡張子テーブル初期化

        '-----------------------------------------------------------------------
        '   入力内容の整合性をチェック
        '-----------------------------------------------------------------------
        If FP_CheckForm(strDispKeyword, tblKeyword, tblExtention) = False Then Exit Sub

        '-----------------------------------------------------------------------
        '   処理開始確認メッセージを表示
        '-----------------------------------------------------------------------
        Dim dtmStartTime As Date                        '処理開始時刻
        Dim strMsg As String
        Dim intReturn As Integer                        'dlgTextSearchKeywords1Bt起動結果
        ' The dialog runs only after the user confirms. Answering No returns with the form
        ' unchanged.
        strMsg = "本画面の指定内容で処理を開始します。" & vbCrLf &
                    "よろしいですね？" & vbCrLf & vbCrLf &
                    "※処理中はMicrosoft Excel上で別の操作をしないで下さい。" & vbCrLf &
                    "　操作してしまうと内部動作の競合で異常終了する場合があります。"
        If MessageBox2.DialogShow(Me, strMsg, "テキストキーワード使用一覧", MessageBoxButtons.YesNo,
                                    MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) _
                                        = DialogResult.Yes Then
            '---------------------------------------------------------------
            '   表示メッセージを表示
            '---------------------------------------------------------------
            STS_STATUS.Text = "検索処理実行中．．．．"          'ステータスラインメッセージ出力
            '---------------------------------------------------------------
            '   ボタンのダブルクリック抑制を解除
            '---------------------------------------------------------------
            g_objOmitDoubleClick.OmitDoubleClick = True         'ウィンドウ起動時のボタンダブルクリック抑制を解除
            ' The start time is taken before the dialog opens, so the reported time covers the
            ' whole time the dialog was open.
            dtmStartTime = Now                                  '処理開始時刻取得
            intReturn = -1                                      'ダイアログ初期値セット
            '---------------------------------------------------------------
            '   ダイアログの表示
            '---------------------------------------------------------------
            Me.Enabled = False                                  'フォームは一旦無効
            Application.DoEvents()                              '残ったイベント処理の消化
            ' Using disposes the dialog when the block ends, after its return value has been read.
            Using frmTextSearchKeywords1Bt As New dlgTextSearchKeywords1Bt()
                With frmTextSearchKeywords1Bt                       'dlgTextSearchKeywords1Btオブジェクト
                    ' The trimmed title is the same value that GP_AddSystemTitle later stores.
                    .prpSystemTitle = CBO_SYSTEM_TITLE.Text.Trim()              'システムタイトル
                    .prpRootPath = CCN_PATHNAME.PathName                        'ルートパス名
                    .prpKeyword = tblKeyword                            'キーワードテーブル
                    .prpDispKeyword = strDispKeyword                    '表示用キーワード
                    .prpExtention = tblExtention                        '拡張子テーブル
                    .prpCase = CHK_CASE.Checked                         '大文字、小文字の区別
                    .prpRegex = CHK_REGEX.Checked                       '正規表現の使用
                    .prpPrevNext = CHK_PREV_NEXT.Checked                '前後の行を検索対象に追加
                    .prpAndCase = OPT_AND.Checked                       '複数指定時の動作(AND指定)
                    .prpNewLine = CBO_NEWLINE.SelectedIndex             '改行コードモード
                    .prpNewInstance = OPT_NEW_INSTANCE.Checked          '新規インスタンス
                    .prpCellWordWrap = CHK_WORDWRAP.Checked             'セルテキストの折り返し
                    ' ShowDialog blocks until the dialog closes, so prpReturnValue is read after
                    ' the work has finished.
                    .ShowDialog(Me)                                     'フォームダイアログ表示
                    intReturn = .prpReturnValue                         '戻り値取り出し
                    ' Any return of 1 or more records the entry, but only exactly 1 shows the
                    ' completion message. For example, a return of 2 saves the entry silently.
                    If intReturn >= 1 Then                              '正常終了ならシステムタイトルをテーブルに追加
                        Call GP_AddSystemTitle()                        'システムタイトル追加
                        ' The flag is set even when GP_AddSystemTitle found nothing to change, so
                        ' the collections are rewritten on close after any successful run.
                        g_swUpdate = True                               '１件以上検索対象ならシステム情報を更新
                    End If
                End With
            End Using                                           'frmTextSearchKeywords1Btオブジェクト破棄
            '---------------------------------------------------------------
            '   処理終了メッセージを表示
            '---------------------------------------------------------------
            If intReturn = 1 Then                               '処理結果＝正常終了
                Dim dblProcTime As Double                       '処理時間
                ' The elapsed seconds are formatted to three decimals. For example, 12.3456
                ' seconds is shown as "12.346".
                dblProcTime = (Now - dtmStartTime).TotalSeconds 'かかった時間(秒)
                strMsg = "処理が終了しました。" & vbCrLf
                strMsg += "処理時間は " & dblProcTime.ToString("0.000") & "秒です。"
                MessageBox2.DialogShowTm(Me, strMsg, 1, "テキストキーワード使用一覧",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information,
                                    MessageBoxDefaultButton.Button1)
            End If
            ' The same idle status text as Form_Shown is restored.
            STS_STATUS.Text = "タイトル、ルートフォルダ、キーワード等を指定して「処理開始」をクリックして下さい。 (Ver" & My.Application.Info.Version.ToString() & ")"               'ステータスラインメッセージ出力
            '---------------------------------------------------------------
            '   オーナーフォーム
            '---------------------------------------------------------------
            g_objOwnerForm = Me                                 'オーナーフォーム
            My.Application.TargetForm = Me                      'ターゲットフォーム(プレファレンス用)

            '---------------------------------------------------------------
            '   フォーム、ＯＫボタン、キャンセルボタン、終了ボタンを有効に
            '---------------------------------------------------------------
            Me.Enabled = True
            ' The form is re-enabled and events are processed before focus returns to the title
            ' combo.
            Application.DoEvents()                              'イベント処理を開始
            CBO_SYSTEM_TITLE.Select()                           'フォーカス移動
        End If
    End Sub
    '''<summary>入力項目の整合性をチェック</summary>
    ''' <param name="strDispKeyword">(OUT)表示用キーワード</param>
    ''' <param name="tblKeyword">(OUT)キーワードテーブル</param>
    ''' <param name="tblExtention">(OUT)拡張子テーブル</param>
    ''' <returns>True: 整合性あり, False: 整合性なし</returns>
    ''' <remarks></remarks>
    Private Function FP_CheckForm(ByRef strDispKeyword As String,
                                    ByRef tblKeyword() As String,
                                    ByRef tblExtention() As String) As Boolean
        Dim swReturn As Boolean         'サブルーチンリターン用
        Dim strMSG As String            'エラーメッセージ(累積)
        Dim strMSG2 As String           'エラーメッセージ
        Dim i As Integer                'インデックス
        Dim j As Integer                '二重ループ用
        Dim intMaxIndex As Integer      '配列の大きさ(返却用)
        Dim strWork As String           'キーワード(ワーク)
        Dim tblDispKeyword() As String  '表示用キーワードテーブル
        ' strMSG collects every problem found, so the user sees all of them in one message box.
        strMSG = String.Empty
        i = 0
        j = 0

        '-----------------------------------------------------------------------
        '   タイトル
        '-----------------------------------------------------------------------
        If CBO_SYSTEM_TITLE.Text.Trim().Length = 0 Then
            ' A title made only of spaces counts as missing, because it is trimmed before the
            ' length test.
            strMSG2 = "「タイトル」が入力されていません。"
            Call GP_AppendMessage(strMSG, strMSG2)
        End If
        '-----------------------------------------------------------------------
        '   ルートフォルダ
        '-----------------------------------------------------------------------
        strMSG2 = CCN_PATHNAME.ErrMSG
        ' An empty ErrMSG from CCN_PATHNAME means the path control raised no objection.
        If strMSG2.Length <> 0 Then
            Call GP_AppendMessage(strMSG, strMSG2)
        End If

        '-----------------------------------------------------------------------
        '   拡張子
        '-----------------------------------------------------------------------
        Call GP_CheckExtentions(strMSG, tblExtention)               '拡張子チェック

        '-----------------------------------------------------------------------
        '   検索キーワード
        '   入力内容が有った時のみテーブルに追加
        '-----------------------------------------------------------------------
        intMaxIndex = -1
        ' The search table and the display table are built side by side with the same index.
        ReDim tblKeyword(-1)                                        'キーワードテーブル初期化
        ReDim tblDispKeyword(-1)                                    '表示用キーワードテーブル初期化
        With DGV_KEYWORDS                                           'DataGridViewオブジェクト
            While i < .Rows.Count                                   '行数分ループ
                ' Concatenating with String.Empty turns a Nothing cell value, such as the empty
                ' new row, into "". Blank rows are skipped, so table positions need not match grid
                ' rows.
                strWork = String.Empty & .Rows(i).Cells(0).Value             'キーワード(ワーク)
                If strWork.Length > 0 Then                          '１文字以上のキーワードが見つかった場合
                    intMaxIndex += 1                                '配列の大きさ+1
                    ReDim Preserve tblKeyword(intMaxIndex)          'キーワードテーブル
                    ReDim Preserve tblDispKeyword(intMaxIndex)      '表示用キーワードテーブル
                    tblDispKeyword(intMaxIndex) = strWork           '表示用キーワードテーブルにキーワードをセット
                    ' With both boxes unchecked, the search copy is upper-cased. In that case
                    ' "abc" and "ABC" count as duplicates below. With either box checked, they
                    ' stay distinct.
                    If CHK_CASE.Checked = False AndAlso CHK_REGEX.Checked = False Then
                        ' Only the search table is upper-cased, and only for the plain search. The
                        ' display table keeps the text as typed.
                        tblKeyword(intMaxIndex) = strWork.ToUpper() 'キーワード(大文字、小文字の区別なし)
                    Else
                        tblKeyword(intMaxIndex) = strWork           'キーワード(大文字、小文字の区別あり、または正規表現)
                    End If
                End If
                i += 1                                              'インデックス+1
            End While
        End With
        If intMaxIndex < 0 Then                                     'カウントが０(１つも項目が登録されてない場合)
            strMSG2 = "「検索キーワード」が指定されていません。"
            Call GP_AppendMessage(strMSG, strMSG2)
        Else
            ' The display string starts with the first keyword as typed.
            strDispKeyword = tblDispKeyword(0)                      '先頭キーワードセット
            i = 1                                                   'インデックス+1
            ' Pairwise duplicate scan: keyword i is compared with every earlier keyword j, and j
            ' reaching i means no earlier match. For example, with A, B, A the check for i=2 stops
            ' at j=0, so j<i and an error is added.
            While i <= tblKeyword.GetUpperBound(0)                  'キーワードテーブル数分ループ
                j = 0                                               'インデックス初期化
                While j < i                                         'キーワードテーブル数ループ
                    '-----------------------------------------------------------------------
                    '   同じキーワードが重複した場合はエラーとする
                    '-----------------------------------------------------------------------
                    If tblKeyword(j) = tblKeyword(i) Then           '既登録キーワード検出?
                        Exit While
                    End If
                    j += 1                                          'インデックス+1
                End While
                If j < i Then                                       '重複キーワード検出?
                    strMSG2 = "「検索キーワード」が重複しています。"
                    Call GP_AppendMessage(strMSG, strMSG2)
                    ' The scan stops at the first duplicate, so only one duplicate message is
                    ' added however many there are.
                    Exit While
                Else
                    '-----------------------------------------------------------------------
                    '   新規キーワードなら、長さが所定範囲なら表示用キーワードテーブル追加
                    '-----------------------------------------------------------------------
                    If (strDispKeyword & " | " & tblDispKeyword(i)).Length <= 120 Then
                        strDispKeyword = strDispKeyword & " | " & tblDispKeyword(i) 'セット
                    End If
                End If
                i += 1                                              'インデックス+1
            End While
        End If

        ' Any collected message means failure. The caller then keeps the form as it is and does
        ' not open the dialog.
        If strMSG.Length <> 0 Then
            Call MessageBox2.DialogShow(Me, strMSG, "テキストキーワード使用一覧",
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation,
                                            MessageBoxDefaultButton.Button1)
            swReturn = False
        Else
            swReturn = True
        End If

        '-----------------------------------------------------------------------
        '   戻り
        '-----------------------------------------------------------------------
        FP_CheckForm = swReturn
    End Function
    '''<summary>拡張子入力項目の整合性をチェック</summary>
    ''' <param name="strMSG">エラーメッセージ</param>
    ''' <param name="tblExtention">拡張子テーブル</param>
    ''' <remarks>指定されていない場合は拡張子テーブル件数は０になる</remarks>
    Private Sub GP_CheckExtentions(ByRef strMSG As String,
                                    ByRef tblExtention() As String)
        Dim strWork As String                       '拡張子入力ワーク
        strWork = TXT_EXT.Text.Trim()
        ' A blank field adds no message and leaves tblExtention as the caller's empty array.
        If strWork.Length = 0 Then Exit Sub         'len() = 0 ならそのまま帰る

        '---------------------------------------------------------------------------
        '   文字種チェック
        '
        '   ・未入力     Nothing
        '   ・正常入力   A or A,    A: 英数字(tblExtention() => A or A)
        '   ・異常入力   文字,  数字 or 記号 or スペース
        '---------------------------------------------------------------------------
        If System.Text.RegularExpressions.Regex.IsMatch(strWork, "^[0-9A-Z,]+$",
                                                System.Text.RegularExpressions.RegexOptions.IgnoreCase) = False Then
            ' The whole text may hold only letters, digits and commas, and IgnoreCase lets lower
            ' case pass. "txt, vb" fails because of the space, and ".txt" fails because of the
            ' dot.
            Call GP_AppendMessage(strMSG, "「拡張子」に使用できない文字(記号)が指定されています。")
            Exit Sub
        End If
        '---------------------------------------------------------------------------
        '   テーブル設定
        '---------------------------------------------------------------------------
        tblExtention = strWork.Split(","c)          '","で区切る
        Dim i As Integer                            'インデックス
        For i = 0 To tblExtention.GetUpperBound(0)  'ループ
            Dim strExtention As String              '拡張子
            strExtention = tblExtention(i)          '取り出し
            '-----------------------------------------------------------------------
            '   1文字以上あるか？
            '-----------------------------------------------------------------------
            If strExtention.Length = 0 Then         '1文字以上ある?
                ' On either error the split array is already in tblExtention, but the message
                ' makes FP_CheckForm return False.
                Call GP_AppendMessage(strMSG, "「拡張子」の指定が正しくありません。")
                Exit Sub
            End If
            '-----------------------------------------------------------------------
            '   すべて半角数字、英字以外が含まれていたらエラー
            '-----------------------------------------------------------------------
            If System.Text.RegularExpressions.Regex.IsMatch(strExtention, "^[0-9A-Z]+$",
                                            System.Text.RegularExpressions.RegexOptions.IgnoreCase) = False Then
                Call GP_AppendMessage(strMSG, "「拡張子」の指定が正しくありません。")
                Exit Sub
            End If
        Next
    End Sub

    '***************************************************************
    '   Inner Proc
    '***************************************************************
    '''<summary>検索対象システムコンボボックスをセット</summary>
    ''' <remarks></remarks>
    Private Sub GP_ShowCombo()
        Dim intIndex As Integer         'システムタイトル数
        ' -1 when no entries are saved, which leaves the combo empty.
        intIndex = g_tblSystem.GetUpperBound(0)

        '-------------------------------------------------------
        '   フォーム上のシステムタイトル様全てのコンボボックスをクリア
        '-------------------------------------------------------
        With CBO_SYSTEM_TITLE                                           'CBO_SYSTEM_TITLEオブジェクト
            With .Items                                                 'Itemsオブジェクト
                If .Count <> 0 Then                                     'Items数が０以外の場合Itemsをクリア
                    .Clear()
                End If

                '-------------------------------------------------------
                '   テーブルに検索対象システムがある場合はセット
                '-------------------------------------------------------
                If intIndex >= 0 Then
                    Dim i As Integer                                    'インデックス
                    ' The titles are copied into a plain array for AddRange, so item i of the
                    ' combo is the title of table entry i.
                    Dim tblWork(intIndex) As String                     'ワーク配列
                    i = 0
                    While i <= intIndex                                 'テーブル設定数ループ
                        tblWork(i) = g_tblSystem(i).Title               'Title取り出し
                        i += 1                                          'インデックス+1
                    End While
                    .AddRange(tblWork)                                  'コンボボックスにデータセット
                End If
            End With

            '-------------------------------------------------------
            '   検索対象システムが１件だけの場合はコンボボックスにセット
            '-------------------------------------------------------
            If intIndex = 0 Then
                ' Only when exactly one entry exists is it selected automatically. Setting
                ' SelectedIndex raises SelectedIndexChanged, which fills in the path and
                ' extensions.
                .SelectedIndex = 0                  'インデックスセット
                .Text = g_tblSystem(0).Title        'システムタイトルセット
                Application.DoEvents()              'イベント処理再開
            End If
        End With
    End Sub
    '''<summary>フォームをクリア</summary>
    ''' <remarks></remarks>
    Private Sub GP_ClearForm()
        '-------------------------------------------------------
        '   フォームの各項目をクリア
        '-------------------------------------------------------
        CBO_SYSTEM_TITLE.SelectedIndex = -1                 'インデックス初期化
        ' Setting SelectedIndex to -1 above already makes the selection handler blank the path and
        ' extensions. These lines also clear the combo text and cover the case where no event
        ' fires.
        CBO_SYSTEM_TITLE.Text = String.Empty                'タイトル初期化
        CCN_PATHNAME.PathName = String.Empty                'パス初期化
        TXT_EXT.Text = String.Empty                         '拡張子初期化

        '-------------------------------------------------------
        '   DataGridView Clear
        '-------------------------------------------------------
        With DGV_KEYWORDS.Rows                              '行コレクション
            If .Count <> 0 Then                             '行が存在するなら内容をクリア
                .Clear()
            End If
        End With
    End Sub
    '''<summary>タイトルとルートフォルダをテーブル及びコンボボックスに追加</summary>
    ''' <remarks></remarks>
    Private Sub GP_AddSystemTitle()
        Dim strTITLE As String                          'システムタイトル
        Dim strRootPath As String                       '検索対象ルートフォルダ名
        Dim strExt As String                            '拡張子
        Dim intIndex As Integer                         'インデックス
        Dim intFoundIndex As Integer                    '検出インデックス
        ' Title and extensions are trimmed, while the root path is taken as CCN_PATHNAME returns
        ' it.
        strTITLE = CBO_SYSTEM_TITLE.Text.Trim()         'タイトル
        strRootPath = CCN_PATHNAME.PathName             'ルートフォルダ名
        strExt = TXT_EXT.Text.Trim()                    '拡張子
        intIndex = 0
        intFoundIndex = -1
        '-----------------------------------------------------------------------
        '   検索対象システムテーブル設定数ループ(同一ルートパス検索)
        '-----------------------------------------------------------------------
        While intIndex <= g_tblSystem.GetUpperBound(0)                  'テーブル設定数ループ
            If g_tblSystem(intIndex).RootPath = strRootPath Then        'ルートパス一致？
                Exit While                                              'ループを抜ける
            End If
            intIndex += 1                                               'インデックス+1
        End While
        ' When the path is found, only the title is replaced and the stored extensions are kept.
        ' For example, entry ("Old", "C:\src", "VB") run as title "New" with "CS" becomes ("New",
        ' "C:\src", "VB").
        If intIndex <= g_tblSystem.GetUpperBound(0) Then                '同一ルートパス検出?
            '-------------------------------------------------------------------
            '   同一ルートパスが検索された場合はタイトルのみ更新(別のタイトルで同じパスも可能)
            '-------------------------------------------------------------------
            If (g_tblSystem(intIndex).Title <> strTITLE) Then           'タイトルが異なる場合は上書き
                g_tblSystem(intIndex).Title = strTITLE                  'タイトルセット
                g_swUpdate = True                                       '検索対象タイトルを更新
            End If
        Else
            ' When no path matched, the loop has left intIndex at upper bound + 1, so ReDim
            ' Preserve appends one slot at the end.
            ReDim Preserve g_tblSystem(intIndex)                        '検索対象システムテーブル再設定
            With g_tblSystem(intIndex)                                  'テーブル
                .Title = strTITLE                                       'Title情報セット
                .RootPath = strRootPath                                 'パス情報セット
                .Extentions = strExt                                    '拡張子リストセット
                g_swUpdate = True                                       '検索対象タイトルを更新
            End With
        End If
        ' g_swUpdate may already be True from an earlier change or deletion, so in that case the
        ' combo is refilled even if nothing changed now.
        If g_swUpdate = True Then                                       '更新されていればコンボボックスセット
            Call GP_ShowCombo()                                         '検索対象システムコンボボックス
        End If
    End Sub
    '''<summary>フォームコントロールの使用可否</summary>
    ''' <param name="blnEnabled">True: 使用, False: 不能</param>
    ''' <remarks></remarks>
    Private Sub GP_SetEnabled(ByVal blnEnabled As Boolean)
        '-------------------------------------------------------
        '   フォームコントロールを使用可能にする
        '-------------------------------------------------------
        Panel1.Enabled = blnEnabled                                         'パネル上のコントロール
        ' Panel1 holds the input controls. The context-menu items and the close box are switched
        ' together with it.
        MNU_CLEAR_KEYWORD.Enabled = blnEnabled                              'キーワード消去
        MNU_DELETE_TITLE.Enabled = blnEnabled                               'システムタイトル削除
        MNU_GUIDE.Enabled = blnEnabled                                      '概要説明
        ControlBox = blnEnabled                                             '閉じるボタン

        '-------------------------------------------------------
        '   DataGridViewのフォント色
        '-------------------------------------------------------
        If blnEnabled = True Then
            DGV_KEYWORDS.DefaultCellStyle.ForeColor = Color.Black
        Else
            ' The keyword text is greyed out while disabled and returns to black when re-enabled.
            DGV_KEYWORDS.DefaultCellStyle.ForeColor = Color.DarkGray        '暗灰色
        End If
    End Sub
    '''<summary>アプリケーション情報取得</summary>
    ''' <returns>アプリケーションパス名(String)</returns>
    ''' <remarks></remarks>
    Private Function FP_GET_AppPath() As String
        ' The folder of the running assembly's file, which is where the guide text file is looked
        ' for.
        Return IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function
End Class
