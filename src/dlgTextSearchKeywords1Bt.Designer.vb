<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgTextSearchKeywords1Bt
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents PNL_SYORITYU As System.Windows.Forms.Panel
    Friend WithEvents LBL_SYORITYU As System.Windows.Forms.Label
    Friend WithEvents PRB_SYORITYU As System.Windows.Forms.ProgressBar
    Friend WithEvents PNL_STATUS As System.Windows.Forms.Panel
    Friend WithEvents STS_GUIDE As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PNL_SYORITYU = New System.Windows.Forms.Panel()
        Me.PNL_STATUS = New System.Windows.Forms.Panel()
        Me.STS_GUIDE = New System.Windows.Forms.Label()
        Me.LBL_SYORITYU = New System.Windows.Forms.Label()
        Me.PRB_SYORITYU = New System.Windows.Forms.ProgressBar()
        Me.PNL_SYORITYU.SuspendLayout
        Me.PNL_STATUS.SuspendLayout
        Me.SuspendLayout
        '
        'PNL_SYORITYU
        '
        Me.PNL_SYORITYU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.PNL_SYORITYU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_SYORITYU.Controls.Add(Me.PNL_STATUS)
        Me.PNL_SYORITYU.Controls.Add(Me.LBL_SYORITYU)
        Me.PNL_SYORITYU.Controls.Add(Me.PRB_SYORITYU)
        Me.PNL_SYORITYU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_SYORITYU.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.PNL_SYORITYU.Location = New System.Drawing.Point(0, 0)
        Me.PNL_SYORITYU.Name = "PNL_SYORITYU"
        Me.PNL_SYORITYU.Size = New System.Drawing.Size(429, 75)
        Me.PNL_SYORITYU.TabIndex = 69
        '
        'PNL_STATUS
        '
        Me.PNL_STATUS.BackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.PNL_STATUS.Controls.Add(Me.STS_GUIDE)
        Me.PNL_STATUS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_STATUS.Location = New System.Drawing.Point(0, 51)
        Me.PNL_STATUS.Name = "PNL_STATUS"
        Me.PNL_STATUS.Size = New System.Drawing.Size(427, 22)
        Me.PNL_STATUS.TabIndex = 78
        '
        'STS_GUIDE
        '
        Me.STS_GUIDE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.STS_GUIDE.Location = New System.Drawing.Point(0, 0)
        Me.STS_GUIDE.Name = "STS_GUIDE"
        Me.STS_GUIDE.Size = New System.Drawing.Size(427, 22)
        Me.STS_GUIDE.TabIndex = 0
        Me.STS_GUIDE.Text = "処理実行中．．．．"
        Me.STS_GUIDE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL_SYORITYU
        '
        Me.LBL_SYORITYU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.LBL_SYORITYU.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.LBL_SYORITYU.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.LBL_SYORITYU.Location = New System.Drawing.Point(15, 15)
        Me.LBL_SYORITYU.Name = "LBL_SYORITYU"
        Me.LBL_SYORITYU.Size = New System.Drawing.Size(397, 17)
        Me.LBL_SYORITYU.TabIndex = 63
        Me.LBL_SYORITYU.Text = "処理実行中です．．．．(お待ち下さい)"
        Me.LBL_SYORITYU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PRB_SYORITYU
        '
        Me.PRB_SYORITYU.Location = New System.Drawing.Point(14, 34)
        Me.PRB_SYORITYU.Name = "PRB_SYORITYU"
        Me.PRB_SYORITYU.Size = New System.Drawing.Size(400, 11)
        Me.PRB_SYORITYU.Step = 1
        Me.PRB_SYORITYU.TabIndex = 62
        '
        'dlgTextSearchKeywords1Bt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238,Byte),Integer), CType(CType(238,Byte),Integer), CType(CType(238,Byte),Integer))
        Me.ClientSize = New System.Drawing.Size(429, 75)
        Me.ControlBox = false
        Me.Controls.Add(Me.PNL_SYORITYU)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "dlgTextSearchKeywords1Bt"
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "テキストキーワード使用一覧"
        Me.PNL_SYORITYU.ResumeLayout(false)
        Me.PNL_STATUS.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
#End Region 


End Class
