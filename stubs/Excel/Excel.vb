'***************************************************************
'   Microsoft Excel の代用品(スタブ)
'
'   本物のExcelが無い環境で CreateObject("Excel.Application") に応え、
'   プログラムが遅延バインディングで使うメンバーだけを持つ。
'   書式は値として保持するだけで、表示も印刷もしない。
'   ブックが利用者に表示された時(Visible = True)、各シートのセルの値を
'   シート名.tsv(タブ区切り、UTF-8)として環境変数 EXCEL_STUB_DIR の
'   フォルダ(未指定ならカレントフォルダ)に書き出す。
'   シートの行数は 1,048,576(環境変数 EXCEL_STUB_ROWS で変更可)。
'***************************************************************

'''<summary>Excel.Application の代用品</summary>
<System.Runtime.InteropServices.ProgId("Excel.Application")>
Public Class Application
    ''' <summary>
    ''' Always reports "16.0" here, whereas Excel reports its installed version.
    ''' </summary>
    Public Version As String = "16.0"
    Public ScreenUpdating As Boolean = True
    Public DisplayAlerts As Boolean = True
    Public ReferenceStyle As Integer = 1                                'xlA1
    Public SheetsInNewWorkbook As Integer = 3
    Public ActiveWindow As New Window
    Public ReadOnly Workbooks As New Workbooks(Me)
    Private g_blnVisible As Boolean = False

    '''<summary>表示(True にするとシートの内容を書き出す)</summary>
    Public Property Visible As Boolean
        Get
            Return g_blnVisible
        End Get
        Set(ByVal value As Boolean)
            g_blnVisible = value
            If value Then Workbooks.GP_WriteSheets()
        End Set
    End Property

    Public Function InchesToPoints(ByVal Inches As Double) As Double
        Return Inches * 72
    End Function

    Public Sub Quit()
        ' Only empties the workbook list and the object stays usable; Excel closes its process.
        Workbooks.Items.Clear()
    End Sub
End Class

Public Class Window
    Public FreezePanes As Boolean = False
End Class

Public Class Workbooks
    Friend ReadOnly Items As New List(Of Workbook)
    Private ReadOnly g_objApp As Application

    Friend Sub New(ByVal objApp As Application)
        g_objApp = objApp
    End Sub

    Public Function Add() As Workbook
        Dim objWBK As New Workbook(g_objApp.SheetsInNewWorkbook)
        Items.Add(objWBK)
        Return objWBK
    End Function

    Friend Sub GP_WriteSheets()
        Dim strDir As String = Environment.GetEnvironmentVariable("EXCEL_STUB_DIR")
        If String.IsNullOrEmpty(strDir) Then strDir = Environment.CurrentDirectory
        For Each objWBK As Workbook In Items
            For Each objSheet As Worksheet In objWBK.Worksheets.Items
                IO.File.WriteAllText(IO.Path.Combine(strDir, objSheet.Name & ".tsv"), objSheet.FP_ToText(), Text.Encoding.UTF8)
            Next
        Next
    End Sub
End Class

Public Class Workbook
    Public ReadOnly Worksheets As New Worksheets

    Friend Sub New(ByVal intSheets As Integer)
        For i As Integer = 1 To intSheets
            ' SheetsInNewWorkbook of 0 or less gives a book with no sheets here; Excel requires at
            ' least one.
            Worksheets.Add()
        Next
    End Sub
End Class

Public Class Worksheets
    Friend ReadOnly Items As New List(Of Worksheet)
    Private g_intNext As Integer = 0

    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Worksheet
        Get
            Return Items(Index - 1)
        End Get
    End Property

    '''<summary>シートを追加(After 指定時はその後ろ、無ければ末尾)</summary>
    Public Function Add(Optional ByVal After As Object = Nothing) As Worksheet
        g_intNext += 1
        Dim objSheet As New Worksheet(Me, "Sheet" & g_intNext)
        ' With After omitted the sheet goes at the end here; Excel inserts it before the active
        ' sheet.
        Items.Insert(If(After Is Nothing, Items.Count, Items.IndexOf(CType(After, Worksheet)) + 1), objSheet)
        Return objSheet
    End Function
End Class

Public Class Worksheet
    Public Name As String
    Public ReadOnly PageSetup As New PageSetup
    Public AutoFilterMode As Boolean = False
    Public Selection As Range
    Public Active As Boolean = False
    Friend ReadOnly MaxRows As Integer = 1048576
    Friend ReadOnly Values As New Dictionary(Of Long, Object)
    Private ReadOnly g_objParent As Worksheets
    Private ReadOnly g_dicRanges As New Dictionary(Of String, Range)

    Friend Sub New(ByVal objParent As Worksheets, ByVal strName As String)
        g_objParent = objParent
        Name = strName
        Dim strRows As String = Environment.GetEnvironmentVariable("EXCEL_STUB_ROWS")
        If Not String.IsNullOrEmpty(strRows) Then MaxRows = CInt(strRows)
    End Sub

    Public Sub Activate()
        For Each objSheet As Worksheet In g_objParent.Items
            objSheet.Active = (objSheet Is Me)
        Next
    End Sub

    Public Sub Delete()
        ' Removes the sheet with no confirmation whatever DisplayAlerts says; Excel asks first
        ' when alerts are on and refuses to delete the last visible sheet.
        g_objParent.Items.Remove(Me)
    End Sub

    Public ReadOnly Property Rows As Range
        Get
            Return FP_GetRange(1, 1, MaxRows, 16384)
        End Get
    End Property

    Public ReadOnly Property Cells As Range
        Get
            Return FP_GetRange(1, 1, MaxRows, 16384)
        End Get
    End Property

    '''<summary>列("$A"、"$A:$D")</summary>
    Public Function Columns(ByVal Address As String) As Range
        Return Range(Address)
    End Function

    '''<summary>範囲(アドレス、または２つのセル)</summary>
    Public Function Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
        If Cell2 IsNot Nothing Then
            Dim objFrom As Range = CType(Cell1, Range)
            Dim objTo As Range = CType(Cell2, Range)
            Return FP_GetRange(objFrom.Row1, objFrom.Col1, objTo.Row2, objTo.Col2)
        End If
        Dim tblPart() As String = CStr(Cell1).Replace("$", "").Split(":"c)
        Dim intRow1, intCol1, intRow2, intCol2 As Integer
        GP_ParseCell(tblPart(0), intRow1, intCol1, 1)
        GP_ParseCell(tblPart(tblPart.Length - 1), intRow2, intCol2, MaxRows)
        Return FP_GetRange(intRow1, intCol1, intRow2, intCol2)
    End Function

    '''<summary>"B12" を行と列に分ける(行が無ければ intNoRow)</summary>
    Private Shared Sub GP_ParseCell(ByVal strCell As String, ByRef intRow As Integer, ByRef intCol As Integer, ByVal intNoRow As Integer)
        intCol = 0
        Dim i As Integer = 0
        While i < strCell.Length AndAlso Char.IsLetter(strCell(i))
            intCol = intCol * 26 + (AscW(Char.ToUpper(strCell(i))) - AscW("A"c) + 1)
            i += 1
        End While
        intRow = If(i < strCell.Length, CInt(strCell.Substring(i)), intNoRow)
    End Sub

    '''<summary>同じ範囲には同じオブジェクトを返す(書式を保持するため)</summary>
    Friend Function FP_GetRange(ByVal intRow1 As Integer, ByVal intCol1 As Integer, ByVal intRow2 As Integer, ByVal intCol2 As Integer) As Range
        Dim strKey As String = intRow1 & "," & intCol1 & "," & intRow2 & "," & intCol2
        If Not g_dicRanges.ContainsKey(strKey) Then
            g_dicRanges(strKey) = New Range(Me, intRow1, intCol1, intRow2, intCol2)
        End If
        Return g_dicRanges(strKey)
    End Function

    Friend Shared Function FP_Key(ByVal intRow As Integer, ByVal intCol As Integer) As Long
        Return CLng(intRow) * 100000L + intCol
    End Function

    '''<summary>セルの値をタブ区切りテキストにする</summary>
    Friend Function FP_ToText() As String
        Dim intMaxRow, intMaxCol As Integer
        For Each lngKey As Long In Values.Keys
            intMaxRow = Math.Max(intMaxRow, CInt(lngKey \ 100000L))
            intMaxCol = Math.Max(intMaxCol, CInt(lngKey Mod 100000L))
        Next
        Dim sbText As New Text.StringBuilder
        For intRow As Integer = 1 To intMaxRow
            For intCol As Integer = 1 To intMaxCol
                Dim objValue As Object = Nothing
                Values.TryGetValue(FP_Key(intRow, intCol), objValue)
                Dim strValue As String = If(objValue Is Nothing, "", objValue.ToString())
                If strValue.IndexOfAny({ControlChars.Tab, ControlChars.Cr, ControlChars.Lf, """"c}) >= 0 Then
                    strValue = """" & strValue.Replace("""", """""") & """"
                End If
                sbText.Append(strValue)
                sbText.Append(If(intCol = intMaxCol, vbLf, vbTab))
            Next
        Next
        Return sbText.ToString()
    End Function
End Class

Public Class Range
    Friend ReadOnly Sheet As Worksheet
    Friend ReadOnly Row1, Col1, Row2, Col2 As Integer
    Public ColumnWidth, NumberFormatLocal, HorizontalAlignment, VerticalAlignment, WrapText As Object
    Public AutoFitted As Boolean = False
    Public ReadOnly Font As New Font
    Public ReadOnly Interior As New Interior
    Public ReadOnly FormatConditions As New FormatConditions
    Private ReadOnly g_dicBorders As New Dictionary(Of Integer, Border)

    Friend Sub New(ByVal objSheet As Worksheet, ByVal intRow1 As Integer, ByVal intCol1 As Integer, ByVal intRow2 As Integer, ByVal intCol2 As Integer)
        Sheet = objSheet
        Row1 = intRow1 : Col1 = intCol1 : Row2 = intRow2 : Col2 = intCol2
    End Sub

    '''<summary>範囲内のセル(Cells(行, 列))</summary>
    Default Public ReadOnly Property Item(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
        Get
            Return Sheet.FP_GetRange(Row1 + RowIndex - 1, Col1 + ColumnIndex - 1, Row1 + RowIndex - 1, Col1 + ColumnIndex - 1)
        End Get
    End Property

    '''<summary>行数</summary>
    Public ReadOnly Property Count As Integer
        Get
            ' Counts rows only, for any range; Excel's Count counts cells, so a multi-column range
            ' gives a smaller number here.
            Return Row2 - Row1 + 1
        End Get
    End Property

    '''<summary>値(１セルなら値、複数なら２次元配列を受け付ける)</summary>
    Public Property Value As Object
        Get
            Dim objValue As Object = Nothing
            ' Returns only the top-left cell even for a multi-cell range; Excel returns a
            ' two-dimensional array.
            Sheet.Values.TryGetValue(Worksheet.FP_Key(Row1, Col1), objValue)
            Return objValue
        End Get
        Set(ByVal value As Object)
            Dim tblValue As Array = TryCast(value, Array)
            For intRow As Integer = Row1 To Row2
                For intCol As Integer = Col1 To Col2
                    Sheet.Values(Worksheet.FP_Key(intRow, intCol)) = If(tblValue Is Nothing, value, tblValue.GetValue(intRow - Row1, intCol - Col1))
                Next
            Next
        End Set
    End Property

    Public Function Borders(ByVal Index As Integer) As Border
        If Not g_dicBorders.ContainsKey(Index) Then g_dicBorders(Index) = New Border
        Return g_dicBorders(Index)
    End Function

    Public Sub AutoFilter()
        Sheet.AutoFilterMode = Not Sheet.AutoFilterMode
    End Sub

    Public Sub AutoFit()
        ' Only sets a flag and changes no width or height, unlike Excel.
        AutoFitted = True
    End Sub

    Public Sub [Select]()
        Sheet.Selection = Me
    End Sub
End Class

Public Class Font
    Public Name, FontStyle, Size, ColorIndex As Object
End Class

Public Class Interior
    Public ColorIndex, Pattern, PatternColorIndex As Object
End Class

Public Class Border
    Public LineStyle, Weight, ColorIndex As Object
End Class

Public Class FormatConditions
    Private ReadOnly g_lstItems As New List(Of FormatCondition)

    Default Public ReadOnly Property Item(ByVal Index As Integer) As FormatCondition
        Get
            Return g_lstItems(Index - 1)
        End Get
    End Property

    Public Function Add(ByVal Type As Integer, Optional ByVal Formula1 As String = "") As FormatCondition
        Dim objCondition As New FormatCondition With {.Type = Type, .Formula1 = Formula1}
        g_lstItems.Add(objCondition)
        Return objCondition
    End Function

    Public Sub Delete()
        g_lstItems.Clear()
    End Sub
End Class

Public Class FormatCondition
    Public Type As Integer
    Public Formula1 As String
    Private ReadOnly g_dicBorders As New Dictionary(Of Integer, Border)

    Public Function Borders(ByVal Index As Integer) As Border
        If Not g_dicBorders.ContainsKey(Index) Then g_dicBorders(Index) = New Border
        Return g_dicBorders(Index)
    End Function
End Class

Public Class PageSetup
    Public LeftHeader, CenterHeader, RightHeader, LeftFooter, CenterFooter, RightFooter As Object
    Public PrintTitleRows, PrintTitleColumns, PrintArea, PrintHeadings, PrintGridlines As Object
    Public LeftMargin, RightMargin, TopMargin, BottomMargin, HeaderMargin, FooterMargin As Object
    Public CenterHorizontally, CenterVertically, Orientation, Draft, PaperSize, FirstPageNumber As Object
    Public Zoom, FitToPagesWide, FitToPagesTall As Object
End Class
