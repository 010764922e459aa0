'''<summary>枠線の色を指定できるグループボックス</summary>
''' <remarks></remarks>
Public Class ColoredGroupBox1
    Inherits GroupBox

    '''<summary>見出しの背景を消す幅(見出しの幅に加える値)</summary>
    Public Property AddWidth As Integer = 0
    '''<summary>見出し１行の高さ(枠線の上端はその半分の位置)</summary>
    Public Property AdjustHeight As Integer = 0
    '''<summary>枠線の色</summary>
    Public Property BorderColor As Color = Color.Black

    '''<summary>描画処理</summary>
    ''' <remarks>枠線をBorderColorで描き、その上に見出しを描く</remarks>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The measured caption size sets the strip painted over the border below, so a longer Text
        ' clears a longer gap.
        Dim szText As Size = TextRenderer.MeasureText(Me.Text, Me.Font)         '見出しの大きさ
        ' Half of the caption line height puts the top border through the caption's middle;
        ' AdjustHeight 20 gives y=10, and 0 leaves it on the top edge.
        Dim intTop As Integer = AdjustHeight \ 2                                  '枠線の上端
        Using penBorder As New Pen(BorderColor)
            e.Graphics.DrawRectangle(penBorder, 0, intTop, Me.Width - 1, Me.Height - intTop - 1)
        End Using
        Using brsBack As New SolidBrush(Me.BackColor)
            e.Graphics.FillRectangle(brsBack, 6, 0, szText.Width + AddWidth, szText.Height)
        End Using
        ' Shifting by half of AddWidth centres the text in the cleared strip: with AddWidth 10 the
        ' strip spans x=6 to 6+width+10 and the text starts at x=11.
        TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, New Point(6 + AddWidth \ 2, 0), Me.ForeColor)
    End Sub
End Class
