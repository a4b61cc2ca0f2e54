' Stand-in for Microsoft.Office.Interop.Excel: Excel is a host program that this machine does not
' have, and there is no COM. Only the members the program calls are here. Workbooks are real
' files, read and written through NPOI (.xls, .xlsx, .xlsm); each sheet keeps its cells' values,
' not their formatting. The printer, the preview window and the PDF renderer are plain stand-ins:
' PrintOut writes the sheet's text to standard output, PrintPreview shows it in a message box and
' ExportAsFixedFormat writes it as a one-page PDF.
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlLookAt
        xlWhole = 1
        xlPart = 2
    End Enum

    Public Enum XlSearchDirection
        xlNext = 1
    End Enum

    Public Enum XlFileFormat
        xlExcel8 = 56
    End Enum

    Public Enum XlFixedFormatType
        xlTypePDF = 0
    End Enum

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Public Property DisplayAlerts As Boolean = True
        Public Property Visible As Boolean
        ''' <summary>
        ''' A fixed value in this stub, whereas Excel reports the version of the copy actually
        ''' installed, so a test such as a version below 12 never holds here.
        ''' </summary>
        Public ReadOnly Property Version As String = "16.0"
    End Class

    Public Class Workbooks
        Implements IEnumerable

        Friend ReadOnly Books As New List(Of Workbook)

        Public Function Add() As Workbook
            Dim book As New Workbook(Me)
            ' Always three sheets in this stub, whereas Excel takes the number of sheets in a new
            ' workbook from its SheetsInNewWorkbook setting.
            For i As Integer = 1 To 3
                book.Sheets.Add()
            Next
            Books.Add(book)
            Return book
        End Function

        Public Function Open(ByVal Filename As String) As Workbook
            Dim book As New Workbook(Me)
            Using fs As New FileStream(Filename, FileMode.Open, FileAccess.Read)
                Dim wb As IWorkbook = WorkbookFactory.Create(fs)
                For i As Integer = 0 To wb.NumberOfSheets - 1
                    Dim src As ISheet = wb.GetSheetAt(i)
                    Dim sheet As Worksheet = book.Sheets.Add()
                    sheet.Name = src.SheetName
                    sheet.Protected = src.Protect
                    For Each row As IRow In src
                        For Each cell As ICell In row.Cells
                            Dim value As Object = CellValue(cell, cell.CellType)
                            If value IsNot Nothing Then sheet.Cell(cell.RowIndex + 1, cell.ColumnIndex + 1).Value = value
                        Next
                    Next
                Next
            End Using
            Books.Add(book)
            Return book
        End Function

        Private Shared Function CellValue(ByVal cell As ICell, ByVal type As CellType) As Object
            Select Case type
                Case CellType.String
                    Return If(cell.StringCellValue = "", Nothing, cell.StringCellValue)
                Case CellType.Numeric
                    Return cell.NumericCellValue
                Case CellType.Boolean
                    Return cell.BooleanCellValue
                ' Only the cached result is kept, so the formula itself is lost on a later SaveAs,
                ' whereas Excel keeps the formula in the workbook.
                Case CellType.Formula
                    Return CellValue(cell, cell.CachedFormulaResultType)
            End Select
            Return Nothing
        End Function

        ' A snapshot, so a book may be closed while the books are enumerated.
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Books.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _books As Workbooks
        Public ReadOnly Property Sheets As Sheets

        Friend Sub New(ByVal books As Workbooks)
            _books = books
            Sheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property

        ' FileFormat xlExcel8 or a name ending in .xls writes .xls; anything else .xlsx.
        Public Sub SaveAs(ByVal Filename As String, Optional ByVal FileFormat As Object = Nothing)
            Dim blnXls As Boolean = (FileFormat IsNot Nothing AndAlso CInt(FileFormat) = XlFileFormat.xlExcel8) OrElse
                Filename.EndsWith(".xls", StringComparison.OrdinalIgnoreCase)
            Dim wb As IWorkbook
            If blnXls Then
                wb = New NPOI.HSSF.UserModel.HSSFWorkbook()
            Else
                wb = New NPOI.XSSF.UserModel.XSSFWorkbook()
            End If
            For Each sheet As Worksheet In Sheets
                Dim dest As ISheet = wb.CreateSheet(sheet.Name)
                For Each kv In sheet.CellData.Where(Function(c) c.Value.Value IsNot Nothing AndAlso c.Value.Value.ToString <> "")
                    Dim row As IRow = If(dest.GetRow(kv.Key.Row - 1), dest.CreateRow(kv.Key.Row - 1))
                    Dim cell As ICell = row.CreateCell(kv.Key.Column - 1)
                    Dim value As Object = kv.Value.Value
                    If TypeOf value Is Boolean Then
                        cell.SetCellValue(CBool(value))
                    ElseIf TypeOf value Is String OrElse TypeOf value Is Char OrElse TypeOf value Is Date Then
                        cell.SetCellValue(value.ToString)
                    Else
                        cell.SetCellValue(Convert.ToDouble(value))
                    End If
                Next
                If sheet.Protected Then dest.ProtectSheet("")
            Next
            Using fs As New FileStream(Filename, FileMode.Create, FileAccess.Write)
                wb.Write(fs)
            End Using
        End Sub

        Public Sub Close()
            ' Never prompts and writes nothing, whatever DisplayAlerts holds, whereas Excel asks
            ' whether to save a changed workbook when alerts are on.
            _books.Books.Remove(Me)
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable

        Friend ReadOnly Book As Workbook
        Friend ReadOnly List As New List(Of Worksheet)

        Friend Sub New(ByVal book As Workbook)
            Me.Book = book
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' A 1-based index or a sheet name; one that does not exist throws.
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    Dim sheet As Worksheet = List.Find(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    ' Throws ArgumentException here, whereas the Excel interop reports a missing
                    ' sheet as a COMException.
                    If sheet Is Nothing Then Throw New ArgumentException("シート """ & CStr(Index) & """ がありません。")
                    Return sheet
                End If
                Dim i As Integer = CInt(Index)
                If i < 1 OrElse i > List.Count Then Throw New IndexOutOfRangeException("シート番号 " & i & " がありません。")
                Return List(i - 1)
            End Get
        End Property

        Public Function Add() As Worksheet
            Dim sheet As New Worksheet
            Insert(sheet, List.Count, "Sheet")
            Return sheet
        End Function

        ' Puts the sheet at index, under its own name or, where that is taken or empty, a free one.
        Friend Sub Insert(ByVal sheet As Worksheet, ByVal index As Integer, ByVal baseName As String)
            Dim name As String = baseName
            Dim n As Integer = If(baseName = "Sheet", List.Count + 1, 2)
            Do While name = "Sheet" OrElse List.Exists(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
                name = If(baseName = "Sheet", "Sheet" & n, baseName & " (" & n & ")")
                n += 1
            Loop
            sheet.Owner = Me
            sheet.Name = name
            List.Insert(index, sheet)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Friend Owner As Sheets
        Friend ReadOnly CellData As New SortedDictionary(Of CellKey, CellContent)
        Friend [Protected] As Boolean

        Public Property Name As String = "Sheet1"

        ' Every cell of the sheet; Cells(row, col) is one cell.
        Public ReadOnly Property Cells As Range
            Get
                ' Row and Column of this range read 0 in this stub, whereas Excel's Cells starts
                ' at row 1, column 1.
                Return New Range(Me, 0, 0)
            End Get
        End Property

        Friend Function Cell(ByVal row As Integer, ByVal col As Integer) As CellContent
            Dim key As New CellKey(row, col)
            Dim content As CellContent = Nothing
            If Not CellData.TryGetValue(key, content) Then
                content = New CellContent
                CellData.Add(key, content)
            End If
            Return content
        End Function

        ''' <summary>
        ''' Always removes the sheet, whereas Excel asks for confirmation when alerts are on and
        ''' refuses to delete the last visible sheet.
        ''' </summary>
        Public Sub Delete()
            Owner.List.Remove(Me)
            Owner = Nothing
        End Sub

        ' A copy of this sheet in After's book, placed after it.
        Public Sub Copy(ByVal After As Worksheet)
            Dim sheet As New Worksheet
            For Each kv In CellData
                sheet.CellData.Add(kv.Key, kv.Value.Clone())
            Next
            After.Owner.Insert(sheet, After.Owner.List.IndexOf(After) + 1, Name)
        End Sub

        Public Sub Protect()
            [Protected] = True
        End Sub

        ' The non-empty cells in row order, one line each.
        Friend Function TextLines() As List(Of String)
            Return CellData.Where(Function(kv) kv.Value.Value IsNot Nothing AndAlso kv.Value.Value.ToString <> "").
                Select(Function(kv) kv.Value.Value.ToString).ToList()
        End Function

        ' Stand-in printer.
        Public Sub PrintOut()
            For Each line As String In TextLines()
                Console.WriteLine(line)
            Next
        End Sub

        ' Stand-in preview window: modal, returns once closed.
        Public Sub PrintPreview()
            System.Windows.Forms.MessageBox.Show(String.Join(vbCrLf, TextLines()), "印刷プレビュー - " & Name)
        End Sub

        ' Stand-in PDF renderer: one A4 page holding the sheet's text lines.
        Public Sub ExportAsFixedFormat(ByVal Type As XlFixedFormatType, Optional ByVal Filename As Object = Nothing,
                                       Optional ByVal Quality As Object = Nothing, Optional ByVal IncludeDocProperties As Object = Nothing,
                                       Optional ByVal IgnorePrintAreas As Object = Nothing, Optional ByVal From As Object = Nothing,
                                       Optional ByVal [To] As Object = Nothing, Optional ByVal OpenAfterPublish As Object = Nothing)
            Pdf.Write(CStr(Filename), TextLines())
        End Sub
    End Class

    Friend Structure CellKey
        Implements IComparable(Of CellKey)

        Public ReadOnly Row As Integer
        Public ReadOnly Column As Integer

        Public Sub New(ByVal row As Integer, ByVal column As Integer)
            Me.Row = row
            Me.Column = column
        End Sub

        Public Function CompareTo(ByVal other As CellKey) As Integer Implements IComparable(Of CellKey).CompareTo
            If Row <> other.Row Then Return Row.CompareTo(other.Row)
            Return Column.CompareTo(other.Column)
        End Function
    End Structure

    Friend Class CellContent
        Public Value As Object
        Public ShrinkToFit As Boolean
        Public NumberFormatLocal As String = "G/標準"

        Public Function Clone() As CellContent
            Return CType(MemberwiseClone(), CellContent)
        End Function
    End Class

    ' The whole sheet (row and column 0) or one cell.
    Public Class Range
        Private ReadOnly _sheet As Worksheet
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal column As Integer)
            _sheet = sheet
            Me.Row = row
            Me.Column = column
        End Sub

        ''' <summary>
        ''' No range check here, so row or column 0 or below is accepted, whereas Excel throws for
        ''' them.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
            Get
                Return New Range(_sheet, RowIndex, ColumnIndex)
            End Get
        End Property

        Public Property Value As Object
            Get
                Dim content As CellContent = Nothing
                Return If(_sheet.CellData.TryGetValue(New CellKey(Row, Column), content), content.Value, Nothing)
            End Get
            Set(ByVal value As Object)
                _sheet.Cell(Row, Column).Value = value
            End Set
        End Property

        Public Property ShrinkToFit As Boolean
            Get
                Return _sheet.Cell(Row, Column).ShrinkToFit
            End Get
            Set(ByVal value As Boolean)
                _sheet.Cell(Row, Column).ShrinkToFit = value
            End Set
        End Property

        Public Property NumberFormatLocal As String
            Get
                Return _sheet.Cell(Row, Column).NumberFormatLocal
            End Get
            Set(ByVal value As String)
                _sheet.Cell(Row, Column).NumberFormatLocal = value
            End Set
        End Property

        Private Shared Function Matches(ByVal value As Object, ByVal what As String, ByVal lookAt As XlLookAt) As Boolean
            If value Is Nothing Then Return False
            Dim text As String = value.ToString
            If lookAt = XlLookAt.xlWhole Then Return String.Equals(text, what, StringComparison.OrdinalIgnoreCase)
            Return text.IndexOf(what, StringComparison.OrdinalIgnoreCase) >= 0
        End Function

        ' The first matching cell after After (after the first cell when omitted) in row order,
        ' coming back round to the start; Nothing where none matches.
        Public Function Find(ByVal What As Object, Optional ByVal After As Object = Nothing, Optional ByVal LookIn As Object = Nothing,
                             Optional ByVal LookAt As Object = Nothing, Optional ByVal SearchOrder As Object = Nothing,
                             Optional ByVal SearchDirection As Object = Nothing) As Range
            ' LookIn, SearchOrder and SearchDirection are ignored and a missing LookAt means
            ' xlPart, whereas Excel reuses the settings of the previous Find; matching is always
            ' case-insensitive.
            Dim lookAtValue As XlLookAt = If(LookAt Is Nothing, XlLookAt.xlPart, CType(LookAt, XlLookAt))
            Dim start As New CellKey(1, 1)
            If After IsNot Nothing Then start = New CellKey(CType(After, Range).Row, CType(After, Range).Column)
            ' Searches every cell of the sheet even when this Range is a single cell, whereas
            ' Excel searches only within the range it is called on.
            Dim hits = _sheet.CellData.Where(Function(kv) Matches(kv.Value.Value, CStr(What), lookAtValue)).Select(Function(kv) kv.Key).ToList()
            If hits.Count = 0 Then Return Nothing
            Dim hit As CellKey = hits.FirstOrDefault(Function(k) k.CompareTo(start) > 0)
            If hit.Row = 0 Then hit = hits(0)
            _lastWhat = CStr(What)
            _lastLookAt = lookAtValue
            Return New Range(_sheet, hit.Row, hit.Column)
        End Function

        Private Shared _lastWhat As String
        Private Shared _lastLookAt As XlLookAt

        ' Goes on with the last Find from the cell After.
        Public Function FindNext(Optional ByVal After As Object = Nothing) As Range
            Return Find(_lastWhat, After, LookAt:=_lastLookAt)
        End Function

        ' Every occurrence of What in every cell of the range.
        Public Function Replace(ByVal What As Object, ByVal Replacement As Object, Optional ByVal LookAt As Object = Nothing) As Boolean
            Dim lookAtValue As XlLookAt = If(LookAt Is Nothing, XlLookAt.xlPart, CType(LookAt, XlLookAt))
            Dim strWhat As String = CStr(What)
            ' Works on every cell of the sheet whatever the range, and case-insensitively, whereas
            ' Excel replaces only within the range.
            For Each content As CellContent In _sheet.CellData.Values
                If Matches(content.Value, strWhat, lookAtValue) Then
                    If lookAtValue = XlLookAt.xlWhole Then
                        content.Value = CStr(Replacement)
                    Else
                        content.Value = Strings.Replace(content.Value.ToString, strWhat, CStr(Replacement), Compare:=CompareMethod.Text)
                    End If
                End If
            Next
            Return True
        End Function
    End Class

    ' Writes a one-page PDF of text lines. Japanese text goes through the predefined CMap
    ' UniJIS-UCS2-H with a non-embedded Adobe-Japan1 font; a ToUnicode map gives the text back.
    Friend Module Pdf
        Public Sub Write(ByVal fileName As String, ByVal lines As List(Of String))
            ' Lines of 14 points, closer and smaller when more would pass the foot of the page.
            Dim lead As Double = Math.Min(14, 780 / lines.Count)
            Dim content As New StringBuilder(String.Format(Globalization.CultureInfo.InvariantCulture, "BT /F1 {0:0.##} Tf {1:0.##} TL 40 800 Td", lead * 11 / 14, lead) & vbLf)
            For Each line As String In lines
                content.Append("<")
                For Each ch As Char In line
                    content.Append(AscW(ch).ToString("X4"))
                Next
                content.Append("> Tj T*" & vbLf)
            Next
            content.Append("ET")
            Dim toUnicode As New StringBuilder("/CIDInit /ProcSet findresource begin 12 dict begin begincmap" & vbLf &
                "/CMapName /UCS2-Identity def /CMapType 2 def" & vbLf &
                "1 begincodespacerange <0000> <FFFF> endcodespacerange" & vbLf)
            For hi As Integer = 0 To 255 Step 64
                toUnicode.Append("64 beginbfrange" & vbLf)
                For b As Integer = hi To hi + 63
                    toUnicode.AppendFormat("<{0:X2}00> <{0:X2}FF> <{0:X2}00>" & vbLf, b)
                Next
                toUnicode.Append("endbfrange" & vbLf)
            Next
            toUnicode.Append("endcmap CMapName currentdict /CMap defineresource pop end end")
            Dim objects() As String = {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
                "<< /Type /Font /Subtype /Type0 /BaseFont /KozMinPr6N-Regular /Encoding /UniJIS-UCS2-H /DescendantFonts [6 0 R] /ToUnicode 8 0 R >>",
                PdfStream(content.ToString),
                "<< /Type /Font /Subtype /CIDFontType0 /BaseFont /KozMinPr6N-Regular /CIDSystemInfo << /Registry (Adobe) /Ordering (Japan1) /Supplement 6 >> /FontDescriptor 7 0 R /DW 1000 /W [1 95 500] >>",
                "<< /Type /FontDescriptor /FontName /KozMinPr6N-Regular /Flags 6 /FontBBox [-437 -340 1147 1317] /ItalicAngle 0 /Ascent 1317 /Descent -349 /CapHeight 742 /StemV 80 >>",
                PdfStream(toUnicode.ToString)}
            Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            For i As Integer = 0 To objects.Length - 1
                offsets.Add(pdf.Length)
                pdf.Append(i + 1 & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
            Next
            Dim xref As Integer = pdf.Length
            pdf.Append("xref" & vbLf & "0 " & objects.Length + 1 & vbLf & "0000000000 65535 f " & vbLf)
            For Each offset As Integer In offsets
                pdf.Append(offset.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            pdf.Append("trailer" & vbLf & "<< /Size " & objects.Length + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            File.WriteAllText(fileName, pdf.ToString, Encoding.ASCII)
        End Sub

        Private Function PdfStream(ByVal data As String) As String
            Return "<< /Length " & data.Length & " >>" & vbLf & "stream" & vbLf & data & vbLf & "endstream"
        End Function
    End Module
End Namespace
