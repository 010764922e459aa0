''' <summary>処理開始 through the main window, with the Excel stand-in beside the program.</summary>
Public Class ExcelOutputTests
    ''' <summary>
    ''' Yes answers the confirmation box that 処理開始 opens before it searches.
    ''' </summary>
    Private Const Yes As DialogResult = DialogResult.Yes

    Private Shared Function MakeFiles() As String
        Dim strRoot As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(strRoot, "sub"))
        File.WriteAllText(Path.Combine(strRoot, "a.txt"), "one key" & vbCrLf & "none" & vbCrLf & "two key" & vbCrLf)
        File.WriteAllText(Path.Combine(strRoot, "sub", "b.txt"), "key three" & vbCrLf)
        Return strRoot
    End Function

    <Fact>
    Public Sub Start_WritesBothSheets_StoresTheTitle_AndTheTimeMessageClosesItself()
        Dim strRoot As String = MakeFiles()
        SaveSettings()
        RunUi(Sub()
                  Dim frmMain = ShowMain()
                  ' Runs the same search twice, once with each instance option button checked, and
                  ' expects identical sheets and messages both times.
                  For Each blnNewInstance In {True, False}
                      ' The answers are Yes for the confirmation and then None, so Answering
                      ' records the end message without clicking it and leaves the program to
                      ' close it.
                      Dim objResult = RunSearch(frmMain, strRoot, {"key"},
                                                Sub() Ctl(Of RadioButton)(frmMain, If(blnNewInstance, "OPT_NEW_INSTANCE", "OPT_OLD_INSTANCE")).Checked = True,
                                                {Yes, DialogResult.None})
                      Assert.Equal({"内部パス", "ファイル名", "行", "内容"}, objResult.Hits(0))
                      ' The expected order puts sub's b.txt before the root's a.txt, and a.txt's
                      ' hits by line; the inner path is empty for a file lying directly in the
                      ' root.
                      Assert.Equal({"sub|b.txt|1|key three", "|a.txt|1|one key", "|a.txt|3|two key"}, objResult.Hits.Skip(1).Select(Function(r) String.Join("|", r)))
                      Assert.Equal({"内部パス", "ファイル名", "発見数"}, objResult.Files(0))
                      Assert.Equal({"sub|b.txt|1", "|a.txt|2"}, objResult.Files.Skip(1).Select(Function(r) String.Join("|", r)))
                      ' The two boxes are the confirmation and the end message.
                      Assert.Equal(2, objResult.Messages.Count)
                      Assert.StartsWith("処理が終了しました。" & vbCrLf & "処理時間は ", objResult.Messages(1))
                      ' The typed title "Search" appears in the list only once, even after the
                      ' second run.
                      Assert.Equal({"Search"}, Ctl(Of ComboBox)(frmMain, "CBO_SYSTEM_TITLE").Items.Cast(Of String)())
                  Next
              End Sub)
    End Sub

    <Fact>
    Public Sub MoreHitsThanTheSheetHolds_WarnsWithTheRealCount_AndCutsTheRows()
        Dim strRoot As String = MakeFiles()
        File.WriteAllText(Path.Combine(strRoot, "c.txt"), "key 4" & vbCrLf & "key 5" & vbCrLf)
        SaveSettings()
        ' EXCEL_STUB_ROWS limits the sheet to 4 rows, while the folder holds 5 hits: 2 in a.txt, 1
        ' in b.txt and 2 in c.txt.
        Environment.SetEnvironmentVariable("EXCEL_STUB_ROWS", "4")
        Try
            RunUi(Sub()
                      Dim frmMain = ShowMain()
                      Dim objResult = RunSearch(frmMain, strRoot, {"key"})
                      Assert.Equal("実際の件数は、5件です。" & vbCrLf & "※Excelの収容限度を超えました。", objResult.Messages(1))
                      Assert.Equal(2, objResult.Messages.Count)
                      ' The 4 rows include the header, so only 3 hit rows remain.
                      Assert.Equal(4, objResult.Hits.Count)
                      ' Return value 2 stores the title too.
                      Assert.Equal({"Search"}, Ctl(Of ComboBox)(frmMain, "CBO_SYSTEM_TITLE").Items.Cast(Of String)())
                  End Sub)
        Finally
            ' Cleared in Finally so that later tests get the default row limit even if an
            ' assertion fails.
            Environment.SetEnvironmentVariable("EXCEL_STUB_ROWS", Nothing)
        End Try
    End Sub
End Class
