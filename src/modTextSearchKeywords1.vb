''' <summary>
''' Shared state and helpers: DPI scaling of forms, text box capacity, keeping a form on screen,
''' message accumulation, progress bar clamping and detection of a file's text encoding.
''' GP_AdjustFormSizeByDpi leaves the horizontal factor in the module field g_sngMagnifyingPowerX,
''' where it stays for later reads. FP_GetCharacterCode checks BOMs, then ISO-2022-JP escapes and
''' whether any byte has the high bit set, then tries UTF-8, and finally compares how many bytes
''' read as multibyte characters under EUC-JP and Shift_JIS. Each encoding's length function is
''' passed to FP_CountMultiByte as a delegate, and the UTF-8 and EUC-JP ones share
''' FP_CheckTrailBytes.
''' </summary>
Friend Module modTextSearchKeywords1
    '***************************************************************
    '   共通変数定義
    '***************************************************************
    Friend g_objOwnerForm As Form                                       'オーナーフォーム
    ''' <summary>
    ''' Stays 1.0 until GP_AdjustFormSizeByDpi runs; only the horizontal factor is kept.
    ''' </summary>
    Friend g_sngMagnifyingPowerX As Single = 1.0F                       'DPI倍率(横)
    Friend g_swExcelDuringProc As Boolean = False                       'Excel出力中フラグ
    Friend g_swPrintCancel As Boolean = False                           '出力キャンセルフラグ

    '***************************************************************
    '   フォーム関連
    '***************************************************************
    '''<summary>96dpiで作成したフォームを現在のDPIに合わせる</summary>
    ''' <param name="objForm">対象フォーム</param>
    ''' <remarks>横方向の倍率はg_sngMagnifyingPowerXに保存する</remarks>
    Friend Sub GP_AdjustFormSizeByDpi(ByVal objForm As Form)
        Dim sngPowerY As Single                                         'DPI倍率(縦)
        Using objGraphics As Graphics = objForm.CreateGraphics()
            ' 96 dpi counts as 100%, so 144 dpi gives 1.5.
            g_sngMagnifyingPowerX = objGraphics.DpiX / 96.0F
            sngPowerY = objGraphics.DpiY / 96.0F
        End Using
        ' Scale multiplies the current sizes, so a second call on the same form would scale it
        ' again; at exactly 1.0 on both axes nothing is done.
        If g_sngMagnifyingPowerX <> 1.0F OrElse sngPowerY <> 1.0F Then
            objForm.Scale(New SizeF(g_sngMagnifyingPowerX, sngPowerY))  'コントロールの位置とサイズを拡大縮小
        End If
    End Sub
    '''<summary>テキストボックスの幅に表示できる文字数(半角)を取得</summary>
    ''' <param name="txtBox">対象テキストボックス(フォントと幅)</param>
    ''' <returns>表示可能文字数</returns>
    ''' <remarks></remarks>
    Friend Function FP_GetLengthShowable(ByVal txtBox As TextBox) As Integer
        Dim szText As Size                                              '半角100文字の大きさ
        ' Measuring 100 zeros without padding averages the per-character width and limits rounding
        ' error.
        szText = TextRenderer.MeasureText(New String("0"c, 100), txtBox.Font, Size.Empty, TextFormatFlags.NoPadding)
        ' E.g. client width 300 with 100 zeros measuring 700 gives Floor(30000 / 700) = 42
        ' characters.
        Return CInt(Math.Floor(txtBox.ClientSize.Width * 100.0 / szText.Width))
    End Function
    '''<summary>フォームの表示位置を設定(画面内に収める)</summary>
    ''' <param name="objForm">対象フォーム</param>
    ''' <param name="ptLocation">表示位置</param>
    ''' <param name="blnCenter">True: 親フォーム(Nothingなら画面)の中央に表示</param>
    ''' <param name="objParent">親フォーム</param>
    ''' <remarks></remarks>
    Friend Sub GP_FormAdjustLocation1(ByVal objForm As Form, ByVal ptLocation As Point,
                                      ByVal blnCenter As Boolean, ByVal objParent As Form)
        ' Working area of the screen containing the requested point, excluding taskbars; it is
        ' fixed before centring, so a centred form is still kept on that screen.
        Dim rctArea As Rectangle = Screen.GetWorkingArea(ptLocation)   '表示先画面の作業領域
        If blnCenter = True Then
            Dim rctBase As Rectangle = If(objParent Is Nothing, rctArea, objParent.Bounds)
            ' Integer centring on the parent or the screen: a parent at (100, 100) sized 800×600
            ' with a 400×300 form gives (300, 250).
            ptLocation = New Point(rctBase.Left + (rctBase.Width - objForm.Width) \ 2,
                                   rctBase.Top + (rctBase.Height - objForm.Height) \ 2)
        End If
        '-------------------------------------------------------
        '   画面からはみ出す場合は画面内に戻す
        '-------------------------------------------------------
        ptLocation.X = Math.Max(rctArea.Left, Math.Min(ptLocation.X, rctArea.Right - objForm.Width))
        ' Min then Max: a form running off the right or bottom is pulled back, and one larger than
        ' the area aligns to its left or top edge; e.g. area 0–1920, width 500, X 1700 becomes
        ' 1420.
        ptLocation.Y = Math.Max(rctArea.Top, Math.Min(ptLocation.Y, rctArea.Bottom - objForm.Height))
        objForm.Location = ptLocation
    End Sub
    '''<summary>メッセージを追加(１行ずつ)</summary>
    ''' <param name="strMSG">(IN/OUT)累積メッセージ</param>
    ''' <param name="strAddMSG">追加するメッセージ</param>
    ''' <remarks></remarks>
    Friend Sub GP_AppendMessage(ByRef strMSG As String, ByVal strAddMSG As String)
        ' No separator before the first message: an empty strMSG plus "A" gives "A", then "B"
        ' gives "A", CRLF, "B"; strMSG must not be Nothing since its Length is read.
        If strMSG.Length <> 0 Then
            strMSG &= vbCrLf                                            '改行で区切る
        End If
        strMSG &= strAddMSG
    End Sub
    '''<summary>プログレスバーの値を設定</summary>
    ''' <param name="prbBar">プログレスバー</param>
    ''' <param name="intValue">値(範囲外は最小値、最大値にする)</param>
    ''' <remarks></remarks>
    Friend Sub GP_SetProgressBarValue(ByVal prbBar As ProgressBar, ByVal intValue As Integer)
        ' ProgressBar.Value throws outside Minimum..Maximum, so the value is clamped: with 0..100,
        ' 150 becomes 100 and -5 becomes 0.
        prbBar.Value = Math.Max(prbBar.Minimum, Math.Min(intValue, prbBar.Maximum))
    End Sub

    '***************************************************************
    '   文字コード判定
    '***************************************************************
    '''<summary>バイト列から文字コードを判定</summary>
    ''' <param name="bytData">ファイルの内容</param>
    ''' <returns>判定したエンコーディング</returns>
    ''' <remarks>
    ''' BOM(UTF-16 LE/BE, UTF-8)、エスケープシーケンス(JIS)、
    ''' 2バイト文字としての妥当性(UTF-8, Shift_JIS, EUC-JP)の順に判定する
    ''' </remarks>
    Friend Function FP_GetCharacterCode(ByVal bytData As Byte()) As System.Text.Encoding
        ' An empty array matches no BOM and has no high bytes, so it is reported as ASCII.
        Dim intLen As Integer = bytData.Length                          'バイト数

        '-------------------------------------------------------
        '   BOM
        '-------------------------------------------------------
        If intLen >= 2 AndAlso bytData(0) = &HFF AndAlso bytData(1) = &HFE Then
            ' BOM checks come first and take precedence over any guess from the content.
            Return System.Text.Encoding.Unicode                         'UTF-16 LE
        End If
        If intLen >= 2 AndAlso bytData(0) = &HFE AndAlso bytData(1) = &HFF Then
            Return System.Text.Encoding.BigEndianUnicode                'UTF-16 BE
        End If
        If intLen >= 3 AndAlso bytData(0) = &HEF AndAlso bytData(1) = &HBB AndAlso bytData(2) = &HBF Then
            Return System.Text.Encoding.UTF8                            'UTF-8(BOM付き)
        End If

        '-------------------------------------------------------
        '   JIS(ESC $ @, ESC $ B, ESC ( B, ESC ( J, ESC ( I)
        '   8ビット目が立っているバイトの有無
        '-------------------------------------------------------
        Dim blnHighByte As Boolean = False                              '0x80以上のバイトあり
        Dim i As Integer                                                'インデックス
        ' One pass records whether any byte is 0x80 or higher and looks for the listed escapes;
        ' the first recognised escape returns at once, and an ESC in the last two bytes is not
        ' examined because i + 2 must be inside the data.
        For i = 0 To intLen - 1
            If bytData(i) >= &H80 Then
                blnHighByte = True
            ElseIf bytData(i) = &H1B AndAlso i + 2 < intLen Then
                If (bytData(i + 1) = &H24 AndAlso (bytData(i + 2) = &H40 OrElse bytData(i + 2) = &H42)) OrElse
                   (bytData(i + 1) = &H28 AndAlso (bytData(i + 2) = &H42 OrElse bytData(i + 2) = &H4A OrElse bytData(i + 2) = &H49)) Then
                    Return System.Text.Encoding.GetEncoding(50220)      'ISO-2022-JP
                End If
            End If
        Next
        If blnHighByte = False Then
            ' Only 7-bit bytes and no recognised escape.
            Return System.Text.Encoding.ASCII                           'ASCIIのみ
        End If

        '-------------------------------------------------------
        '   UTF-8(BOMなし)として正しければUTF-8
        '-------------------------------------------------------
        If FP_CountMultiByte(bytData, AddressOf FP_LengthUTF8) >= 0 Then
            ' FP_CountMultiByte gives -1 on any invalid sequence, so a non-negative count means
            ' the whole data parses as UTF-8; the encoding is built without a BOM preamble.
            Return New System.Text.UTF8Encoding(False)                  'UTF-8(BOMなし)
        End If

        '-------------------------------------------------------
        '   Shift_JISとEUC-JPは2バイト文字として読めるバイト数の多い方
        '   (EUC-JPのかな漢字はShift_JISでは半角カナの並びになる。同数ならShift_JIS)
        '-------------------------------------------------------
        If FP_CountMultiByte(bytData, AddressOf FP_LengthEUC) > FP_CountMultiByte(bytData, AddressOf FP_LengthSJIS) Then
            ' An encoding that fails to parse scores -1 and loses; ties, including both failing,
            ' go to Shift_JIS. E.g. bytes A4 A2 score 2 as one EUC-JP character but 0 in
            ' Shift_JIS, where each is a single byte.
            Return System.Text.Encoding.GetEncoding(51932)              'EUC-JP
        End If
        Return System.Text.Encoding.GetEncoding(932)                    'Shift_JIS
    End Function
    '''<summary>2バイト以上の文字として読めるバイト数を数える</summary>
    ''' <param name="bytData">ファイルの内容</param>
    ''' <param name="fncLength">位置iの文字のバイト数(0: 不正)を返す関数</param>
    ''' <returns>バイト数(不正なバイト列があれば-1)</returns>
    ''' <remarks></remarks>
    Private Function FP_CountMultiByte(ByVal bytData As Byte(),
                                       ByVal fncLength As Func(Of Byte(), Integer, Integer)) As Integer
        ' Single-byte characters add nothing, so the result measures how much of the data reads as
        ' multibyte.
        Dim intCount As Integer = 0                                     '2バイト以上の文字のバイト数
        Dim intChar As Integer                                          '文字のバイト数
        Dim i As Integer = 0                                            'インデックス
        While i < bytData.Length
            intChar = fncLength(bytData, i)
            ' Zero means an invalid lead byte; the length check catches a character cut off at the
            ' end, e.g. a 3-byte UTF-8 lead in the last two bytes, which FP_CheckTrailBytes alone
            ' would accept.
            If intChar = 0 OrElse i + intChar > bytData.Length Then Return -1
            If intChar >= 2 Then intCount += intChar
            i += intChar
        End While
        Return intCount
    End Function
    '''<summary>UTF-8の文字のバイト数(0: 不正)</summary>
    Private Function FP_LengthUTF8(ByVal bytData As Byte(), ByVal i As Integer) As Integer
        Dim intChar As Integer                                          '文字のバイト数
        Select Case bytData(i)
            ' Leads 80–BF, C0, C1 and F5–FF are rejected; the lead byte alone fixes the character
            ' length.
            Case Is < &H80 : Return 1
            Case &HC2 To &HDF : intChar = 2
            Case &HE0 To &HEF : intChar = 3
            Case &HF0 To &HF4 : intChar = 4
            Case Else : Return 0
        End Select
        Return FP_CheckTrailBytes(bytData, i, intChar, &H80, &HBF)
    End Function
    '''<summary>Shift_JISの文字のバイト数(0: 不正)</summary>
    Private Function FP_LengthSJIS(ByVal bytData As Byte(), ByVal i As Integer) As Integer
        Select Case bytData(i)
            ' Bytes below 80 and A1–DF are single-byte; a lead in 81–9F or E0–FC needs a second
            ' byte in 40–FC other than 7F, otherwise 0.
            Case Is < &H80, &HA1 To &HDF : Return 1                    'ASCII、半角カナ
            Case &H81 To &H9F, &HE0 To &HFC
                If i + 1 < bytData.Length AndAlso bytData(i + 1) >= &H40 AndAlso
                   bytData(i + 1) <= &HFC AndAlso bytData(i + 1) <> &H7F Then Return 2
        End Select
        Return 0
    End Function
    '''<summary>EUC-JPの文字のバイト数(0: 不正)</summary>
    Private Function FP_LengthEUC(ByVal bytData As Byte(), ByVal i As Integer) As Integer
        Dim intChar As Integer                                          '文字のバイト数
        Select Case bytData(i)
            Case Is < &H80 : Return 1
            ' Leads A1–FE and 8E take two bytes, 8F three; every trail byte must be in A1–FE.
            Case &HA1 To &HFE, &H8E : intChar = 2                       '漢字等、半角カナ
            Case &H8F : intChar = 3                                     '補助漢字
            Case Else : Return 0
        End Select
        Return FP_CheckTrailBytes(bytData, i, intChar, &HA1, &HFE)
    End Function
    '''<summary>後続バイトが範囲内なら文字のバイト数(範囲外は0)</summary>
    Private Function FP_CheckTrailBytes(ByVal bytData As Byte(), ByVal i As Integer, ByVal intChar As Integer,
                                        ByVal bytLow As Byte, ByVal bytHigh As Byte) As Integer
        Dim j As Integer                                                '後続バイトのインデックス
        ' The bound is capped at the array end so a truncated character never indexes past it;
        ' intChar is still returned and the caller's length check rejects it.
        For j = i + 1 To Math.Min(i + intChar, bytData.Length) - 1
            If bytData(j) < bytLow OrElse bytData(j) > bytHigh Then Return 0
        Next
        Return intChar
    End Function
End Module
