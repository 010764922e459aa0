Imports System.Text

''' <summary>The search that 処理開始 runs, from files in a temporary folder to the sheets.</summary>
Public Class SearchTests
    ''' <summary>
    ''' Yes answers the confirmation before the search.
    ''' </summary>
    Private Const Yes As DialogResult = DialogResult.Yes

    ''' <summary>A file of the given lines joined by the given line break.</summary>
    Private Shared Function WriteFile(strFolder As String, strName As String, strText As String, Optional objEncoding As Encoding = Nothing) As String
        ' WriteFile creates any subfolders in the name, then writes the encoding's preamble
        ' followed by the text; the default UTF-8 encoding here has no preamble.
        Dim strFile As String = Path.Combine(strFolder, strName)
        Directory.CreateDirectory(Path.GetDirectoryName(strFile))
        File.WriteAllBytes(strFile, If(objEncoding, New UTF8Encoding(False)).GetPreamble().Concat(If(objEncoding, New UTF8Encoding(False)).GetBytes(strText)).ToArray())
        Return strFile
    End Function

    ''' <summary>Sheet 1's rows below the header, as file name, row and content.</summary>
    Private Shared Function HitRows(objResult As SearchResult) As String()
        ' Dropping the inner path and sorting ordinally lets tests compare hits regardless of the
        ' order in which the sheet lists them.
        Return objResult.Hits.Skip(1).Select(Function(r) r(1) & "|" & r(2) & "|" & r(3)).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray()
    End Function

    <Fact>
    Public Sub EachFileIsReadInItsOwnCharacterCode()
        Dim strRoot As String = NewFolder()
        ' The line mixes full-width Japanese text with half-width katakana.
        Dim strLine As String = "日本語のキーワードを含む行ｶﾅ"
        ' Each file name is paired with the encoding used to write it; both UTF-16 entries get a
        ' byte order mark.
        Dim tblCodes As New Dictionary(Of String, Encoding) From {
            {"sjis.txt", Encoding.GetEncoding(932)}, {"euc.txt", Encoding.GetEncoding(51932)},
            {"jis.txt", Encoding.GetEncoding(50220)}, {"utf8.txt", New UTF8Encoding(False)},
            {"utf8bom.txt", New UTF8Encoding(True)}, {"utf16le.txt", New UnicodeEncoding(False, True)},
            {"utf16be.txt", New UnicodeEncoding(True, True)}}
        For Each kvp In tblCodes
            WriteFile(strRoot, kvp.Key, "first" & vbCrLf & strLine & vbCrLf, kvp.Value)
        Next
        ' A plain ASCII file is included as well.
        WriteFile(strRoot, "ascii.txt", "first" & vbCrLf & "plain ASCII keyword" & vbCrLf, Encoding.ASCII)
        SaveSettings()
        RunUi(Sub()
                  ' "ascii" only matches "plain ASCII keyword" if the case option is off.
                  Dim objResult = RunSearch(ShowMain(), strRoot, {"キーワード", "ascii"})
                  ' The expected content is strLine after a round trip through each file's own
                  ' encoding, so characters that an encoding cannot hold are expected as that
                  ' encoding gives them back.
                  Assert.Equal(tblCodes.Select(Function(k) k.Key & "|2|" & k.Value.GetString(k.Value.GetBytes(strLine))).Concat({"ascii.txt|2|plain ASCII keyword"}).OrderBy(Function(s) s, StringComparer.Ordinal),
                               HitRows(objResult))
              End Sub)
    End Sub

    <Fact>
    Public Sub CandidateFiles_FollowTheExtensionListOrTheDefaultExclusions_WithTheirInnerPath()
        Dim strRoot As String = NewFolder()
        ' jpg, PDF and xlsx files are excluded by default, while the file f with no extension is
        ' searched; sub and sub\deeper check inner paths at two depths.
        For Each strName In {"a.txt", "b.Csv", "c.jpg", "d.PDF", "e.xlsx", "f", Path.Combine("sub", "g.txt"), Path.Combine("sub", "deeper", "h.csv")}
            WriteFile(strRoot, strName, "key" & vbCrLf)
        Next
        Dim fncFiles As Func(Of SearchResult, String()) =
            Function(r) r.Files.Skip(1).Select(Function(f) f(0) & "|" & f(1) & "|" & f(2)).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray()
        SaveSettings()
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  ' Inner paths are relative to the root and joined with "/", such as
                  ' "sub/deeper".
                  Assert.Equal({"sub/deeper|h.csv|1", "sub|g.txt|1", "|a.txt|1", "|b.Csv|1", "|f|1"}, fncFiles(RunSearch(frmMain, strRoot, {"key"})))
                  ' With "csv,log", only csv files remain, and b.Csv matches despite its case.
                  Dim objResult = RunSearch(frmMain, strRoot, {"key"}, Sub() Ctl(Of TextBox)(frmMain, "TXT_EXT").Text = "csv,log")
                  Assert.Equal({"sub/deeper|h.csv|1", "|b.Csv|1"}, fncFiles(objResult))
                  ' A hit row is inner path, file name, line number and content.
                  Assert.Equal({"sub/deeper", "h.csv", "1", "key"}, objResult.Hits.Single(Function(r) r(1) = "h.csv"))
              End Sub)
    End Sub

    <Fact>
    Public Sub OrNeedsOneKeyword_AndNeedsEvery()
        Dim strRoot As String = NewFolder()
        WriteFile(strRoot, "f.txt", "apple banana" & vbCrLf & "apple" & vbCrLf & "cherry" & vbCrLf & "banana" & vbCrLf)
        SaveSettings()
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  Assert.Equal({"f.txt|1|apple banana", "f.txt|2|apple", "f.txt|4|banana"}, HitRows(RunSearch(frmMain, strRoot, {"apple", "banana"})))
                  Assert.Equal({"f.txt|1|apple banana"}, HitRows(RunSearch(frmMain, strRoot, {"apple", "banana"}, Sub() Ctl(Of RadioButton)(frmMain, "OPT_AND").Checked = True)))
              End Sub)
    End Sub

    <Fact>
    Public Sub CaseOption_InPlainAndInRegexMode()
        Dim strRoot As String = NewFolder()
        WriteFile(strRoot, "f.txt", "Hello World" & vbCrLf & "hello world" & vbCrLf & "HELLO" & vbCrLf)
        Dim tblAll = {"f.txt|1|Hello World", "f.txt|2|hello world", "f.txt|3|HELLO"}
        SaveSettings()
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  Dim chkCase = Ctl(Of CheckBox)(frmMain, "CHK_CASE")
                  Dim chkRegex = Ctl(Of CheckBox)(frmMain, "CHK_REGEX")
                  Assert.Equal(tblAll, HitRows(RunSearch(frmMain, strRoot, {"hello"}, Sub() chkCase.Checked = False)))
                  Assert.Equal({"f.txt|2|hello world"}, HitRows(RunSearch(frmMain, strRoot, {"hello"}, Sub() chkCase.Checked = True)))
                  ' "^hel+o" with the case option off matches all three, so in regex mode the
                  ' option also controls the pattern's case.
                  Assert.Equal(tblAll, HitRows(RunSearch(frmMain, strRoot, {"^hel+o"}, Sub()
                                                                                            chkCase.Checked = False
                                                                                            chkRegex.Checked = True
                                                                                        End Sub)))
                  Assert.Equal({"f.txt|1|Hello World", "f.txt|2|hello world"}, HitRows(RunSearch(frmMain, strRoot, {"^hello\s"}, Sub()
                                                                                                                                 chkCase.Checked = False
                                                                                                                                 chkRegex.Checked = True
                                                                                                                             End Sub)))
                  Assert.Equal({"f.txt|1|Hello World"}, HitRows(RunSearch(frmMain, strRoot, {"^H[a-z]+ W"}, Sub()
                                                                                                                chkCase.Checked = True
                                                                                                                chkRegex.Checked = True
                                                                                                            End Sub)))
              End Sub)
    End Sub

    <Fact>
    Public Sub PrevNextOption_AddsTheLinesBeforeAndAfter()
        Dim strRoot As String = NewFolder()
        ' The second line has spaces around it, and the last line has no final line break.
        WriteFile(strRoot, "f.txt", "key first" & vbCrLf & "  second  " & vbCrLf & "third key" & vbCrLf & "last key")
        SaveSettings()
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  Assert.Equal({"f.txt|1|key first" & vbLf & "second", "f.txt|3|second" & vbLf & "third key" & vbLf & "last key", "f.txt|4|third key" & vbLf & "last key"},
                               HitRows(RunSearch(frmMain, strRoot, {"key"}, Sub() Ctl(Of CheckBox)(frmMain, "CHK_PREV_NEXT").Checked = True)))
              End Sub)
    End Sub

    <Fact>
    Public Sub LineBreakModes_SplitLinesAndNumberRows()
        Dim strRoot As String = NewFolder()
        ' The breaks are a lone LF, a CRLF and a lone CR.
        WriteFile(strRoot, "f.txt", "a key" & vbLf & "b key" & vbCrLf & "c" & vbCr & "d key")
        SaveSettings()
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  Dim cboNewLine = Ctl(Of ComboBox)(frmMain, "CBO_NEWLINE")
                  Dim tblCrRows = {"f.txt|1|a key" & vbLf & "b key", "f.txt|3|d key"}
                  Assert.Equal(tblCrRows, HitRows(RunSearch(frmMain, strRoot, {"key"}, Sub() cboNewLine.SelectedIndex = 0)))
                  Assert.Equal(tblCrRows, HitRows(RunSearch(frmMain, strRoot, {"key"}, Sub() cboNewLine.SelectedIndex = 1)))
                  Assert.Equal({"f.txt|1|a key", "f.txt|2|b key", "f.txt|3|c" & vbCr & "d key"},
                               HitRows(RunSearch(frmMain, strRoot, {"key"}, Sub() cboNewLine.SelectedIndex = 2)))
              End Sub)
    End Sub

    <Fact>
    Public Sub LongLine_IsCutAt910Characters()
        Dim strRoot As String = NewFolder()
        ' str910 is exactly 910 characters long, and str911 is 911.
        Dim str910 As String = "key" & New String("x"c, 907)
        Dim str911 As String = "key" & New String("y"c, 908)
        WriteFile(strRoot, "f.txt", str910 & vbCrLf & str911 & vbCrLf)
        SaveSettings()
        RunUi(Sub()
                  ' A 910-character line is kept whole; the 911-character line becomes its first
                  ' 906 characters plus "....", which is again 910.
                  Assert.Equal({"f.txt|1|" & str910, "f.txt|2|" & str911.Substring(0, 906) & "...."},
                               HitRows(RunSearch(ShowMain(), strRoot, {"key"})))
              End Sub)
    End Sub

    <Fact>
    Public Sub NoCandidateFileOrNoHit_SaysSo_AndOutputsNothing()
        Dim strRoot As String = NewFolder()
        ' The only file is a jpg, which is excluded by default, so there is no candidate file.
        WriteFile(strRoot, "picture.jpg", "key")
        SaveSettings()
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  Dim objResult = RunSearch(frmMain, strRoot, {"key"})
                  ' Messages(0) is the confirmation; the second box gives the reason.
                  Assert.Equal("探索対象となるファイルが１つもありません。", objResult.Messages(1))
                  ' No sheet file is written, so ReadSheet returns an empty list.
                  Assert.Empty(objResult.Files)
                  ' Now there is a candidate file, but it holds no keyword.
                  WriteFile(strRoot, "text.txt", "nothing here")
                  objResult = RunSearch(frmMain, strRoot, {"key"})
                  Assert.Equal("対象となるキーワードは１件もありません。", objResult.Messages(1))
                  Assert.Equal(2, objResult.Messages.Count)
                  Assert.Empty(objResult.Files)
                  ' Return value 0: the title is not stored.
                  Assert.Empty(Ctl(Of ComboBox)(frmMain, "CBO_SYSTEM_TITLE").Items)
                  ' The search has ended: Esc closes the main window again.
                  PauseClicks()
                  ' Esc is handled again and closes the window once the search has ended.
                  PressKey(frmMain, Keys.Escape)
                  Assert.True(frmMain.IsDisposed)
              End Sub)
    End Sub
End Class
