Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

' The whole run shares one process and one UI thread: tests must not run in parallel.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's forms on one UI thread, as a user would.</summary>
Friend Module UiHelper
    Private ReadOnly g_queUi As New BlockingCollection(Of Action)
    Private g_thdUi As Thread

    ''' <summary>
    ''' Runs the body on the UI thread that every test shares, as the program's one main thread
    ''' (My.Application and the settings saved with it belong to that thread).
    ''' </summary>
    Friend Sub RunUi(body As Action)
        SyncLock g_queUi
            If g_thdUi Is Nothing Then
                g_thdUi = New Thread(Sub()
                                         For Each actWork As Action In g_queUi.GetConsumingEnumerable()
                                             actWork()
                                         Next
                                     End Sub) With {.IsBackground = True}
                g_thdUi.SetApartmentState(ApartmentState.STA)
                g_thdUi.Start()
            End If
        End SyncLock
        Dim errBody As Exception = Nothing
        Using evtDone As New ManualResetEventSlim()
            g_queUi.Add(Sub()
                            Try
                                body()
                            Catch ex As Exception
                                errBody = ex
                            Finally
                                For Each frmLeft As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                    frmLeft.Dispose()
                                Next
                                evtDone.Set()
                            End Try
                        End Sub)
            evtDone.Wait()
        End Using
        If errBody IsNot Nothing Then Throw New Exception(errBody.ToString())
    End Sub

    ''' <summary>Lets the message loop run for the given time.</summary>
    Friend Sub Pump(intMilliseconds As Integer)
        Dim swWatch As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While swWatch.ElapsedMilliseconds < intMilliseconds
    End Sub

    ''' <summary>Waits long enough that the next click is not taken for the second half of a double click.</summary>
    Friend Sub PauseClicks()
        Pump(SystemInformation.DoubleClickTime + 100)
    End Sub

    ''' <summary>
    ''' Runs the action; each message box that it opens is answered in turn with the next result
    ''' (None: left open for the program to close; OK once the results run out). Returns the
    ''' texts of the boxes seen.
    ''' </summary>
    Friend Function Answering(action As Action, ParamArray tblAnswers() As DialogResult) As List(Of String)
        Dim lstTexts As New List(Of String)
        Dim lstSeen As New List(Of Form)
        Dim swOpen As New Stopwatch                                 ' since the last box opened
        Using tmrWatch As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler tmrWatch.Tick,
                Sub()
                    For Each frmBox As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                        If lstSeen.Contains(frmBox) AndAlso frmBox.Visible AndAlso swOpen.ElapsedMilliseconds > 5000 Then
                            lstTexts.Add("(still open after 5 seconds)")
                            frmBox.Close()
                        End If
                        If frmBox.GetType().Name <> "MessageBoxForm" OrElse lstSeen.Contains(frmBox) OrElse Not frmBox.Visible Then Continue For
                        swOpen.Restart()
                        lstSeen.Add(frmBox)
                        lstTexts.Add(CStr(frmBox.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frmBox)))
                        Dim intAnswer As DialogResult = If(lstSeen.Count <= tblAnswers.Length, tblAnswers(lstSeen.Count - 1), DialogResult.OK)
                        ' A box without the button asked for is answered with its first, so that no test hangs.
                        Dim tblButtons() As Button = frmBox.Controls.OfType(Of Button)().ToArray()
                        Dim btnAnswer As Button = If(tblButtons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = intAnswer.ToString()), tblButtons(0))
                        If intAnswer <> DialogResult.None Then btnAnswer.PerformClick()
                    Next
                End Sub
            tmrWatch.Start()
            action()
            Pump(100)
        End Using
        Return lstTexts
    End Function

    ''' <summary>A control of the form, by its name.</summary>
    Friend Function Ctl(Of T As Control)(frmOwner As Form, strName As String) As T
        Return CType(frmOwner.Controls.Find(strName, True)(0), T)
    End Function

    ''' <summary>Drops files on a control as the mouse would.</summary>
    Friend Sub DropFiles(ctlTarget As Control, ParamArray tblPaths() As String)
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, tblPaths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctlTarget, {e})
    End Sub

    ''' <summary>Presses a key that the form handles (Esc, Enter).</summary>
    Friend Sub PressKey(frmTarget As Form, intKey As Keys)
        GetType(Form).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmTarget, {intKey})
    End Sub

    ''' <summary>Types a text into a combo box's edit field, as keys typed there do.</summary>
    Friend Sub TypeText(cboTarget As ComboBox, strText As String)
        Dim txtEdit As TextBox = CType(GetType(ComboBox).GetField("textbox_ctrl", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(cboTarget), TextBox)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(txtEdit, {New KeyPressEventArgs(strText(0))})
        txtEdit.Text = strText
    End Sub

    ''' <summary>Stored settings as a test starts from: the given titles (title, root, extensions).</summary>
    Friend Sub SaveSettings(ParamArray tblSystems()() As String)
        RunUi(Sub()
                  With TextSearchKeywords1.My.MySettings.Default
                      .Reset()
                      .UpgradeRequired = False
                      .Title = New Specialized.StringCollection
                      .RootPath = New Specialized.StringCollection
                      .Extentions = New Specialized.StringCollection
                      For Each tblSystem() As String In tblSystems
                          .Title.Add(tblSystem(0))
                          .RootPath.Add(tblSystem(1))
                          .Extentions.Add(tblSystem(2))
                      Next
                      .Save()
                  End With
              End Sub)
    End Sub

    ''' <summary>The main window as the program creates it, shown and ready for clicks.</summary>
    Friend Function ShowMain() As frmTextSearchKeywords1
        Dim frmMain As New frmTextSearchKeywords1()
        frmMain.Show()
        PauseClicks()
        Return frmMain
    End Function

    ''' <summary>The text of the main window's status line.</summary>
    Friend Function StatusText(frmMain As Form) As String
        Return Ctl(Of StatusStrip)(frmMain, "StatusStrip1").Items("STS_STATUS").Text
    End Function

    ''' <summary>Clicks a menu item of the main window.</summary>
    Friend Sub ClickMenu(frmMain As Form, strName As String)
        frmMain.MainMenuStrip.Items(strName).PerformClick()
    End Sub

    ''' <summary>Pastes lines into the keyword grid with its menu テキストをまとめて貼り付け.</summary>
    Friend Sub PasteKeywords(frmMain As Form, ParamArray tblKeywords() As String)
        Clipboard.SetText(String.Join(vbCrLf, tblKeywords))
        Ctl(Of DataGridView)(frmMain, "DGV_KEYWORDS").ContextMenuStrip.Items("CMS_PASTE").PerformClick()
    End Sub

    ''' <summary>The keywords in the grid.</summary>
    Friend Function Keywords(frmMain As Form) As String()
        Return Ctl(Of DataGridView)(frmMain, "DGV_KEYWORDS").Rows.Cast(Of DataGridViewRow)().
            Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    ''' <summary>
    ''' Runs 処理開始 on the main window with the title "Search", the root folder and the pasted
    ''' keywords; the options action then sets what else the test needs. The confirmation is
    ''' answered with the first answer (Yes by default), later boxes in turn. The Excel stand-in
    ''' writes its sheets into a new folder.
    ''' </summary>
    Friend Function RunSearch(frmMain As Form, strRoot As String, tblKeywords() As String,
                              Optional actOptions As Action = Nothing,
                              Optional tblAnswers() As DialogResult = Nothing) As SearchResult
        Dim strSheets As String = NewFolder()
        Environment.SetEnvironmentVariable("EXCEL_STUB_DIR", strSheets)
        PauseClicks()
        Ctl(Of ComboBox)(frmMain, "CBO_SYSTEM_TITLE").Text = "Search"
        Ctl(Of TXT_PATHNAME)(frmMain, "CCN_PATHNAME").PathName = strRoot
        Ctl(Of TextBox)(frmMain, "TXT_EXT").Text = String.Empty
        PasteKeywords(frmMain, tblKeywords)
        If actOptions IsNot Nothing Then actOptions()
        Dim objResult As New SearchResult
        objResult.Messages = Answering(Sub() Ctl(Of Button)(frmMain, "BTN_OK").PerformClick(), If(tblAnswers, {DialogResult.Yes}))
        objResult.Hits = ReadSheet(Path.Combine(strSheets, "キーワード使用一覧.tsv"))
        objResult.Files = ReadSheet(Path.Combine(strSheets, "ファイル別状況.tsv"))
        Return objResult
    End Function

    ''' <summary>The rows of a sheet that the Excel stand-in wrote (tab separated, quoted where needed).</summary>
    Friend Function ReadSheet(strFile As String) As List(Of String())
        Dim lstRows As New List(Of String())
        If Not File.Exists(strFile) Then Return lstRows
        Dim strText As String = File.ReadAllText(strFile)
        Dim lstCells As New List(Of String)
        Dim sbCell As New Text.StringBuilder
        Dim blnQuoted As Boolean = False
        For i As Integer = 0 To strText.Length - 1
            Dim chrWork As Char = strText(i)
            If chrWork = """"c AndAlso blnQuoted AndAlso i + 1 < strText.Length AndAlso strText(i + 1) = """"c Then
                sbCell.Append(chrWork)
                i += 1
            ElseIf chrWork = """"c Then
                blnQuoted = Not blnQuoted
            ElseIf Not blnQuoted AndAlso (chrWork = vbTab OrElse chrWork = vbLf) Then
                lstCells.Add(sbCell.ToString())
                sbCell.Clear()
                If chrWork = vbLf Then
                    lstRows.Add(lstCells.ToArray())
                    lstCells.Clear()
                End If
            Else
                sbCell.Append(chrWork)
            End If
        Next
        Return lstRows
    End Function

    ''' <summary>A new empty temporary folder.</summary>
    Friend Function NewFolder() As String
        Dim strPath As String = Path.Combine(Path.GetTempPath(), "tsk1-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strPath)
        Return strPath
    End Function
End Module

''' <summary>What one 処理開始 showed and wrote: message texts and the two sheets' rows.</summary>
Friend Class SearchResult
    Friend Messages As List(Of String)
    Friend Hits As List(Of String())
    Friend Files As List(Of String())
End Class
