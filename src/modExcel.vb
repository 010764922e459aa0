''' <summary>
''' Late-bound Excel automation helpers: checking that Excel can start, getting an application and a
''' new workbook, pausing screen updates and handing the result to the user. A caller gets objExcel
''' and objWBK from FP_GetWorkbook, may call GP_ExcelStopScreenUpdate while filling the book, then
''' passes both to GP_SuspendExcelProc, which restores screen updating, shows or quits Excel, and
''' releases and clears both references. FP_CheckExcelInstalled, the failure path of FP_GetWorkbook
''' and GP_SuspendExcelProc all end in GP_ReleaseExcelObject. The constants are numeric Excel values
''' for use with these Object-typed references.
''' </summary>
Friend Module modExcel
    '***************************************************************
    '   Excel定数
    '***************************************************************
    Friend Const xlTop As Integer = -4160                               '上(上罫線、上詰め)
    Friend Const xlPortrait As Integer = 1                              '縦
    Friend Const xlLandscape As Integer = 2                             '横

    '***************************************************************
    '   Excel操作
    '***************************************************************
    '''<summary>Excelが起動できるか確認</summary>
    ''' <param name="objOwner">オーナーフォーム</param>
    ''' <param name="blnShowMessage">True: 起動できない場合はメッセージを表示</param>
    ''' <returns>True: 起動可能, False: 起動不可</returns>
    ''' <remarks></remarks>
    Friend Function FP_CheckExcelInstalled(ByVal objOwner As Form, ByVal blnShowMessage As Boolean) As Boolean
        Dim objExcel As Object = Nothing                                '.Application
        Try
            objExcel = CreateObject("Excel.Application")                'Excel起動
            ' Quitting at once means only the ability to create the automation object is tested.
            objExcel.Quit()                                             'Excel終了
            Return True
        Catch ex As Exception
            ' objOwner.Text is read for the caption, so objOwner must not be Nothing when a
            ' message is requested.
            If blnShowMessage = True Then
                MessageBox2.DialogShow(objOwner, "Microsoft Excelが起動できません。" & vbCrLf &
                                        "Excelがインストールされているか確認して下さい。",
                                        objOwner.Text, MessageBoxButtons.OK,
                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
            Return False
        Finally
            ' Finally also runs after Return True, so the reference is released on both paths; if
            ' creation failed objExcel is still Nothing and is only cleared.
            GP_ReleaseExcelObject(objExcel)
        End Try
    End Function
    '''<summary>Excelを起動して新しいブックを取得</summary>
    ''' <param name="objOwner">オーナーフォーム</param>
    ''' <param name="strCaption">エラーメッセージの見出し(空ならオーナーフォームの見出し)</param>
    ''' <param name="objExcel">(OUT).Application</param>
    ''' <param name="objWBK">(OUT)新しいブック</param>
    ''' <param name="intSheets">新しいブックのシート数(0: Excelの設定のまま)</param>
    ''' <param name="blnVisible">新規インスタンスの表示</param>
    ''' <param name="blnNewInstance">True: 新規インスタンス, False: 既存インスタンス</param>
    ''' <param name="blnShowMessage">True: 失敗した場合はメッセージを表示</param>
    ''' <param name="blnCreateIfNone">True: 既存インスタンスが無ければ新規インスタンス</param>
    ''' <returns>True: 成功, False: 失敗</returns>
    ''' <remarks></remarks>
    Friend Function FP_GetWorkbook(ByVal objOwner As Form, ByVal strCaption As String,
                                   ByRef objExcel As Object, ByRef objWBK As Object,
                                   ByVal intSheets As Integer, ByVal blnVisible As Boolean,
                                   ByVal blnNewInstance As Boolean, ByVal blnShowMessage As Boolean,
                                   ByVal blnCreateIfNone As Boolean) As Boolean
        ' Cleared first so a failure leaves Nothing in both outputs.
        objExcel = Nothing
        objWBK = Nothing
        Try
            '-------------------------------------------------------
            '   既存インスタンス
            '-------------------------------------------------------
            If blnNewInstance = False Then
                Try
                    ' GetObject with no path attaches to a running instance and throws when none
                    ' is running.
                    objExcel = GetObject(, "Excel.Application")
                Catch ex As Exception
                    ' Rethrowing sends the failure to the outer Catch for the message and cleanup;
                    ' with blnCreateIfNone True execution falls through to create an instance.
                    If blnCreateIfNone = False Then Throw
                End Try
            End If
            '-------------------------------------------------------
            '   新規インスタンス
            '-------------------------------------------------------
            If objExcel Is Nothing Then
                objExcel = CreateObject("Excel.Application")
                ' Visibility is set only on a new instance; an attached instance keeps its own.
                objExcel.Visible = blnVisible
            End If
            If intSheets > 0 Then
                ' Set before Workbooks.Add, which uses it when creating the book; the
                ' application-wide value is not restored afterwards.
                objExcel.SheetsInNewWorkbook = intSheets
            End If
            objWBK = objExcel.Workbooks.Add()                           '新しいブック
            Return True
        Catch ex As Exception
            If blnShowMessage = True Then
                ' An empty strCaption falls back to the owner's caption; strCaption must not be
                ' Nothing because its Length is read.
                MessageBox2.DialogShow(objOwner, "Excelの起動に失敗しました。" & vbCrLf & ex.Message,
                                        If(strCaption.Length = 0, objOwner.Text, strCaption),
                                        MessageBoxButtons.OK, MessageBoxIcon.Hand,
                                        MessageBoxDefaultButton.Button1)
            End If
            ' The book is released before the application and both ByRef outputs end as Nothing;
            ' an attached instance is not quit, only its reference dropped.
            GP_ReleaseExcelObject(objWBK)
            GP_ReleaseExcelObject(objExcel)
            Return False
        End Try
    End Function
    '''<summary>Excelの画面更新を停止</summary>
    ''' <param name="objExcel">.Application</param>
    ''' <remarks></remarks>
    Friend Sub GP_ExcelStopScreenUpdate(ByVal objExcel As Object)
        ' Paired with GP_SuspendExcelProc, which turns updating back on.
        objExcel.ScreenUpdating = False
    End Sub
    '''<summary>Excel処理を終了してブックを利用者に引き渡す</summary>
    ''' <param name="objExcel">(IN/OUT).Application(解放してNothing)</param>
    ''' <param name="objWBK">(IN/OUT)ブック(解放してNothing)</param>
    ''' <param name="blnShow">True: Excelを表示</param>
    ''' <param name="blnQuit">True: Excelを終了(保存しない)</param>
    ''' <remarks></remarks>
    Friend Sub GP_SuspendExcelProc(ByRef objExcel As Object, ByRef objWBK As Object,
                                   ByVal blnShow As Boolean, ByVal blnQuit As Boolean)
        Try
            objExcel.ScreenUpdating = True                              'スクリーン更新のオン
            If blnQuit = True Then
                ' With alerts off Quit skips the save prompt and unsaved books are discarded; if
                ' both flags are True quitting wins, and if both are False Excel keeps its
                ' visibility.
                objExcel.DisplayAlerts = False
                objExcel.Quit()
            ElseIf blnShow = True Then
                objExcel.Visible = True                                 'Excelを表示
            End If
        Finally
            ' Finally releases both references even when a COM call throws; the exception still
            ' reaches the caller.
            GP_ReleaseExcelObject(objWBK)
            GP_ReleaseExcelObject(objExcel)
        End Try
    End Sub
    '''<summary>Excelオブジェクトを解放</summary>
    ''' <param name="objExcelObject">(IN/OUT)オブジェクト(Nothingにする)</param>
    ''' <remarks>COMオブジェクトの場合のみReleaseComObjectを呼ぶ</remarks>
    Private Sub GP_ReleaseExcelObject(ByRef objExcelObject As Object)
        ' Non-COM objects are only set to Nothing; for COM objects ReleaseComObject lowers the
        ' runtime wrapper's reference count.
        If objExcelObject IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(objExcelObject) Then
            System.Runtime.InteropServices.Marshal.ReleaseComObject(objExcelObject)
        End If
        objExcelObject = Nothing
    End Sub
End Module
