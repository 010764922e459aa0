<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTextSearchKeywords1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTextSearchKeywords1))
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BTN_CANCEL = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.STS_STATUS = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DGV_KEYWORDS = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMS_PASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.CBO_SYSTEM_TITLE = New System.Windows.Forms.ComboBox()
        Me.BTN_PATHNAME = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GRB_INSTANCE = New Global.TextSearchKeywords1.ColoredGroupBox1()
        Me.OPT_OLD_INSTANCE = New System.Windows.Forms.RadioButton()
        Me.OPT_NEW_INSTANCE = New System.Windows.Forms.RadioButton()
        Me.GRB_EXT = New Global.TextSearchKeywords1.ColoredGroupBox1()
        Me.TXT_EXT = New System.Windows.Forms.TextBox()
        Me.CCN_PATHNAME = New Global.TextSearchKeywords1.TXT_PATHNAME()
        Me.GRB_MULTI = New Global.TextSearchKeywords1.ColoredGroupBox1()
        Me.OPT_AND = New System.Windows.Forms.RadioButton()
        Me.OPT_OR = New System.Windows.Forms.RadioButton()
        Me.GRB_OPTION = New Global.TextSearchKeywords1.ColoredGroupBox1()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CBO_NEWLINE = New System.Windows.Forms.ComboBox()
        Me.CHK_REGEX = New System.Windows.Forms.CheckBox()
        Me.CHK_PREV_NEXT = New System.Windows.Forms.CheckBox()
        Me.CHK_CASE = New System.Windows.Forms.CheckBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MNU_CLEAR_KEYWORD = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_DELETE_TITLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_GUIDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CHK_WORDWRAP = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.DGV_KEYWORDS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GRB_INSTANCE.SuspendLayout()
        Me.GRB_EXT.SuspendLayout()
        Me.GRB_MULTI.SuspendLayout()
        Me.GRB_OPTION.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_OK
        '
        Me.BTN_OK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BTN_OK.ForeColor = System.Drawing.Color.Red
        Me.BTN_OK.Location = New System.Drawing.Point(461, 331)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(200, 57)
        Me.BTN_OK.TabIndex = 9
        Me.BTN_OK.Text = "処理開始"
        Me.BTN_OK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Green
        Me.Label1.Location = New System.Drawing.Point(15, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "ルートフォルダ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label1, "フォルダウィンドウからの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ドラッグ＆ドロップで登録できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Green
        Me.Label2.Location = New System.Drawing.Point(56, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "タイトル"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label2, "プルダウンリストから選択するか、新しいタイトルを入力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新しいタイトルを入" &
        "力して検索処理の実行すると" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "次回からはその新しいタイトルがプルダウンリストに追加されます。" &
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Green
        Me.Label3.Location = New System.Drawing.Point(14, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "検索キーワード"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label3, "検索するキーワードを入力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ワイルドカード文字は認識されませんが、" &
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "検索オプションの正規表現も利用できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複数のキーワードを指定した場合は" &
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "左の「複数指定時の動作」に従います。")
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_CANCEL.Location = New System.Drawing.Point(0, 0)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(0, 0)
        Me.BTN_CANCEL.TabIndex = 8
        Me.BTN_CANCEL.TabStop = False
        Me.BTN_CANCEL.Text = "Cancel"
        Me.BTN_CANCEL.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.STS_STATUS})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 417)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(671, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 10
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'STS_STATUS
        '
        Me.STS_STATUS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.STS_STATUS.Name = "STS_STATUS"
        Me.STS_STATUS.Size = New System.Drawing.Size(131, 17)
        Me.STS_STATUS.Text = "ToolStripStatusLabel1"
        Me.STS_STATUS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DGV_KEYWORDS
        '
        Me.DGV_KEYWORDS.AllowDrop = True
        Me.DGV_KEYWORDS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_KEYWORDS.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DGV_KEYWORDS.Location = New System.Drawing.Point(106, 62)
        Me.DGV_KEYWORDS.Name = "DGV_KEYWORDS"
        Me.DGV_KEYWORDS.RowTemplate.Height = 21
        Me.DGV_KEYWORDS.Size = New System.Drawing.Size(554, 145)
        Me.DGV_KEYWORDS.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.DGV_KEYWORDS, "検索するキーワードを入力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ワイルドカード文字は認識されません。" &
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複数のキーワードを指定した場合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OR条件として動作します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMS_PASTE})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(185, 26)
        '
        'CMS_PASTE
        '
        Me.CMS_PASTE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.CMS_PASTE.Name = "CMS_PASTE"
        Me.CMS_PASTE.Size = New System.Drawing.Size(184, 22)
        Me.CMS_PASTE.Text = "テキストをまとめて貼り付け"
        Me.CMS_PASTE.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.CMS_PASTE.ToolTipText = "[テキストをまとめて貼り付け]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複数行のテキストをコピーしておいて、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "このメニューでまとめて" &
    "貼り付けられます。"
        '
        'CBO_SYSTEM_TITLE
        '
        Me.CBO_SYSTEM_TITLE.FormattingEnabled = True
        Me.CBO_SYSTEM_TITLE.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.CBO_SYSTEM_TITLE.Location = New System.Drawing.Point(106, 7)
        Me.CBO_SYSTEM_TITLE.MaxLength = 100
        Me.CBO_SYSTEM_TITLE.Name = "CBO_SYSTEM_TITLE"
        Me.CBO_SYSTEM_TITLE.Size = New System.Drawing.Size(553, 21)
        Me.CBO_SYSTEM_TITLE.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.CBO_SYSTEM_TITLE, "プルダウンリストから選択するか、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新しいシステムタイトルを入力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新しいシステムタイトルを入力して検索処理の実行すると" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "次回からはその新しいシステムタイトルが" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "プルダ" &
"ウンリストに追加されます。")
        '
        'BTN_PATHNAME
        '
        Me.BTN_PATHNAME.Location = New System.Drawing.Point(641, 34)
        Me.BTN_PATHNAME.Name = "BTN_PATHNAME"
        Me.BTN_PATHNAME.Size = New System.Drawing.Size(19, 22)
        Me.BTN_PATHNAME.TabIndex = 2
        Me.BTN_PATHNAME.TabStop = False
        Me.BTN_PATHNAME.Text = "-"
        Me.ToolTip1.SetToolTip(Me.BTN_PATHNAME, "フォルダの指定はこの参照ボタンの他、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "フォルダウィンドウ" &
        "からのドラッグ＆ドロップでも" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録できます。")
        Me.BTN_PATHNAME.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CHK_WORDWRAP)
        Me.Panel1.Controls.Add(Me.GRB_INSTANCE)
        Me.Panel1.Controls.Add(Me.GRB_EXT)
        Me.Panel1.Controls.Add(Me.CCN_PATHNAME)
        Me.Panel1.Controls.Add(Me.GRB_MULTI)
        Me.Panel1.Controls.Add(Me.GRB_OPTION)
        Me.Panel1.Controls.Add(Me.CBO_SYSTEM_TITLE)
        Me.Panel1.Controls.Add(Me.BTN_OK)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.BTN_PATHNAME)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.DGV_KEYWORDS)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(671, 393)
        Me.Panel1.TabIndex = 0
        Me.Panel1.TabStop = True
        '
        'GRB_INSTANCE
        '
        Me.GRB_INSTANCE.AddWidth = 4
        Me.GRB_INSTANCE.AdjustHeight = 10
        Me.GRB_INSTANCE.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_INSTANCE.Controls.Add(Me.OPT_OLD_INSTANCE)
        Me.GRB_INSTANCE.Controls.Add(Me.OPT_NEW_INSTANCE)
        Me.GRB_INSTANCE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GRB_INSTANCE.ForeColor = System.Drawing.Color.Purple
        Me.GRB_INSTANCE.Location = New System.Drawing.Point(10, 327)
        Me.GRB_INSTANCE.Name = "GRB_INSTANCE"
        Me.GRB_INSTANCE.Size = New System.Drawing.Size(445, 39)
        Me.GRB_INSTANCE.TabIndex = 7
        Me.GRB_INSTANCE.TabStop = False
        Me.GRB_INSTANCE.Text = "出力するExcelインスタンス指定"
        '
        'OPT_OLD_INSTANCE
        '
        Me.OPT_OLD_INSTANCE.AutoSize = True
        Me.OPT_OLD_INSTANCE.ForeColor = System.Drawing.Color.Blue
        Me.OPT_OLD_INSTANCE.Location = New System.Drawing.Point(183, 16)
        Me.OPT_OLD_INSTANCE.Name = "OPT_OLD_INSTANCE"
        Me.OPT_OLD_INSTANCE.Size = New System.Drawing.Size(240, 17)
        Me.OPT_OLD_INSTANCE.TabIndex = 3
        Me.OPT_OLD_INSTANCE.Text = "既存インスタンス(既に開いているExcel)"
        Me.OPT_OLD_INSTANCE.UseVisualStyleBackColor = True
        '
        'OPT_NEW_INSTANCE
        '
        Me.OPT_NEW_INSTANCE.AutoSize = True
        Me.OPT_NEW_INSTANCE.Checked = True
        Me.OPT_NEW_INSTANCE.ForeColor = System.Drawing.Color.Blue
        Me.OPT_NEW_INSTANCE.Location = New System.Drawing.Point(30, 16)
        Me.OPT_NEW_INSTANCE.Name = "OPT_NEW_INSTANCE"
        Me.OPT_NEW_INSTANCE.Size = New System.Drawing.Size(117, 17)
        Me.OPT_NEW_INSTANCE.TabIndex = 2
        Me.OPT_NEW_INSTANCE.TabStop = True
        Me.OPT_NEW_INSTANCE.Text = "新規インスタンス"
        Me.OPT_NEW_INSTANCE.UseVisualStyleBackColor = True
        '
        'GRB_EXT
        '
        Me.GRB_EXT.AddWidth = 7
        Me.GRB_EXT.AdjustHeight = 10
        Me.GRB_EXT.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_EXT.Controls.Add(Me.TXT_EXT)
        Me.GRB_EXT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GRB_EXT.ForeColor = System.Drawing.Color.Purple
        Me.GRB_EXT.Location = New System.Drawing.Point(10, 211)
        Me.GRB_EXT.Name = "GRB_EXT"
        Me.GRB_EXT.Size = New System.Drawing.Size(650, 44)
        Me.GRB_EXT.TabIndex = 5
        Me.GRB_EXT.TabStop = False
        Me.GRB_EXT.Text = "拡張子の指定(複数の場合はカンマで区切って下さい)"
        '
        'TXT_EXT
        '
        Me.TXT_EXT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TXT_EXT.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TXT_EXT.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TXT_EXT.Location = New System.Drawing.Point(8, 17)
        Me.TXT_EXT.MaxLength = 200
        Me.TXT_EXT.Name = "TXT_EXT"
        Me.TXT_EXT.Size = New System.Drawing.Size(634, 20)
        Me.TXT_EXT.TabIndex = 0
        '
        'CCN_PATHNAME
        '
        Me.CCN_PATHNAME.AllowDrop = True
        Me.CCN_PATHNAME.BackColor = System.Drawing.Color.White
        Me.CCN_PATHNAME.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CCN_PATHNAME.Location = New System.Drawing.Point(106, 35)
        Me.CCN_PATHNAME.MaxLength = 1024
        Me.CCN_PATHNAME.Name = "CCN_PATHNAME"
        Me.CCN_PATHNAME.PathName = ""
        Me.CCN_PATHNAME.ReadOnly = True
        Me.CCN_PATHNAME.Size = New System.Drawing.Size(535, 20)
        Me.CCN_PATHNAME.TabIndex = 1
        '
        'GRB_MULTI
        '
        Me.GRB_MULTI.AddWidth = 2
        Me.GRB_MULTI.AdjustHeight = 10
        Me.GRB_MULTI.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_MULTI.Controls.Add(Me.OPT_AND)
        Me.GRB_MULTI.Controls.Add(Me.OPT_OR)
        Me.GRB_MULTI.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GRB_MULTI.ForeColor = System.Drawing.Color.Purple
        Me.GRB_MULTI.Location = New System.Drawing.Point(10, 83)
        Me.GRB_MULTI.Name = "GRB_MULTI"
        Me.GRB_MULTI.Size = New System.Drawing.Size(90, 89)
        Me.GRB_MULTI.TabIndex = 4
        Me.GRB_MULTI.TabStop = False
        Me.GRB_MULTI.Text = "　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複数指定時" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "の動作"
        '
        'OPT_AND
        '
        Me.OPT_AND.AutoSize = True
        Me.OPT_AND.ForeColor = System.Drawing.Color.Blue
        Me.OPT_AND.Location = New System.Drawing.Point(8, 64)
        Me.OPT_AND.Name = "OPT_AND"
        Me.OPT_AND.Size = New System.Drawing.Size(71, 16)
        Me.OPT_AND.TabIndex = 1
        Me.OPT_AND.Text = "AND条件"
        Me.OPT_AND.UseVisualStyleBackColor = True
        '
        'OPT_OR
        '
        Me.OPT_OR.AutoSize = True
        Me.OPT_OR.Checked = True
        Me.OPT_OR.ForeColor = System.Drawing.Color.Blue
        Me.OPT_OR.Location = New System.Drawing.Point(8, 42)
        Me.OPT_OR.Name = "OPT_OR"
        Me.OPT_OR.Size = New System.Drawing.Size(63, 16)
        Me.OPT_OR.TabIndex = 0
        Me.OPT_OR.TabStop = True
        Me.OPT_OR.Text = "OR条件"
        Me.OPT_OR.UseVisualStyleBackColor = True
        '
        'GRB_OPTION
        '
        Me.GRB_OPTION.AddWidth = 2
        Me.GRB_OPTION.AdjustHeight = 10
        Me.GRB_OPTION.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_OPTION.Controls.Add(Me.Label4)
        Me.GRB_OPTION.Controls.Add(Me.CBO_NEWLINE)
        Me.GRB_OPTION.Controls.Add(Me.CHK_REGEX)
        Me.GRB_OPTION.Controls.Add(Me.CHK_PREV_NEXT)
        Me.GRB_OPTION.Controls.Add(Me.CHK_CASE)
        Me.GRB_OPTION.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GRB_OPTION.ForeColor = System.Drawing.Color.Purple
        Me.GRB_OPTION.Location = New System.Drawing.Point(10, 258)
        Me.GRB_OPTION.Name = "GRB_OPTION"
        Me.GRB_OPTION.Size = New System.Drawing.Size(650, 67)
        Me.GRB_OPTION.TabIndex = 6
        Me.GRB_OPTION.TabStop = False
        Me.GRB_OPTION.Text = "検索オプション"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Green
        Me.Label4.Location = New System.Drawing.Point(28, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "改行コード"
        '
        'CBO_NEWLINE
        '
        Me.CBO_NEWLINE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBO_NEWLINE.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CBO_NEWLINE.FormattingEnabled = True
        Me.CBO_NEWLINE.Items.AddRange(New Object() {"CR-LFコード", "CRコードのみ", "LFコードのみ"})
        Me.CBO_NEWLINE.Location = New System.Drawing.Point(89, 38)
        Me.CBO_NEWLINE.Name = "CBO_NEWLINE"
        Me.CBO_NEWLINE.Size = New System.Drawing.Size(121, 21)
        Me.CBO_NEWLINE.TabIndex = 3
        '
        'CHK_REGEX
        '
        Me.CHK_REGEX.AutoSize = True
        Me.CHK_REGEX.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CHK_REGEX.ForeColor = System.Drawing.Color.Blue
        Me.CHK_REGEX.Location = New System.Drawing.Point(203, 17)
        Me.CHK_REGEX.Name = "CHK_REGEX"
        Me.CHK_REGEX.Size = New System.Drawing.Size(209, 17)
        Me.CHK_REGEX.TabIndex = 1
        Me.CHK_REGEX.Text = "キーワード検索に正規表現を使用"
        Me.CHK_REGEX.UseVisualStyleBackColor = True
        '
        'CHK_PREV_NEXT
        '
        Me.CHK_PREV_NEXT.AutoSize = True
        Me.CHK_PREV_NEXT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CHK_PREV_NEXT.ForeColor = System.Drawing.Color.Blue
        Me.CHK_PREV_NEXT.Location = New System.Drawing.Point(439, 17)
        Me.CHK_PREV_NEXT.Name = "CHK_PREV_NEXT"
        Me.CHK_PREV_NEXT.Size = New System.Drawing.Size(178, 17)
        Me.CHK_PREV_NEXT.TabIndex = 2
        Me.CHK_PREV_NEXT.Text = "検索結果に前後の行も表示"
        Me.CHK_PREV_NEXT.UseVisualStyleBackColor = True
        '
        'CHK_CASE
        '
        Me.CHK_CASE.AutoSize = True
        Me.CHK_CASE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CHK_CASE.ForeColor = System.Drawing.Color.Blue
        Me.CHK_CASE.Location = New System.Drawing.Point(28, 17)
        Me.CHK_CASE.Name = "CHK_CASE"
        Me.CHK_CASE.Size = New System.Drawing.Size(150, 17)
        Me.CHK_CASE.TabIndex = 0
        Me.CHK_CASE.Text = "大文字と小文字を区別"
        Me.CHK_CASE.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.MenuStrip1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MNU_CLEAR_KEYWORD, Me.MNU_DELETE_TITLE, Me.MNU_GUIDE})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.ShowItemToolTips = True
        Me.MenuStrip1.Size = New System.Drawing.Size(671, 24)
        Me.MenuStrip1.TabIndex = 19
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MNU_CLEAR_KEYWORD
        '
        Me.MNU_CLEAR_KEYWORD.Name = "MNU_CLEAR_KEYWORD"
        Me.MNU_CLEAR_KEYWORD.Size = New System.Drawing.Size(112, 20)
        Me.MNU_CLEAR_KEYWORD.Text = "キーワード消去(&C)"
        Me.MNU_CLEAR_KEYWORD.ToolTipText = "[キーワード消去]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "検索キーワードを消去します。"
        '
        'MNU_DELETE_TITLE
        '
        Me.MNU_DELETE_TITLE.Name = "MNU_DELETE_TITLE"
        Me.MNU_DELETE_TITLE.Size = New System.Drawing.Size(140, 20)
        Me.MNU_DELETE_TITLE.Text = "システムタイトル削除(&X)"
        Me.MNU_DELETE_TITLE.ToolTipText = "[システムタイトル削除]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "選択中のシステムタイトルをリストから削除します。"
        '
        'MNU_GUIDE
        '
        Me.MNU_GUIDE.Name = "MNU_GUIDE"
        Me.MNU_GUIDE.Size = New System.Drawing.Size(81, 20)
        Me.MNU_GUIDE.Text = "概要説明(&H)"
        Me.MNU_GUIDE.ToolTipText = "[概要説明]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "概要説明テキストを表示します。"
        '
        'CHK_WORDWRAP
        '
        Me.CHK_WORDWRAP.AutoSize = True
        Me.CHK_WORDWRAP.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CHK_WORDWRAP.ForeColor = System.Drawing.Color.Blue
        Me.CHK_WORDWRAP.Location = New System.Drawing.Point(40, 371)
        Me.CHK_WORDWRAP.Name = "CHK_WORDWRAP"
        Me.CHK_WORDWRAP.Size = New System.Drawing.Size(296, 17)
        Me.CHK_WORDWRAP.TabIndex = 8
        Me.CHK_WORDWRAP.Text = "シート上の表示内容を列幅内で自動的に折り返す"
        Me.CHK_WORDWRAP.UseVisualStyleBackColor = True
        '
        'frmTextSearchKeywords1
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CancelButton = Me.BTN_CANCEL
        Me.ClientSize = New System.Drawing.Size(671, 439)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmTextSearchKeywords1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "テキストキーワード使用一覧"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.DGV_KEYWORDS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GRB_INSTANCE.ResumeLayout(False)
        Me.GRB_INSTANCE.PerformLayout()
        Me.GRB_EXT.ResumeLayout(False)
        Me.GRB_EXT.PerformLayout()
        Me.GRB_MULTI.ResumeLayout(False)
        Me.GRB_MULTI.PerformLayout()
        Me.GRB_OPTION.ResumeLayout(False)
        Me.GRB_OPTION.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BTN_OK As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents BTN_CANCEL As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents STS_STATUS As ToolStripStatusLabel
    Friend WithEvents Label2 As Label
    Friend WithEvents DGV_KEYWORDS As DataGridView
    Friend WithEvents Label3 As Label
    Friend WithEvents CHK_CASE As CheckBox
    Friend WithEvents CHK_REGEX As CheckBox
    Friend WithEvents CBO_SYSTEM_TITLE As ComboBox
    Friend WithEvents BTN_PATHNAME As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents MNU_CLEAR_KEYWORD As ToolStripMenuItem
    Friend WithEvents CHK_PREV_NEXT As CheckBox
    Friend WithEvents GRB_OPTION As ColoredGroupBox1
    Friend WithEvents MNU_DELETE_TITLE As ToolStripMenuItem
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents MNU_GUIDE As ToolStripMenuItem
    Friend WithEvents GRB_MULTI As ColoredGroupBox1
    Friend WithEvents OPT_AND As RadioButton
    Friend WithEvents OPT_OR As RadioButton
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents CMS_PASTE As ToolStripMenuItem
    Friend WithEvents CCN_PATHNAME As TXT_PATHNAME
    Friend WithEvents GRB_EXT As ColoredGroupBox1
    Friend WithEvents TXT_EXT As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents CBO_NEWLINE As ComboBox
    Friend WithEvents GRB_INSTANCE As ColoredGroupBox1
    Friend WithEvents OPT_OLD_INSTANCE As RadioButton
    Friend WithEvents OPT_NEW_INSTANCE As RadioButton
    Friend WithEvents CHK_WORDWRAP As CheckBox
End Class
