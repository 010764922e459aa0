''' <summary>The main window's jobs, through frmTextSearchKeywords1 as the program creates it.</summary>
Public Class MainFormTests
    ''' <summary>
    ''' OK answers boxes that carry only a message.
    ''' </summary>
    Private Const OK As DialogResult = DialogResult.OK
    Private Const Yes As DialogResult = DialogResult.Yes

    <Fact>
    Public Sub Start_BringsBackSavedTitleOptionsAndPlace_AndShowsVersion()
        Dim strRoot As String = NewFolder()
        ' One stored title with its root folder and extension list; SaveSettings resets every
        ' other setting.
        SaveSettings({"System A", strRoot, "TXT,CSV"})
        RunUi(Sub()
                  ' The options are saved after SaveSettings and before the window is created, so
                  ' the form can only get them from stored settings.
                  With TextSearchKeywords1.My.MySettings.Default
                      .UCase = True
                      .PrevNext = True
                      ' The stored value 2 must come back as the line break combo's selected
                      ' index.
                      .NewLine = 2
                      .FormLocation = New Point(60, 50)
                      .Save()
                  End With
                  Dim frmMain = ShowMain()
                  Dim cboTitle = Ctl(Of ComboBox)(frmMain, "CBO_SYSTEM_TITLE")
                  ' With a single stored title, that title is both listed and selected at start.
                  Assert.Equal({"System A"}, cboTitle.Items.Cast(Of String)())
                  Assert.Equal("System A", cboTitle.Text)
                  Assert.Equal(strRoot, Ctl(Of TXT_PATHNAME)(frmMain, "CCN_PATHNAME").PathName)
                  Assert.Equal("TXT,CSV", Ctl(Of TextBox)(frmMain, "TXT_EXT").Text)
                  Assert.True(Ctl(Of CheckBox)(frmMain, "CHK_CASE").Checked)
                  Assert.True(Ctl(Of CheckBox)(frmMain, "CHK_PREV_NEXT").Checked)
                  Assert.False(Ctl(Of CheckBox)(frmMain, "CHK_REGEX").Checked)
                  Assert.Equal(2, Ctl(Of ComboBox)(frmMain, "CBO_NEWLINE").SelectedIndex)
                  Assert.Equal(New Point(60, 50), frmMain.Location)
                  ' The status line ends with the program assembly's version in the form "(Ver…)".
                  Assert.EndsWith("(Ver" & GetType(frmTextSearchKeywords1).Assembly.GetName().Version.ToString() & ")", StatusText(frmMain))
                  frmMain.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub Start_WithoutExcel_SaysSoAndCloses()
        SaveSettings()
        ' ExcelStub.dll lies beside the program's assembly; renaming it makes Excel unavailable to
        ' the program at start.
        Dim strStub As String = Path.Combine(Path.GetDirectoryName(GetType(frmTextSearchKeywords1).Assembly.Location), "ExcelStub.dll")
        File.Move(strStub, strStub & ".away")
        Try
            RunUi(Sub()
                      Dim frmMain As frmTextSearchKeywords1 = Nothing
                      ' ShowMain runs inside Answering because the message appears while the
                      ' window is starting; OK is the answer.
                      Dim lstTexts = Answering(Sub() frmMain = ShowMain(), OK)
                      Assert.Contains("Excel", Assert.Single(lstTexts))
                      ' Once the message is answered, the window has closed itself.
                      Assert.True(frmMain.IsDisposed)
                  End Sub)
        Finally
            ' Restored in Finally so that every later test can find Excel again.
            File.Move(strStub & ".away", strStub)
        End Try
    End Sub

    <Fact>
    Public Sub ChoosingSavedTitle_FillsFolderAndExtensions_TypingNewTitleClearsThem()
        Dim strRoot1 As String = NewFolder()
        Dim strRoot2 As String = NewFolder()
        SaveSettings({"One", strRoot1, "TXT"}, {"Two", strRoot2, "VB,CS"})
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  Dim cboTitle = Ctl(Of ComboBox)(frmMain, "CBO_SYSTEM_TITLE")
                  Dim txtPath = Ctl(Of TXT_PATHNAME)(frmMain, "CCN_PATHNAME")
                  ' With two stored titles, no folder is filled in at start.
                  Assert.Equal(String.Empty, txtPath.PathName)
                  ' Choosing "Two" fills in that title's stored root folder and extensions.
                  cboTitle.SelectedIndex = 1
                  Assert.Equal(strRoot2, txtPath.PathName)
                  Assert.Equal("VB,CS", Ctl(Of TextBox)(frmMain, "TXT_EXT").Text)
                  ' TypeText sends a key press and then the text, as typing would, so the window
                  ' treats "Three" as a new title without stored values.
                  TypeText(cboTitle, "Three")
                  Assert.Equal(String.Empty, txtPath.PathName)
                  Assert.Equal(String.Empty, Ctl(Of TextBox)(frmMain, "TXT_EXT").Text)
                  frmMain.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub Start_WithFaultyInput_ShowsEveryMessageInOneBox_AndStartsNothing()
        SaveSettings()
        Dim strRoot As String = NewFolder()
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  Dim btnOK = Ctl(Of Button)(frmMain, "BTN_OK")
                  ' A folder that does not exist gives a different message from an empty folder
                  ' box.
                  Ctl(Of TXT_PATHNAME)(frmMain, "CCN_PATHNAME").PathName = Path.Combine(strRoot, "missing")
                  ' The empty item between the two commas makes the extension list invalid.
                  Ctl(Of TextBox)(frmMain, "TXT_EXT").Text = "TXT,,CSV"
                  ' Title and keywords are also left empty, so all four checks fail; they are
                  ' expected in one box, joined by CRLF, in this order.
                  Dim lstTexts = Answering(Sub() btnOK.PerformClick(), OK)
                  Assert.Equal({"「タイトル」が入力されていません。",
                                "「ルートフォルダ」のフォルダが存在しません。",
                                "「拡張子」の指定が正しくありません。",
                                "「検索キーワード」が指定されていません。"},
                               Assert.Single(lstTexts).Split({vbCrLf}, StringSplitOptions.None))

                  ' Waiting here keeps the next click on BTN_OK from being ignored as the second
                  ' half of a double click.
                  PauseClicks()
                  Ctl(Of ComboBox)(frmMain, "CBO_SYSTEM_TITLE").Text = "T"
                  Ctl(Of TXT_PATHNAME)(frmMain, "CCN_PATHNAME").PathName = String.Empty
                  ' ";" is rejected as a separator, which gives a different message from an empty
                  ' item.
                  Ctl(Of TextBox)(frmMain, "TXT_EXT").Text = "TXT;CSV"
                  ' "Key" and "KEY" differ only in case, yet they are expected to count as
                  ' duplicates.
                  PasteKeywords(frmMain, "Key", "KEY")
                  lstTexts = Answering(Sub() btnOK.PerformClick(), OK)
                  ' The title is now filled, so only three messages remain.
                  Assert.Equal({"「ルートフォルダ」が指定されていません。",
                                "「拡張子」に使用できない文字(記号)が指定されています。",
                                "「検索キーワード」が重複しています。"},
                               Assert.Single(lstTexts).Split({vbCrLf}, StringSplitOptions.None))
                  frmMain.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub ClearKeywords_AfterConfirmation_EmptiesTheGrid()
        SaveSettings()
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  PasteKeywords(frmMain, "alpha", "beta")
                  ' Yes confirms the clearing; any other answer would leave the grid as it was.
                  Dim lstTexts = Answering(Sub() ClickMenu(frmMain, "MNU_CLEAR_KEYWORD"), Yes)
                  Assert.StartsWith("「検索キーワード」を消去します。", Assert.Single(lstTexts))
                  Assert.Empty(Keywords(frmMain))
                  frmMain.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub PasteText_MakesEachNonEmptyLineAKeyword()
        SaveSettings()
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  PasteKeywords(frmMain, "old")
                  ' The text holds an empty line, a lone CR and a final CRLF; only the three
                  ' non-empty lines are expected, so a lone CR also counts as a line break.
                  Clipboard.SetText("first" & vbCrLf & vbCrLf & "second" & vbCr & "third" & vbCrLf)
                  ' Pasting replaces the existing keyword "old" instead of adding to it.
                  Ctl(Of DataGridView)(frmMain, "DGV_KEYWORDS").ContextMenuStrip.Items("CMS_PASTE").PerformClick()
                  Ctl(Of Button)(frmMain, "BTN_OK").Focus()
                  Assert.Equal({"first", "second", "third"}, Keywords(frmMain))
                  frmMain.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub TextFileDroppedOnGrid_ItsLinesBecomeTheKeywords()
        SaveSettings()
        ' The extension is in upper case and the lines end with LF only.
        Dim strFile As String = Path.Combine(NewFolder(), "keys.TXT")
        File.WriteAllText(strFile, "キーワード1" & vbLf & "Keyword2" & vbLf)
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  ' The dropped file's lines replace the grid's contents.
                  DropFiles(Ctl(Of DataGridView)(frmMain, "DGV_KEYWORDS"), strFile)
                  Assert.Equal({"キーワード1", "Keyword2"}, Keywords(frmMain))
                  frmMain.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub FolderDroppedOnWindowOrPathBox_BecomesTheRootFolder()
        SaveSettings()
        Dim strFolder1 As String = NewFolder()
        Dim strFolder2 As String = NewFolder()
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  Dim txtPath = Ctl(Of TXT_PATHNAME)(frmMain, "CCN_PATHNAME")
                  ' A folder dropped on the window itself and one dropped on the path box must
                  ' both set the root folder.
                  DropFiles(frmMain, strFolder1)
                  Assert.Equal(strFolder1, txtPath.PathName)
                  DropFiles(txtPath, strFolder2)
                  Assert.Equal(strFolder2, txtPath.PathName)
                  frmMain.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub BrowseButton_ChosenFolderBecomesTheRootFolder()
        SaveSettings()
        Dim strParent As String = NewFolder()
        Dim strChild As String = Path.Combine(strParent, "child")
        Directory.CreateDirectory(strChild)
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  Dim txtPath = Ctl(Of TXT_PATHNAME)(frmMain, "CCN_PATHNAME")
                  ' BTN_PATHNAME's click opens a modal folder dialog and does not return until it
                  ' closes, so this timer, which ticks inside the dialog's message loop, operates
                  ' the dialog.
                  Dim tmrChoose As New Windows.Forms.Timer With {.Interval = 200}
                  AddHandler tmrChoose.Tick,
                      Sub()
                          ' The dialog is the one visible open form that is not the main window;
                          ' until it appears, the tick does nothing.
                          Dim frmDialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f IsNot frmMain)
                          If frmDialog Is Nothing Then Return
                          ' Stopped first so that later ticks do not re-enter while the nested
                          ' Pump below runs the message loop.
                          tmrChoose.Stop()
                          ' Opens folder after folder down to the one wanted, as a user clicks through the tree.
                          Dim tvwFolders = frmDialog.Controls.OfType(Of TreeView)().First()
                          ' RealPath is read through reflection because the property is on the
                          ' dialog's node type, not on TreeNode.
                          Dim fncPath As Func(Of TreeNode, String) = Function(n) CStr(n.GetType().GetProperty("RealPath").GetValue(n))
                          Dim nodFolder As TreeNode = tvwFolders.Nodes(0)
                          ' Each pass expands the node, pumps so its children load, and then moves
                          ' to the child whose path is the longest prefix of strChild ending at a
                          ' "/"; for example, "/tmp" matches "/tmp/x/child/" but "/tm" does not,
                          ' and if no child matches, the "My Computer" node is taken.
                          Do Until fncPath(nodFolder) = strChild
                              nodFolder.Expand()
                              Pump(100)
                              nodFolder = nodFolder.Nodes.Cast(Of TreeNode)().
                                  Where(Function(n) Not String.IsNullOrEmpty(fncPath(n)) AndAlso (strChild & "/").StartsWith(fncPath(n).TrimEnd("/"c) & "/")).
                                  OrderByDescending(Function(n) fncPath(n).Length).
                                  DefaultIfEmpty(nodFolder.Nodes.Cast(Of TreeNode)().FirstOrDefault(Function(n) n.Text = "My Computer")).First()
                          Loop
                          ' Selecting the node sets the folder that the dialog's OK returns.
                          tvwFolders.SelectedNode = nodFolder
                          frmDialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                      End Sub
                  tmrChoose.Start()
                  Ctl(Of Button)(frmMain, "BTN_PATHNAME").PerformClick()
                  ' By now the dialog has closed and the click has returned, so the timer is no
                  ' longer needed.
                  tmrChoose.Dispose()
                  Assert.Equal(strChild, txtPath.PathName)
                  frmMain.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub EscCloses_DeletedTitleAndOptionsAndPlaceAreSaved_NextStartShowsThem()
        ' "Old" is deleted below; "Kept" must survive with its empty extension list.
        SaveSettings({"Old", NewFolder(), "TXT"}, {"Kept", NewFolder(), ""})
        Dim errIdle As Exception = Nothing
        RunUi(Sub()
                  ' Idle fires again and again; the flag makes the work happen once.
                  Dim blnStarted As Boolean = False
                  AddHandler Application.Idle,
                      Sub()
                          ' It also waits until the program's Main has opened its window.
                          If blnStarted OrElse Application.OpenForms.Count = 0 Then Return
                          blnStarted = True
                          ' The only open form at that point is the window that Main created.
                          Dim frmMain = Application.OpenForms(0)
                          Try
                          PauseClicks()
                          Ctl(Of ComboBox)(frmMain, "CBO_SYSTEM_TITLE").SelectedIndex = 0
                          Dim lstTexts = Answering(Sub() ClickMenu(frmMain, "MNU_DELETE_TITLE"), Yes)
                          Assert.StartsWith("システムタイトル「Old」を削除します。", Assert.Single(lstTexts))
                          Ctl(Of CheckBox)(frmMain, "CHK_REGEX").Checked = True
                          Ctl(Of CheckBox)(frmMain, "CHK_WORDWRAP").Checked = True
                          frmMain.Location = New Point(80, 70)
                          PauseClicks()
                          Catch ex As Exception
                              errIdle = ex
                          End Try
                          ' BeginInvoke lets the message loop process Esc after this Idle handler
                          ' has returned.
                          frmMain.BeginInvoke(Sub() PressKey(frmMain, Keys.Escape))
                      End Sub
                  ' The program's own start: Main runs My.Application until the main window closes.
                  GetType(frmTextSearchKeywords1).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
              End Sub)
        ' Rethrown outside RunUi, once the program has exited.
        If errIdle IsNot Nothing Then Throw errIdle
        RunUi(Sub()
                  ' Reload discards the values in memory and reads the stored ones, so the checks
                  ' below only pass if closing the window saved them.
                  TextSearchKeywords1.My.MySettings.Default.Reload()
                  Dim frmMain = ShowMain()
                  ' The deleted "Old" is gone, and only "Kept" remains.
                  Assert.Equal({"Kept"}, Ctl(Of ComboBox)(frmMain, "CBO_SYSTEM_TITLE").Items.Cast(Of String)())
                  Assert.True(Ctl(Of CheckBox)(frmMain, "CHK_REGEX").Checked)
                  Assert.True(Ctl(Of CheckBox)(frmMain, "CHK_WORDWRAP").Checked)
                  Assert.Equal(New Point(80, 70), frmMain.Location)
                  frmMain.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub SecondClickWithinDoubleClickTime_DoesNotRunTheJobTwice()
        SaveSettings()
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  Dim btnOK = Ctl(Of Button)(frmMain, "BTN_OK")
                  ' Two clicks in a row with empty input; two OK answers are offered, but only one
                  ' error box is expected, so the second click must do nothing.
                  Dim lstTexts = Answering(Sub()
                                               btnOK.PerformClick()
                                               btnOK.PerformClick()
                                           End Sub, OK, OK)
                  Assert.Single(lstTexts)
                  ' After a pause longer than the double-click time, a click works again.
                  PauseClicks()
                  Assert.Single(Answering(Sub() btnOK.PerformClick(), OK))
                  frmMain.Close()
              End Sub)
    End Sub
End Class
