''' <summary>
''' Runs a one-shot text keyword search when the dialog is shown, writes the results to a two-sheet
''' Excel workbook, and then closes itself. The caller sets the search settings through the
''' write-only properties before showing the form. Form_Shown calls GP_BatchMainProc, which
''' normalizes the settings and walks the folder tree under the root path, collecting candidate
''' files into a per-file table. It then reads each file, splits it into lines and adds a row to a
''' per-line table for each line that matches enough keywords. Both tables are passed ByRef and
''' grown with ReDim Preserve, then copied into 2-D arrays and written to a per-line sheet and a
''' per-file sheet. prpReturnValue reports 0 when nothing was output, 1 on success, and 2 when the
''' per-line rows exceeded the sheet's capacity.
''' </summary>
Friend Class dlgTextSearchKeywords1Bt

#Region "クラス定数宣言"

    'テーブル用定数
    '受渡し用構造体の要素数
    Private Const g_cnsFldCnt As Integer = 3
    ''' <summary>
    ''' These constants are used as the upper bound of the second dimension of the output arrays, so
    ''' the per-line array gets four columns (0 to 3) and the per-file array gets three (0 to 2),
    ''' matching the A:D and A:C ranges they are written to.
    ''' </summary>
    Private Const g_cnsFldCnt2 As Integer = 2

    '処理実行中の表示更新間隔
    Private Const g_cnsInterval As Integer = 50

    '１セル最大文字数
    Private Const g_cnsCellMaxChars As Integer = 910

#End Region

#Region "クラス変数宣言"

    'プロパティ用ローカル変数
    'システム名
    Private g_strSystemTitle As String = ""
    '探索のルートとするパス
    Private g_strRootPath As String = ""
    'キーワード
    Private g_tblKeyword() As String
    '表示用キーワード
    Private g_strDispKeyword As String = ""
    '拡張子
    Private g_tblExtention() As String
    '大文字小文字
    Private g_blnCase As Boolean = True
    '正規表現
    Private g_blnRegex As Boolean = False
    '前後行取得
    Private g_blnPrevNext As Boolean = False
    'すべてに一致する場合に限る（AND）
    Private g_blnAndCase As Boolean = False
    '改行設定
    Private g_intNewLine As Integer = 0
    '新しいインスタンスを立てる
    Private g_blnNewInstance As Boolean = True
    'Excel バージョン
    Private g_intExcelVersion As Integer = 11
    'Excel 行数
    Private g_intExcelRowCount As Integer = 1048576
    'セル内を折り返して表示
    Private g_blnCellWordWrap As Boolean = False

    'Excel出力用戻り値
    Private g_intReturnValue As Integer = 0

    'キーワードテーブル最大値
    Private g_tblKeywordMAX As Integer = -1
    '拡張子テーブル最大値
    Private g_tblExtentionMAX As Integer = -1
    'キーワードテーブル要件件数
    Private g_tblKeywordNeed As Integer = 0

    'ステータスバー表示限度文字数
    Private g_intStatusLength As Integer = 100
    '処理実行中表示制御
    Private g_intDoEvents As Integer = 0

    'テーブル用構造体
    Private Structure g_typFindCount
        ''' <summary>
        ''' One entry per candidate file. FullName is filled while the folders are scanned;
        ''' InnerPath, LocalFile and CntHit are filled only after GP_FileProc has read that file.
        ''' </summary>
        Dim FullName As String      'フルパス
        Dim InnerPath As String     '内部パス
        Dim LocalFile As String     'ファイル名
        Dim CntHit As Integer       '発見数
    End Structure
    ''' <summary>
    ''' One entry per matching line. Entries for a file are appended in line order, and files are
    ''' processed in table order, so rows for the same file stay contiguous, which the sheet's
    ''' conditional borders rely on.
    ''' </summary>
    Private Structure g_typFindKeyword
        Dim InnerPath As String     '内部パス
        Dim LocalFile As String     'ファイル名
        Dim Row As Integer          '行
        Dim RecText As String       '行テキスト
    End Structure

#End Region

    '------------------------------------------------
    'コンストラクタ
    '------------------------------------------------
    Friend Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        If Not Me.DesignMode Then
            GP_AdjustFormSizeByDpi(Me)
        End If

    End Sub

    '------------------------------------------------
    'プロパティ
    '   システムタイトル
    '   探索のルートパス
    '   キーワード
    '   表示用キーワード
    '   拡張子
    '   大文字小文字
    '   正規表現
    '   前後行取得
    '   すべてに一致する場合に限る（AND）
    '   改行設定
    '   新しいインスタンスを立てる
    '   Excel行数
    '   セル内を折返して表示
    '   値（戻り値用）
    '------------------------------------------------
    '------------------------------------------------
    'システムタイトル
    '   名称   ： prpSystemTitle
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpSystemTitle() As String
        Set(ByVal Value As String)
            ' The title is stored and used only in the left page header of both sheets.
            g_strSystemTitle = Value
        End Set
    End Property

    '------------------------------------------------
    '探索のルートパス
    '   名称   ： prpRootPath
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpRootPath() As String
        Set(ByVal Value As String)
            ' This is compared with each file's directory name and used to cut the inner path. It
            ' is expected without a trailing separator, because the cut skips exactly one
            ' character after the root's length.
            g_strRootPath = Value
        End Set
    End Property

    '------------------------------------------------
    'キーワード
    '   名称   ： prpKeyword
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpKeyword() As String()
        Set(ByVal Value As String())
            g_tblKeyword = Value
            ' The array must not be Nothing. An empty array gives an upper bound of -1, so the
            ' match loops do nothing and the OR-mode threshold of 1 is never reached.
            g_tblKeywordMAX = g_tblKeyword.GetUpperBound(0)
        End Set
    End Property

    '------------------------------------------------
    '表示用キーワード
    '   名称   ： prpDispKeyword
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpDispKeyword() As String
        Set(ByVal Value As String)
            ' This is shown after the keyword label in the left footer of both sheets; it is not
            ' used for matching.
            g_strDispKeyword = Value
        End Set
    End Property

    '------------------------------------------------
    '拡張子
    '   名称   ： prpExtention
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpExtention() As String()
        Set(ByVal Value As String())
            g_tblExtention = Value
            ' The stored array is rewritten in place by GP_BatchInitProc into upper-case,
            ' dot-prefixed form, so the caller's array is altered too. An empty array switches the
            ' scan to the built-in exclusion list.
            g_tblExtentionMAX = g_tblExtention.GetUpperBound(0)
        End Set
    End Property

    '------------------------------------------------
    '大文字小文字
    '   名称   ： prpCase
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpCase() As Boolean
        Set(ByVal Value As Boolean)
            ' True makes the match case-sensitive. False compares an upper-cased line for plain
            ' text, or uses IgnoreCase for regex.
            g_blnCase = Value
        End Set
    End Property

    '------------------------------------------------
    '正規表現
    '   名称   ： prpRegex
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpRegex() As Boolean
        Set(ByVal Value As Boolean)
            ' True treats every keyword as a regular expression pattern; False uses substring
            ' containment.
            g_blnRegex = Value
        End Set
    End Property

    '------------------------------------------------
    '前後行取得
    '   名称   ： prpPrevNext
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpPrevNext() As Boolean
        Set(ByVal Value As Boolean)
            ' True stores the previous and next lines together with the matching line and forces
            ' word wrap on the first sheet.
            g_blnPrevNext = Value
        End Set
    End Property

    '------------------------------------------------
    'すべてに一致する場合に限る（AND）
    '   名称   ： prpAndCase
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpAndCase() As Boolean
        Set(ByVal Value As Boolean)
            ' True requires every keyword to appear in a line; False requires at least one. The
            ' threshold is computed in GP_BatchInitProc.
            g_blnAndCase = Value
        End Set
    End Property

    '------------------------------------------------
    '改行設定
    '   名称   ： prpNewLine
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpNewLine() As Integer
        Set(ByVal Value As Integer)
            ' 1 splits on CR, 2 splits on LF, and any other value uses the CR-LF path, which also
            ' strips a leading LF from each piece.
            g_intNewLine = Value
        End Set
    End Property

    '------------------------------------------------
    'Excel行数
    '   名称   ： prpExcelRowCount
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpExcelRowCount() As Integer
        Set(ByVal Value As Integer)
            ' This only seeds the row limit. GP_SetUpSheet1 overwrites it with the worksheet's
            ' real row count before the limit is computed.
            g_intExcelRowCount = Value
        End Set
    End Property

    '------------------------------------------------
    '新しいインスタンスを立てる
    '   名称   ： prpNewInstance
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpNewInstance() As Boolean
        Set(ByVal Value As Boolean)
            ' Passed to FP_GetWorkbook to choose whether Excel is started in a new instance.
            g_blnNewInstance = Value
        End Set
    End Property

    '------------------------------------------------
    'セル内を折返して表示
    '   名称   ： prpCellWordWrap
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend WriteOnly Property prpCellWordWrap() As Boolean
        Set(ByVal Value As Boolean)
            ' Narrows the first sheet's columns, enables cell wrapping and sets page zoom to 100
            ' instead of fit-to-width.
            g_blnCellWordWrap = Value
        End Set
    End Property

    '------------------------------------------------
    '値（戻り値用）
    '   名称   ： prpReturnValue
    '   機能   ：
    '   備考   ：
    '------------------------------------------------
    Friend ReadOnly Property prpReturnValue() As Integer
        Get
            ' Stays 0 if the batch exits early or Excel cannot be opened. It is set to 1 or 2 only
            ' at the end of GP_ShowExcel.
            Return g_intReturnValue
        End Get
    End Property

    '------------------------------------------------
    'Form Loadイベント処理
    '    名称：Form_Load
    '    機能：開始処理
    '    戻値：
    '      　：
    '    備考：
    '------------------------------------------------
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '処理
        g_objOwnerForm = Me
        ' Registers this form as the current target in shared application state, so helpers
        ' outside this class can refer to it while the batch runs.
        My.Application.TargetForm = Me

        'ステータスバー制御文字数設定
        Dim intLngthOrg As Integer = CInt(PNL_STATUS.Width - (20 * g_sngMagnifyingPowerX))

        ' A temporary TextBox is given the status label's font and the usable panel width, minus a
        ' 20-unit margin scaled by the DPI factor, so FP_GetLengthShowable can measure how many
        ' characters fit. The result is kept in g_intStatusLength.
        Dim txt As New System.Windows.Forms.TextBox
        txt.Font = STS_GUIDE.Font
        txt.Width = intLngthOrg
        g_intStatusLength = FP_GetLengthShowable(txt)
        txt.Dispose()
        txt = Nothing

    End Sub

    '------------------------------------------------
    'Form Shownイベント処理
    '    名称：Form_Shown
    '    機能：初回表示時
    '    戻値：
    '      　：
    '    備考：
    '------------------------------------------------
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' Lets the form finish painting before the blocking batch starts, so the progress bar and
        ' status text are visible.
        System.Windows.Forms.Application.DoEvents()

        'メイン処理呼出し
        GP_BatchMainProc()
        ' The flag is cleared after the batch whether it succeeded or exited early, because
        ' GP_BatchMainProc always returns here.
        g_swExcelDuringProc = False                                     '処理終了(Excel出力中フラグ off)

        'フォームを閉じる
        Me.Close()

    End Sub

    '◆処理モジュール開始

#Region "バッチメイン処理"

    '------------------------------------------------
    'バッチメイン処理
    '    名称：GP_BatchMainProc
    '    機能：メイン処理
    '    戻値：なし
    '    備考：
    '------------------------------------------------
    Private Sub GP_BatchMainProc()

        Dim strMsg As String = String.Empty
        Dim strMatter As String = String.Empty          '事象

        ' Both tables start empty (upper bound -1) and are grown one element at a time by the
        ' callees through ByRef.
        Dim tblFindCount(-1) As g_typFindCount          '検索結果件数テーブル
        Dim tblFindKeyword(-1) As g_typFindKeyword      '検索結果キーワードテーブル

        '初期処理
        GP_BatchInitProc()

        '探索処理
        g_intDoEvents = g_cnsInterval
        Try
            ' strMatter is updated by the callee to the folder being read, so the error message
            ' shows where enumeration failed. Any exception aborts the batch with return value 0.
            GP_FolderProc(strMatter, g_strRootPath, tblFindCount)
        Catch ex As Exception
            MessageBox2.DialogShow(Me, ex.Message & vbCrLf & strMatter, _
                                   "テキストキーワード使用一覧", _
                                   MessageBoxButtons.OK, MessageBoxIcon.Hand, _
                                   MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try
        ' An empty table means no file in the tree passed the extension filter.
        If tblFindCount.Length = 0 Then
            strMsg = "探索対象となるファイルが１つもありません。"
            MessageBox2.DialogShow(Me, strMsg, _
                                   "テキストキーワード使用一覧", _
                                   MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                   MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        'ProgressBar設定
        PRB_SYORITYU.Maximum = tblFindCount.Length

        'キーワード検索
        g_intDoEvents = g_cnsInterval
        Try
            Dim intIx As Integer
            ' The progress refresh counter was reset to 50 above, so the UI is refreshed every 50
            ' files here, just as it was every 50 files found during the scan.
            For intIx = 0 To tblFindCount.GetUpperBound(0)
                ' strMatter is set to the file's full path, so a read or decode failure reports
                ' which file failed and stops processing the remaining files.
                GP_FileProc(strMatter, intIx, tblFindKeyword, tblFindCount)
            Next
        Catch ex As Exception
            MessageBox2.DialogShow(Me, ex.Message & vbCrLf & strMatter, _
                                   "テキストキーワード使用一覧", _
                                   MessageBoxButtons.OK, MessageBoxIcon.Hand, _
                                   MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try
        ' Files were found, but no line reached the keyword threshold.
        If tblFindKeyword.Length = 0 Then
            strMsg = "対象となるキーワードは１件もありません。"
            MessageBox2.DialogShow(Me, strMsg, _
                                   "テキストキーワード使用一覧", _
                                   MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                   MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        'Excel表示処理呼び出し
        GP_ShowExcel(tblFindKeyword, tblFindCount)

    End Sub

    '------------------------------------------------
    '初期処理
    '    名称：GP_BatchInitProc
    '    機能：メイン処理
    '    戻値：なし
    '    備考：
    '------------------------------------------------
    Private Sub GP_BatchInitProc()

        'キャンセルボタンの表示
        g_swExcelDuringProc = True
        ' Cleared here, but it is not read anywhere in this class.
        g_swPrintCancel = False

        g_intReturnValue = 0

        '表示
        Me.STS_GUIDE.Text = String.Empty
        Me.Refresh()

        'キーワード関連
        If g_blnAndCase Then
            ' In AND mode, the threshold is the keyword count. For example, with three keywords
            ' the upper bound is 2 and the need is 3, so a line containing two of them is not
            ' recorded.
            g_tblKeywordNeed = g_tblKeywordMAX + 1
        Else
            g_tblKeywordNeed = 1
        End If

        '拡張子の制御
        Dim intIx As Integer
        Dim strWork As String
        ' Each extension is upper-cased and given a leading dot, so "txt" and ".Txt" both become
        ' ".TXT". This matches the upper-cased FileInfo.Extension values compared in
        ' GP_FolderProc.
        For intIx = 0 To g_tblExtentionMAX
            strWork = g_tblExtention(intIx).ToUpper()
            If strWork.StartsWith(".") Then
                g_tblExtention(intIx) = strWork
            Else
                g_tblExtention(intIx) = "." & strWork
            End If
        Next

    End Sub

#End Region

#Region "フォルダ／ファイル処理"

    '------------------------------------------------
    'フォルダ処理
    '    名称：GP_FolderProc
    '    機能：フォルダ処理
    '    戻値：
    '      　：
    '    備考：
    '------------------------------------------------
    Private Sub GP_FolderProc(ByRef strMatter As String, _
                              ByVal strPathname As String, _
                              ByRef tblFindCount() As g_typFindCount)
        ' Recursion is depth-first: subfolders are walked before the current folder's own files,
        ' so files in deeper folders appear in the table before files at this level.
        strMatter = strPathname

        'カレントフォルダ直下のフォルダ位置を探索
        Dim strFolders As String() = System.IO.Directory.GetDirectories(strPathname)
        For Each wstrFolder As String In strFolders
            GP_FolderProc(strMatter, wstrFolder, tblFindCount)
        Next wstrFolder

        '検索パターンに一致するすべてのファイル(またはサブフォルダ)の名前を
        '取得する
        'カレントフォルダ直下のファイル位置を探索
        Dim strFiles As String() = _
             System.IO.Directory.GetFiles( _
                 strPathname, "*", System.IO.SearchOption.TopDirectoryOnly)
        For Each wstrFile As String In strFiles

            'プロシージャを呼び出す
            Dim fiWork As New System.IO.FileInfo(wstrFile)
            Dim strType As String = fiWork.Extension.ToUpper()

            ' When extensions were given, only exact matches are kept. Otherwise every file is
            ' kept except the fixed list of binary, image, archive and office document extensions.
            If g_tblExtention.GetUpperBound(0) >= 0 Then
                '拡張子指定あり( Examples: ".TXT、.CSV" )
                If Array.IndexOf(g_tblExtention, strType) >= 0 Then
                    '設定された拡張子と一致するもの
                    Call GP_AppendFilename(wstrFile, tblFindCount)
                End If
            Else
                '拡張子指定なしならば
                If strType <> ".JPG" AndAlso strType <> ".JPEG" AndAlso strType <> ".GIF" AndAlso strType <> ".PNG" AndAlso strType <> ".ICO" AndAlso _
                   strType <> ".LNK" AndAlso strType <> ".MHT" AndAlso _
                   strType <> ".ZIP" AndAlso strType <> ".LZH" AndAlso strType <> ".EXE" AndAlso strType <> ".DLL" AndAlso _
                   strType <> ".XLS" AndAlso strType <> ".XLSM" AndAlso strType <> ".XLSX" AndAlso _
                   strType <> ".XLA" AndAlso strType <> ".XLAM" AndAlso _
                   strType <> ".XLT" AndAlso strType <> ".XLTX" AndAlso strType <> ".XLTM" AndAlso _
                   strType <> ".DOC" AndAlso strType <> ".DOCX" AndAlso _
                   strType <> ".PDF" Then
                    ' A file with no extension has an empty Extension string, which is not in the
                    ' exclusion list, so it is searched.
                    Call GP_AppendFilename(wstrFile, tblFindCount)
                End If
            End If

        Next wstrFile

    End Sub
    '------------------------------------------------
    'ファイル追加処理
    '    名称：GP_AppendFilename
    '    機能：ファイル追加の処理
    '    戻値：
    '      　：
    '    備考：
    '------------------------------------------------
    Private Sub GP_AppendFilename(ByVal strFilename As String, _
                                  ByRef tblFindCount() As g_typFindCount)
        ' The new element's index equals the current length. Once the table reaches 50, 100 and so
        ' on entries, the form is repainted and pending messages are processed, so the window
        ' stays responsive during long scans.
        Dim intTblIx As Integer = tblFindCount.Length
        If intTblIx >= g_intDoEvents Then
            Me.Refresh()
            System.Windows.Forms.Application.DoEvents()
            g_intDoEvents += g_cnsInterval
        End If

        ' Growing by one with ReDim Preserve copies the array each time, so cost grows with the
        ' square of the file count.
        ReDim Preserve tblFindCount(intTblIx)
        tblFindCount(intTblIx).FullName = strFilename

    End Sub
    '------------------------------------------------
    'ファイル処理
    '    名称：GP_FileProc
    '    機能：ファイルを処理する
    '    戻値：
    '      　：
    '    備考：
    '------------------------------------------------
    Private Sub GP_FileProc(ByRef strMatter As String, _
                            ByVal intTblIx As Integer, _
                            ByRef tblFindKeyword() As g_typFindKeyword, _
                            ByRef tblFindCount() As g_typFindCount)

        ' The progress value is one-based, so the last file sets it to Maximum, which equals the
        ' table length.
        GP_SetProgressBarValue(PRB_SYORITYU, intTblIx + 1)

        Dim strFullName As String = tblFindCount(intTblIx).FullName
        strMatter = strFullName

        '内部パスとファイル名の抽出
        Dim fiWork As New System.IO.FileInfo(strFullName)
        Dim strDir As String = fiWork.DirectoryName
        Dim strPath As String = String.Empty
        ' The root's length plus one skips the separator. For example, with root C:\R and
        ' directory C:\R\a\b the result is a\b; files directly in the root get an empty inner
        ' path.
        If strDir <> g_strRootPath Then
            strPath = strDir.Substring(g_strRootPath.Length + 1)
        End If
        Dim strFilename As String = fiWork.Name

        'ステータスバー表示
        If intTblIx >= g_intDoEvents Then
            Me.Refresh()
            System.Windows.Forms.Application.DoEvents()
            g_intDoEvents += g_cnsInterval
        End If

        'ファイル読込み
        Dim bytFile As Byte()
        ' The whole file is read into memory in one call. Its length is narrowed with CInt, so a
        ' file longer than Integer.MaxValue bytes would overflow here.
        Using stwWork As New System.IO.FileStream( _
                                strFullName,
                                System.IO.FileMode.Open,
                                System.IO.FileAccess.Read)
            '2011/10/06 ファイルサイズは大きくはならないはず。int.MaxValue / 8 未満のはず。
            ReDim bytFile(CInt(stwWork.Length - 1))
            stwWork.Read(bytFile, 0, bytFile.Length)
            stwWork.Close()
        End Using

        '文字コード判定
        Dim strBufData As String
        ' The encoding is chosen from the file's bytes by the helper and then used to decode the
        ' whole buffer into one string.
        strBufData = modTextSearchKeywords1.FP_GetCharacterCode(bytFile).GetString(bytFile)

        '改行の制御
        Dim strReaded() As String = Nothing
        Select Case g_intNewLine
            Case 1
                strReaded = strBufData.Split(ControlChars.Cr)
            Case 2
                strReaded = strBufData.Split(ControlChars.Lf)
            Case Else
                strReaded = strBufData.Split(ControlChars.CrLf)
        End Select

        '行処理
        Dim intLast As Integer = strReaded.GetUpperBound(0)
        Dim intIx As Integer = 0
        ' In the default mode, a piece may still begin with the LF from a CR-LF pair, so a single
        ' leading LF is removed from each line before matching.
        If g_intNewLine = 0 Then
            Do While intIx <= intLast
                If strReaded(intIx).StartsWith(ControlChars.Lf) Then
                    strReaded(intIx) = strReaded(intIx).Substring(1)
                End If
                intIx += 1
            Loop
        End If

        ' The table length before this file is saved, so the number of rows this file added can be
        ' computed afterwards as the difference.
        Dim intCntHit As Integer = tblFindKeyword.Length
        intIx = 0
        Do While intIx <= intLast
            ' Every line is passed with its neighbours' array and the last index, because the
            ' previous/next context needs access to the adjacent lines.
            GP_RecordProc(strPath, strFilename, intIx, intLast, strReaded, tblFindKeyword)
            intIx += 1
        Loop

        tblFindCount(intTblIx).InnerPath = strPath
        tblFindCount(intTblIx).LocalFile = strFilename
        ' For example, if the table held 12 rows before this file and 15 after, the file's hit
        ' count is 3. A file with no matches gets 0 but still appears on the per-file sheet.
        tblFindCount(intTblIx).CntHit = tblFindKeyword.Length - intCntHit

    End Sub
    '------------------------------------------------
    'レコード処理
    '    名称：GP_RecordProc
    '    機能：レコードを処理する
    '    戻値：
    '      　：
    '    備考：
    '------------------------------------------------
    Private Sub GP_RecordProc(ByVal strPathname As String, _
                              ByVal strFilename As String, _
                              ByVal intIx As Integer, _
                              ByVal intIxMax As Integer, _
                              ByRef tblRec() As String, _
                              ByRef tblFindKeyword() As g_typFindKeyword)

        'レコード取り込み
        Dim strRec As String = tblRec(intIx).Trim()
        ' The line is trimmed before matching, so leading and trailing spaces never take part in a
        ' match. The upper-case copy is used only by the plain-text case-insensitive branch.
        Dim strRecU As String = strRec.ToUpper()

        '一致個数
        Dim intMatch As Integer = 0

        ' intMatch counts how many keywords occur in the line, not how many times each occurs, so
        ' a keyword repeated in the line still counts once. A keyword listed twice in the table
        ' counts twice.
        Dim intJx As Integer = 0
        If Not g_blnRegex Then
            If g_blnCase Then
                Do While intJx <= g_tblKeywordMAX
                    If strRec.Contains(g_tblKeyword(intJx)) Then  '一致
                        intMatch += 1
                    End If
                    intJx += 1
                Loop
            Else
                Do While intJx <= g_tblKeywordMAX
                    ' The line is upper-cased but the keyword is used as given, so this branch
                    ' ignores case only if the keywords were already passed in upper case.
                    If strRecU.Contains(g_tblKeyword(intJx)) Then  '一致
                        intMatch += 1
                    End If
                    intJx += 1
                Loop
            End If
        Else
            If g_blnCase Then
                Do While intJx <= g_tblKeywordMAX
                    ' Regex.IsMatch with a pattern string builds or reuses a cached regex on every
                    ' call. An invalid pattern throws, which aborts the whole keyword phase
                    ' through the caller's handler.
                    If System.Text.RegularExpressions.Regex.IsMatch(strRec, _
                                                                    g_tblKeyword(intJx), _
                                                                    System.Text.RegularExpressions.RegexOptions.None) Then
                        intMatch += 1
                    End If
                    intJx += 1
                Loop
            Else
                Do While intJx <= g_tblKeywordMAX
                    If System.Text.RegularExpressions.Regex.IsMatch(strRec, _
                                                                    g_tblKeyword(intJx), _
                                                                    System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                        intMatch += 1
                    End If
                    intJx += 1
                Loop
            End If
        End If

        ' For example, in OR mode with keywords A and B, a line containing only B gives intMatch
        ' 1, which meets the need of 1, so the line is recorded.
        If intMatch >= g_tblKeywordNeed Then
            '登録
            intJx = tblFindKeyword.Length
            ReDim Preserve tblFindKeyword(intJx)

            With tblFindKeyword(intJx)
                .InnerPath = strPathname
                .LocalFile = strFilename
                ' Row is one-based, so the first line of a file is reported as row 1.
                .Row = intIx + 1

                Dim strText As String = String.Empty
                ' With context enabled, the previous and next lines are trimmed and joined with
                ' LF. The first line has no previous part and the last line has no next part, so a
                ' one-line file stores just that line.
                If Not g_blnPrevNext Then
                    strText = strRec
                Else
                    If intIx > 0 Then
                        strText = tblRec(intIx - 1).Trim & ControlChars.Lf & strRec
                    Else
                        strText = strRec
                    End If
                    If intIx < intIxMax Then
                        strText += ControlChars.Lf & tblRec(intIx + 1).Trim()
                    End If
                End If
                ' Long text is cut to 906 characters plus four dots, which makes exactly the
                ' 910-character limit. For example, a 1000-character line is stored as 910
                ' characters.
                If strText.Length > g_cnsCellMaxChars Then
                    .RecText = strText.Substring(0, 906) & "...."
                Else
                    .RecText = strText
                End If
            End With

        End If

    End Sub

#End Region

#Region "Excel出力処理"

    '------------------------------------------------
    'Excel出力処理主ルーチン
    '    名称：GP_ShowExcel
    '    機能：Excel出力を処理する
    '    戻値：
    '      　：
    '    備考：
    '------------------------------------------------
    Private Sub GP_ShowExcel(ByRef tblFindKeyword() As g_typFindKeyword, _
                             ByRef tblFindCount() As g_typFindCount)
        'Excel操作オブジェクト
        Dim objExcel As Object = Nothing    '.Application
        ' All Excel objects are late-bound through Object, so property and method names are
        ' resolved at run time, and a misspelled member fails only when it runs.
        Dim objWBK As Object = Nothing      '.Workbooks
        Dim objSH1 As Object = Nothing      '.Worksheets(1)
        Dim objSH2 As Object = Nothing      '.Worksheets(2)

        Me.STS_GUIDE.Text = "Excelを起動しています．．．．"
        Me.Refresh()
        System.Windows.Forms.Application.DoEvents()

        'Excel起動
        If FP_GetWorkbook(Me, String.Empty, objExcel, objWBK, _
                          0, False, g_blnNewInstance, True, True) = False Then
            Exit Sub
        End If
        ' Excel2000(9) , Excel2002(10) ,Excel2003(11),Excel2007(12)
        g_intExcelVersion = CInt(Val(objExcel.Version))

        'スクリーン更新のオフ
        GP_ExcelStopScreenUpdate(objExcel)

        'Sheet１とSheet2を設定
        GP_SetUpSheet(objExcel, objWBK, objSH1, objSH2)

        Me.STS_GUIDE.Text = "シート展開用テーブルを作成しています．．．．"
        Me.PNL_STATUS.Refresh()
        System.Windows.Forms.Application.DoEvents()

        '行数制御
        Dim intRowCountLimit As Integer = g_intExcelRowCount - 2
        Dim intRowIndex As Integer = tblFindKeyword.GetUpperBound(0)
        ' The uncapped upper bound is kept so the real count can be reported after truncation.
        Dim intRowMax1 As Integer = intRowIndex
        If intRowIndex > intRowCountLimit Then
            intRowIndex = intRowCountLimit
        End If

        '展開用テーブル作成
        Dim tblExpandedArray1(intRowIndex, g_cnsFldCnt) As Object
        Dim intIx As Integer = 0
        Do While intIx < intRowIndex + 1
            tblExpandedArray1(intIx, 0) = tblFindKeyword(intIx).InnerPath
            tblExpandedArray1(intIx, 1) = tblFindKeyword(intIx).LocalFile
            tblExpandedArray1(intIx, 2) = tblFindKeyword(intIx).Row
            tblExpandedArray1(intIx, 3) = tblFindKeyword(intIx).RecText
            intIx += 1
        Loop
        '展開用テーブル作成
        Dim intHoldRowIndex As Integer = tblFindCount.GetUpperBound(0)
        If intHoldRowIndex > intRowCountLimit Then
            intHoldRowIndex = intRowCountLimit
        End If

        ' The per-file array is capped by the same limit, but its overflow is not reported to the
        ' user and does not affect the return value.
        Dim tblExpandedArray2(intHoldRowIndex, g_cnsFldCnt2) As Object
        intIx = 0
        Do While intIx < intHoldRowIndex + 1
            tblExpandedArray2(intIx, 0) = tblFindCount(intIx).InnerPath
            tblExpandedArray2(intIx, 1) = tblFindCount(intIx).LocalFile
            tblExpandedArray2(intIx, 2) = tblFindCount(intIx).CntHit
            intIx += 1
        Loop

        Me.STS_GUIDE.Text = "Excelシートに展開しています．．．．"
        Me.PNL_STATUS.Refresh()
        System.Windows.Forms.Application.DoEvents()

        'Sheet1(キーワード使用一覧) 設定

        Dim intRowPoint As Integer = intRowIndex + 2
        With objSH1

            ' Assigning a 2-D array to a range writes all cells in one call. The range from row 2
            ' to intRowIndex+2 has exactly as many rows as the array, and columns 1 to 4 match its
            ' four columns.
            .Range(.Cells(2, 1), .Cells(intRowPoint, 4)).Value = tblExpandedArray1

            'ページ設定
            Try
                ' Page setup errors are swallowed so the data already written stays, and
                ' processing continues.
                With .PageSetup
                    .LeftHeader = "&""ＭＳ Ｐゴシック""&9 " & g_strSystemTitle
                    ' The header records the local date and time when the output is produced.
                    .RightHeader = "&""ＭＳ ゴシック""&9 " & Now.ToString()
                    .LeftFooter = "&""ＭＳ ゴシック""&6 キーワード：" & g_strDispKeyword
                End With
            Catch ex As Exception
            End Try

        End With

        'Sheet2(ファイル別状況) 設定
        intRowPoint = intHoldRowIndex + 2
        With objSH2

            ' Three columns, A to C, match the three-column per-file array.
            .Range(.Cells(2, 1), .Cells(intRowPoint, 3)).Value = tblExpandedArray2

            'ページ設定
            Try
                With .PageSetup
                    .LeftHeader = "&""ＭＳ Ｐゴシック""&9 " & g_strSystemTitle
                    .RightHeader = "&""ＭＳ ゴシック""&9 " & Now.ToString()
                    .LeftFooter = "&""ＭＳ ゴシック""&6 キーワード：" & g_strDispKeyword
                End With
            Catch ex As Exception
            End Try

        End With

        Me.STS_GUIDE.Text = "処理終了．．．．"
        Me.PNL_STATUS.Refresh()
        System.Windows.Forms.Application.DoEvents()

        ' This is called before the count check, so any overflow warning appears after the
        ' workbook has been handed over.
        GP_SuspendExcelProc(objExcel, objWBK, True, False)

        '件数確認
        If intRowMax1 > intRowCountLimit Then
            MessageBox2.DialogShow(Me, _
                                    "実際の件数は、" & _
                                    (intRowMax1 + 1).ToString() & "件です。" & _
                                    ControlChars.CrLf & _
                                    "※Excelの収容限度を超えました。", _
                                    "テキストキーワード使用一覧", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Warning, _
                                    MessageBoxDefaultButton.Button1)
            g_intReturnValue = 2
        Else
            g_intReturnValue = 1
        End If

    End Sub
    '------------------------------------------------
    'Sheetの設定
    '    名称：GP_SetUpSheet
    '    機能：
    '    戻値：
    '      　：
    '    備考：
    '------------------------------------------------
    Private Sub GP_SetUpSheet(ByRef objExcel As Object, _
                              ByRef objWBK As Object, _
                              ByRef objSH1 As Object, _
                              ByRef objSH2 As Object)

        'Sheet数処理
        Dim intCnt As Integer = objWBK.Worksheets.Count

        '追加のシートの削除
        objExcel.DisplayAlerts = False
        ' Sheets are deleted from the last one down to the third, so the indexes of the sheets
        ' still to be deleted do not shift. Alerts were turned off just before so the delete
        ' confirmation does not stop the run.
        Do While intCnt >= 3
            objWBK.Worksheets(intCnt).Delete()
            intCnt -= 1
        Loop
        ' A workbook with a single sheet gets a second sheet added after it, so exactly two sheets
        ' remain.
        If objWBK.Worksheets.Count = 1 Then
            objWBK.Worksheets.Add(After:=objWBK.Worksheets(1))
        End If

        'sheet設定
        objSH1 = objWBK.Worksheets(1)
        objSH2 = objWBK.Worksheets(2)

        'セル記述形式行列変更
        Dim lngRef As Integer = objExcel.ReferenceStyle '←現在設定を逃がしておく
        ' R1C1 style is switched on because the conditional format formulas are written in R1C1
        ' notation. The previous style is restored afterwards only if it differs.
        objExcel.ReferenceStyle = -4150                 'R1C1形式(条件付き書式の数式)

        'シート 
        GP_SetUpSheet1(objExcel, objSH1)

        'シート2 
        GP_SetUpSheet2(objExcel, objSH2)

        'セル記述形式行列戻し
        If objExcel.ReferenceStyle <> lngRef Then _
            objExcel.ReferenceStyle = lngRef

        ' Activating the first sheet makes the per-line list the sheet shown when Excel appears.
        objWBK.Worksheets(1).Activate()

        '表示Excel警告メッセージ表示
        objExcel.DisplayAlerts = True

    End Sub

    '------------------------------------------------
    'シート１の設定
    '    名称：GP_SetUpSheet1
    '    機能：
    '    戻値：
    '      　：
    '    備考：
    '------------------------------------------------
    Private Sub GP_SetUpSheet1(ByRef objExcel As Object, _
                               ByRef objSH1 As Object)
        'シート
        '折り返して表示
        Dim swWordWrap As Boolean = False
        ' Context rows contain LF breaks, so wrapping is forced on whenever context is included,
        ' even if cell word wrap was not requested.
        If g_blnCellWordWrap OrElse g_blnPrevNext = True Then
            swWordWrap = True
        End If

        With objSH1
            .Activate()

            '行数を保存
            g_intExcelRowCount = .Rows.Count
            .Cells.WrapText = swWordWrap
            With .Cells.Font()
                '標準書式
                .Name = "ＭＳ ゴシック"
                .FontStyle = "標準"
                .Size = 9
            End With

            '内部パス
            With .Columns("$A")
                If g_blnCellWordWrap Then
                    .ColumnWidth = 20
                Else
                    .ColumnWidth = 35
                End If
                ' The "@" text format keeps paths and file names from being converted to numbers
                ' or dates.
                .NumberFormatLocal = "@"
                .HorizontalAlignment = -4131    '列の配置 左詰め
                .VerticalAlignment = xlTop      '列の配置 上詰め
            End With
            'ファイル名
            With .Columns("$B")
                If g_blnCellWordWrap Then
                    .ColumnWidth = 18
                Else
                    .ColumnWidth = 25
                End If
                .NumberFormatLocal = "@"
                .HorizontalAlignment = -4131    '列の配置 左詰め
                .VerticalAlignment = xlTop      '列の配置 上詰め
            End With
            '行数
            With .Columns("$C")
                If g_blnCellWordWrap Then
                    .ColumnWidth = 4.5
                Else
                    .ColumnWidth = 6
                End If
                ' Row numbers are shown with thousands separators; negatives are shown in red,
                ' though no negative row number can be produced.
                .NumberFormatLocal = "#,##0;[赤]-#,##0"
                .HorizontalAlignment = -4152    '列の配置 右詰め
                .VerticalAlignment = xlTop      '列の配置 上詰め
            End With
            '行内容
            With .Columns("$D")
                If g_blnCellWordWrap Then
                    .ColumnWidth = 100
                Else
                    .ColumnWidth = 170
                End If
                .NumberFormatLocal = "G/標準"   '標準
                .HorizontalAlignment = -4131    '列の配置 左詰め
                .VerticalAlignment = xlTop      '列の配置 上詰め
                ' With context, only the content column must wrap so its LF-joined lines appear on
                ' separate lines in the cell.
                If g_blnPrevNext Then
                    .WrapText = True    '折り返して表示
                End If
            End With

            '見出し設定
            .Range("$A$1").Value = "内部パス"
            .Range("$B$1").Value = "ファイル名"
            .Range("$C$1").Value = "行"
            .Range("$D$1").Value = "内容"
            With .Range("$A$1:$D$1")
                .NumberFormatLocal = "@"

                .HorizontalAlignment = -4108  '中央揃え
                .VerticalAlignment = -4108    '中央揃え
                With .Font
                    .Name = "ＭＳ Ｐゴシック"
                    .FontStyle = "太字"
                    .Size = 9
                    ' The header uses white bold text on a filled background. The Borders indexes
                    ' select the bottom edge and the inside vertical edges of the header range.
                    .ColorIndex = 2     'RGB(255,255,255) '白
                End With
                With .Borders(9)
                    .LineStyle = 1
                    .Weight = 2
                    .ColorIndex = -4105
                End With
                With .Borders(11)
                    .LineStyle = 1
                    .Weight = 1
                    .ColorIndex = -4105
                End With
                With .Interior
                    .ColorIndex = 23
                    .Pattern = 1                    'xlSolid
                    .PatternColorIndex = -4105      'xlAutomatic
                End With
                ' AutoFilter is applied to the header row, so the user can filter the data written
                ' below it.
                .AutoFilter()
            End With

            '条件付き書式
            GP_SetFormatConditions1(objSH1)

            '折り返して表示
            If swWordWrap = True Then
                .Rows.AutoFit()     '行の高さを自動調節
            End If

            ' The sheet was activated at the start, so ActiveWindow refers to it. Selecting A2
            ' before FreezePanes freezes only the header row.
            .Range("A2").Select()
            objExcel.ActiveWindow.FreezePanes = True

            .Name = "キーワード使用一覧"

            ' Page setup runs last, after the sheet has been renamed and formatted.
            GP_SetPageSetup1(objExcel, objSH1)
        End With

    End Sub
    '------------------------------------------------
    '条件付き書式
    '    名称：GP_SetFormatConditions1
    '    機能：
    '    戻値：
    '      　：
    '    備考：
    '------------------------------------------------
    Private Sub GP_SetFormatConditions1(ByVal objSH1 As Object)
        ' Existing conditional formats on the columns are cleared first, so rerunning on a reused
        ' workbook does not stack duplicate rules.
        With objSH1.Columns("$A:$D")    'シート１の範囲を適用する。
            '条件付き書式－全消去
            .FormatConditions.Delete()
            ' This is an expression-type rule that is true when the path or the file name differs
            ' from the row above. It draws a top border at the first row of each file, visually
            ' separating files.
            .FormatConditions.Add(Type:=2, Formula1:="=OR(RC1<>R[-1]C1,RC2<>R[-1]C2)")
            With .FormatConditions(1).Borders(xlTop)
                .LineStyle = 1                  ' xlContinuous
                .Weight = 2                     ' xlThin 
                .ColorIndex = -4105             ' xlAutomatic
            End With
        End With
    End Sub
    '------------------------------------------------
    'ページ設定
    '    名称：GP_SetPageSetup1
    '    機能：
    '    戻値：
    '      　：
    '    備考：
    '------------------------------------------------
    Private Sub GP_SetPageSetup1(ByVal objExcel As Object, _
                                 ByVal objSH1 As Object)
        With objSH1
            Try
                With .PageSetup
                    ' Row 1 repeats on every printed page, and only columns A to D are printed.
                    .PrintTitleRows = "$1:$1"
                    .PrintTitleColumns = ""

                    .PrintArea = "$A:$D"

                    .CenterHeader = "&""ＭＳ Ｐゴシック""&B&11 キーワード使用一覧"

                    ' The footer prints the current page and the total page count, using header
                    ' codes that Excel replaces at print time.
                    .CenterFooter = "&""ＭＳ ゴシック""&9 - &P / &N -"
                    .RightFooter = ""

                    .LeftMargin = objExcel.InchesToPoints(0.2)
                    .RightMargin = objExcel.InchesToPoints(0.2)
                    .TopMargin = objExcel.InchesToPoints(0.68)
                    .BottomMargin = objExcel.InchesToPoints(0.35)
                    .HeaderMargin = objExcel.InchesToPoints(0.48)
                    .FooterMargin = objExcel.InchesToPoints(0.22)

                    .PrintHeadings = False
                    .PrintGridlines = True

                    .CenterHorizontally = True
                    .CenterVertically = False

                    .Orientation = xlLandscape '横にする
                    .Draft = False

                    .PaperSize = 9      'A4
                    .FirstPageNumber = -4105       'xlAutomatic

                    ' With wrap enabled the page prints at 100 percent. Otherwise Zoom is turned
                    ' off so FitToPagesWide 1 scales the wide content column to one page width,
                    ' while FitToPagesTall False leaves the page count in height unrestricted.
                    If g_blnCellWordWrap Then
                        .Zoom = 100
                    Else
                        .Zoom = False
                        .FitToPagesWide = 1
                        .FitToPagesTall = False
                    End If
                End With

            Catch ex As Exception
            End Try
        End With
    End Sub

    '-------------------------------------------------
    'シート２の設定
    '   名称   ： GP_SetUpSheet2
    '   機能   ：
    '   備考   ：
    '-------------------------------------------------
    Private Sub GP_SetUpSheet2(ByRef objExcel As Object, _
                               ByRef objSH2 As Object)
        With objSH2

            '標準書式
            .Activate()

            With .Cells.Font()
                '標準書式
                .Name = "ＭＳ ゴシック"
                .FontStyle = "標準"
                .Size = 9
            End With
            '内部パス
            With .Columns("$A")
                ' The per-file sheet uses fixed wide columns and centers cells vertically, unlike
                ' the top alignment on the first sheet. It has no wrap option.
                .ColumnWidth = 60                  '列の幅
                .NumberFormatLocal = "@"
                .HorizontalAlignment = -4131    '列の配置 左詰め
                .VerticalAlignment = -4108      '列の配置 中央揃え
            End With
            'ファイル名
            With .Columns("$B")
                .ColumnWidth = 45                  '列の幅
                .NumberFormatLocal = "@"
                .HorizontalAlignment = -4131    '列の配置 左詰め
                .VerticalAlignment = -4108      '列の配置 中央揃え
            End With
            '発見数
            With .Columns("$C")
                .ColumnWidth = 7                  '列の幅
                .NumberFormatLocal = "#,##0;[赤]-#,##0"
                .HorizontalAlignment = -4152    '列の配置 右詰め
                .VerticalAlignment = -4108      '列の配置 中央揃え
            End With

            '見出し設定
            .Range("$A$1").Value = "内部パス"
            .Range("$B$1").Value = "ファイル名"
            .Range("$C$1").Value = "発見数"

            With .Range("$A$1:$C$1")
                '標準書式
                .NumberFormatLocal = "@"

                .HorizontalAlignment = -4108  '中央揃え
                .VerticalAlignment = -4108    '中央揃え
                With .Font
                    .Name = "ＭＳ Ｐゴシック"
                    .FontStyle = "太字"
                    .Size = 9
                    .ColorIndex = 2     'RGB(255,255,255) '白
                End With
                With .Borders(9)
                    .LineStyle = 1
                    .Weight = 2
                    .ColorIndex = -4105
                End With
                With .Borders(11)
                    .LineStyle = 1
                    .Weight = 1
                    .ColorIndex = -4105
                End With
                With .Interior
                    .ColorIndex = 23
                    .Pattern = 1                    'xlSolid
                    .PatternColorIndex = -4105      'xlAutomatic
                End With
                .AutoFilter()
            End With

            '条件付き書式
            GP_SetFormatConditions2(objSH2)

            '見出しの固定
            .Range("A2").Select()
            objExcel.ActiveWindow.FreezePanes = True

            .Name = "ファイル別状況"
            GP_SetPageSetup2(objExcel, objSH2)
        End With

    End Sub
    '------------------------------------------------
    '条件付き書式
    '    名称：GP_SetFormatConditions2
    '    機能：
    '    戻値：
    '      　：
    '    備考：
    '------------------------------------------------
    Private Sub GP_SetFormatConditions2(ByVal objSH2 As Object)
        With objSH2.Columns("$A:$C")    'シート２の範囲を適用する。
            '条件付き書式－全消去
            .FormatConditions.Delete()
            ' Only the inner path is compared here, because each file appears once on this sheet.
            ' The top border therefore marks the start of each folder group.
            .FormatConditions.Add(Type:=2, Formula1:="=RC1<>R[-1]C1")
            With .FormatConditions(1).Borders(xlTop)
                .LineStyle = 1                  ' xlContinuous
                .Weight = 2                     ' xlThin 
                .ColorIndex = -4105             ' xlAutomatic
            End With
        End With
    End Sub
    '------------------------------------------------
    'ページ設定
    '    名称：GP_SetPageSetup2
    '    機能：
    '    戻値：
    '       　：
    '       備考：
    '------------------------------------------------
    Private Sub GP_SetPageSetup2(ByVal objExcel As Object, _
                                 ByVal objSH2 As Object)
        With objSH2
            Try
                With .PageSetup
                    .PrintTitleRows = "$1:$1"
                    .PrintTitleColumns = ""

                    .PrintArea = "$A:$C"

                    .CenterHeader = "&""ＭＳ Ｐゴシック""&B&11 ファイル別発見数"

                    .CenterFooter = "&""ＭＳ ゴシック""&9 - &P / &N -"
                    .RightFooter = ""

                    .LeftMargin = objExcel.InchesToPoints(0.7)
                    .RightMargin = objExcel.InchesToPoints(0.5)
                    .TopMargin = objExcel.InchesToPoints(0.72)
                    .BottomMargin = objExcel.InchesToPoints(0.35)
                    .HeaderMargin = objExcel.InchesToPoints(0.46)
                    .FooterMargin = objExcel.InchesToPoints(0.24)

                    .PrintHeadings = False
                    .PrintGridlines = True

                    .CenterHorizontally = True
                    .CenterVertically = False

                    .Orientation = xlPortrait '縦にする
                    .Draft = False

                    .PaperSize = 9      'A4
                    .FirstPageNumber = -4105       'xlAutomatic

                    ' The per-file sheet is always fitted to one page wide in portrait
                    ' orientation, with any number of pages in height.
                    .Zoom = False
                    .FitToPagesWide = 1
                    .FitToPagesTall = False
                End With

            Catch ex As Exception
            End Try

        End With
    End Sub

#End Region

    '◆処理モジュール終了

End Class
