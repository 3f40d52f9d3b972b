' Stand-in for Microsoft Excel's object model (Microsoft.Office.Interop.Excel), over NPOI's HSSF:
' real .xls files are opened, written, recalculated and saved. The window and the printer are a
' plain stand-in: showing a workbook and printing it are written to files under GPATH
' (Excel.log, and Print\<workbook>.txt). Written from the component's calls; not Microsoft's code.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.Formula.PTG
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlDirection
        xlDown = -4121
        xlToRight = -4161
    End Enum

    Public Enum XlWindowState
        xlMaximized = -4137
        xlNormal = -4143
    End Enum

    Public Enum XlFindLookIn
        xlValues = -4163
    End Enum

    Public Enum XlLookAt
        xlPart = 2
        xlWhole = 1
    End Enum

    Public Enum XlSearchOrder
        xlByColumns = 2
        xlByRows = 1
    End Enum

    Public Enum XlSearchDirection
        xlNext = 1
    End Enum

    Friend Module ExcelLog
        Friend Function Folder() As String
            Dim path = Environment.GetEnvironmentVariable("GPATH")
            Return If(String.IsNullOrEmpty(path), System.IO.Path.GetTempPath(), path)
        End Function

        Friend Sub Write(text As String)
            File.AppendAllText(Path.Combine(Folder(), "Excel.log"), String.Format("{0:yyyy-MM-dd HH:mm:ss} {1}{2}", Now, text, Environment.NewLine))
        End Sub
    End Module

    Public Class Window
        Private ReadOnly _name As String
        Private _visible As Boolean
        Private _state As XlWindowState = XlWindowState.xlNormal

        Friend Sub New(name As String)
            _name = name
        End Sub

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
            End Set
        End Property

        Public Property WindowState As XlWindowState
            Get
                Return _state
            End Get
            Set(value As XlWindowState)
                _state = value
                ExcelLog.Write("Window " & value.ToString() & ": " & _name)
            End Set
        End Property
    End Class

    Public Class Application
        Private ReadOnly _workbooks As Workbooks
        Private _visible As Boolean
        Friend ClipboardSource As Range

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                ' The active workbook is the one opened last among those still open, whereas Excel
                ' takes the workbook of the active window.
                Return _workbooks.Last()
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Dim book = ActiveWorkbook
                Return If(book Is Nothing, New Window(""), book.Window)
            End Get
        End Property

        Public ReadOnly Property Windows(name As Object) As Window
            Get
                For Each book As Workbook In _workbooks
                    If book.Name = CStr(name) Then Return book.Window
                Next
                ' An unknown name gives Nothing here, where Excel raises a subscript-out-of-range
                ' error.
                Return Nothing
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each book As Workbook In _workbooks
                        ExcelLog.Write("Shown: " & book.FullName)
                    Next
                End If
            End Set
        End Property

        ''' <summary>Closes every workbook without saving.</summary>
        Public Sub Quit()
            _workbooks.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Implements IEnumerable

        Private ReadOnly _application As Application
        Private ReadOnly _books As New List(Of Workbook)

        Friend Sub New(application As Application)
            _application = application
        End Sub

        Public Function Open(filename As String) As Workbook
            ' Opening a file that is already open adds a second Workbook here, whereas Excel hands
            ' back the workbook already open.
            Dim book As New Workbook(_application, filename)
            _books.Add(book)
            Return book
        End Function

        Default Public ReadOnly Property Item(index As Object) As Workbook
            Get
                If TypeOf index Is String Then Return _books.First(Function(b) b.Name = CStr(index))
                Return _books(CInt(index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _books.Count
            End Get
        End Property

        Friend Function Last() As Workbook
            Return If(_books.Count = 0, Nothing, _books(_books.Count - 1))
        End Function

        Friend Sub Remove(book As Workbook)
            _books.Remove(book)
        End Sub

        Friend Sub Clear()
            _books.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _books.ToList().GetEnumerator()
        End Function
    End Class

    Public Class Sheets
        Private ReadOnly _book As Workbook

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        Default Public ReadOnly Property Item(index As Object) As Object
            Get
                ' An unknown sheet name gives NPOI's index -1, so the error only comes when the
                ' sheet is first used; Excel raises it at once.
                If TypeOf index Is String Then Return New Worksheet(_book, _book.Book.GetSheetIndex(CStr(index)))
                Return New Worksheet(_book, CInt(index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _book.Book.NumberOfSheets
            End Get
        End Property
    End Class

    Public Class Workbook
        Private ReadOnly _application As Application
        Private ReadOnly _path As String
        Friend ReadOnly Book As HSSFWorkbook
        Friend ReadOnly Window As Window

        Friend Sub New(application As Application, filename As String)
            _application = application
            _path = Path.GetFullPath(filename)
            Using stream = File.Open(_path, FileMode.Open, FileAccess.Read)
                Book = New HSSFWorkbook(stream)
            End Using
            Window = New Window(Name)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return _application
            End Get
        End Property

        Public ReadOnly Property Parent As Object
            Get
                Return _application
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return Path.GetFileName(_path)
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                Return _path
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        ''' <summary>Recalculates every formula, as Excel does, then writes the file.</summary>
        Public Sub Save()
            HSSFFormulaEvaluator.EvaluateAllFormulaCells(Book)
            Using stream = File.Create(_path)
                Book.Write(stream)
            End Using
        End Sub

        ''' <summary>The printer stand-in: the first sheet's values, one line a row, in GPATH\Print.</summary>
        Public Sub PrintOut(Optional from As Object = Nothing, Optional [to] As Object = Nothing)
            ' The from and to arguments are ignored and every row of the first sheet is written,
            ' where Excel prints only the pages in that span.
            Dim folder = Path.Combine(ExcelLog.Folder(), "Print")
            Directory.CreateDirectory(folder)
            HSSFFormulaEvaluator.EvaluateAllFormulaCells(Book)
            Dim formatter As New DataFormatter()
            Dim evaluator = Book.GetCreationHelper().CreateFormulaEvaluator()
            Dim sheet = Book.GetSheetAt(0)
            Dim lines As New List(Of String)
            For r = 0 To sheet.LastRowNum
                Dim row = sheet.GetRow(r)
                Dim cells As New List(Of String)
                If row IsNot Nothing Then
                    For c = 0 To row.LastCellNum - 1
                        cells.Add(formatter.FormatCellValue(row.GetCell(c), evaluator))
                    Next
                End If
                lines.Add(String.Join(vbTab, cells).TrimEnd(CChar(vbTab)))
            Next
            File.WriteAllLines(Path.Combine(folder, Path.GetFileNameWithoutExtension(_path) & ".txt"), lines)
            ExcelLog.Write("Printed: " & FullName)
        End Sub

        ''' <summary>Closes the workbook without saving.</summary>
        Public Sub Close(Optional saveChanges As Object = Nothing)
            ' With saveChanges left out nothing is saved and no prompt appears, whereas Excel asks
            ' the user when the workbook has unsaved changes.
            If saveChanges IsNot Nothing AndAlso CBool(saveChanges) Then Save()
            _application.Workbooks.Remove(Me)
        End Sub
    End Class

    Public Class Worksheet
        Friend ReadOnly Workbook As Workbook
        Friend ReadOnly Index As Integer

        Friend Sub New(workbook As Workbook, index As Integer)
            Me.Workbook = workbook
            Me.Index = index
        End Sub

        Friend ReadOnly Property Sheet As ISheet
            Get
                Return Workbook.Book.GetSheetAt(Index)
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return Sheet.SheetName
            End Get
        End Property

        ''' <summary>A named range of this sheet, or an address such as "B9:AH9".</summary>
        Public ReadOnly Property Range(name As Object) As Range
            Get
                Dim text = CStr(name)
                Dim book = Workbook.Book
                For i = 0 To book.NumberOfNames - 1
                    Dim n = book.GetNameAt(i)
                    If String.Equals(n.NameName, text, StringComparison.OrdinalIgnoreCase) AndAlso (n.SheetIndex = Index OrElse (n.SheetIndex = -1 AndAlso n.SheetName = Sheet.SheetName)) Then
                        Return FromReference(n.RefersToFormula)
                    End If
                Next
                If text.Contains("!") OrElse Not System.Text.RegularExpressions.Regex.IsMatch(text, "^\$?[A-Za-z]{1,3}\$?\d+(:\$?[A-Za-z]{1,3}\$?\d+)?$") Then
                    Throw New ArgumentException("Range not found: " & text)
                End If
                Return FromReference(text)
            End Get
        End Property

        Private Function FromReference(reference As String) As Range
            Dim area As New AreaReference(reference, NPOI.SS.SpreadsheetVersion.EXCEL97)
            Return New Range(Me, area.FirstCell.Row + 1, area.FirstCell.Col + 1, area.LastCell.Row + 1, area.LastCell.Col + 1)
        End Function

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 65536, 256)
            End Get
        End Property
    End Class

    Public Class RangeAxis
        Public ReadOnly Count As Integer

        Friend Sub New(count As Integer)
            Me.Count = count
        End Sub
    End Class

    ''' <summary>A block of cells; rows and columns are 1-based, as in Excel.</summary>
    Public Class Range
        Friend ReadOnly Worksheet As Worksheet
        Friend ReadOnly FirstRow, FirstColumn, LastRow, LastColumn As Integer

        Friend Sub New(worksheet As Worksheet, firstRow As Integer, firstColumn As Integer, lastRow As Integer, lastColumn As Integer)
            Me.Worksheet = worksheet
            Me.FirstRow = firstRow
            Me.FirstColumn = firstColumn
            Me.LastRow = lastRow
            Me.LastColumn = lastColumn
        End Sub

        Private ReadOnly Property Sheet As ISheet
            Get
                Return Worksheet.Sheet
            End Get
        End Property

        Private Function GetCell(row As Integer, column As Integer, create As Boolean) As ICell
            Dim r = Sheet.GetRow(row - 1)
            If r Is Nothing Then
                If Not create Then Return Nothing
                r = Sheet.CreateRow(row - 1)
            End If
            Dim c = r.GetCell(column - 1)
            If c Is Nothing AndAlso create Then c = r.CreateCell(column - 1)
            Return c
        End Function

        Private Shared Function CellValue(cell As ICell) As Object
            If cell Is Nothing Then Return Nothing
            Dim type = cell.CellType
            If type = CellType.Formula Then type = cell.CachedFormulaResultType
            Select Case type
                Case CellType.Numeric : Return cell.NumericCellValue
                Case CellType.String : Return cell.StringCellValue
                Case CellType.Boolean : Return cell.BooleanCellValue
                ' Error cells read as Nothing here, where Excel's Value gives an error value.
                Case Else : Return Nothing
            End Select
        End Function

        Public ReadOnly Property Row As Integer
            Get
                Return FirstRow
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return FirstColumn
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return (LastRow - FirstRow + 1) * (LastColumn - FirstColumn + 1)
            End Get
        End Property

        Public ReadOnly Property Rows As RangeAxis
            Get
                Return New RangeAxis(LastRow - FirstRow + 1)
            End Get
        End Property

        Public ReadOnly Property Columns As RangeAxis
            Get
                Return New RangeAxis(LastColumn - FirstColumn + 1)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        ''' <summary>The top-left cell's value; setting it writes every cell of the range.</summary>
        Public Property Value As Object
            Get
                ' Only the top-left cell is read, and a date comes back as its serial number.
                ' Excel gives a two-dimensional array for a range of several cells and a Date for
                ' a date-formatted cell.
                Return CellValue(GetCell(FirstRow, FirstColumn, False))
            End Get
            Set(v As Object)
                If TypeOf v Is Range Then v = DirectCast(v, Range).Value
                For r = FirstRow To LastRow
                    For c = FirstColumn To LastColumn
                        Dim cell = GetCell(r, c, True)
                        If v Is Nothing OrElse IsDBNull(v) Then
                            cell.SetCellType(CellType.Blank)
                        ElseIf TypeOf v Is String Then
                            cell.SetCellValue(CStr(v))
                        ElseIf TypeOf v Is Boolean Then
                            cell.SetCellValue(CBool(v))
                        ElseIf TypeOf v Is Date Then
                            cell.SetCellValue(CDate(v))
                        Else
                            ' Any other value, an array included, goes through CDbl, so an array
                            ' cannot be stored here. Excel spreads an array over the cells of the
                            ' range.
                            cell.SetCellValue(CDbl(v))
                        End If
                    Next
                Next
            End Set
        End Property

        ''' <summary>The top-left cell's text as shown.</summary>
        Public ReadOnly Property Text As Object
            Get
                Dim cell = GetCell(FirstRow, FirstColumn, False)
                If cell Is Nothing Then Return ""
                Return New DataFormatter().FormatCellValue(cell, Worksheet.Workbook.Book.GetCreationHelper().CreateFormulaEvaluator())
            End Get
        End Property

        ''' <summary>
        ''' Cells(row, column) relative to the range; Cells(i) counts left to right, then down.
        ''' Setting stores the value (a Range gives its value).
        ''' </summary>
        Default Public Property Item(rowIndex As Object, Optional columnIndex As Object = Nothing) As Object
            Get
                Dim r, c As Integer
                Locate(rowIndex, columnIndex, r, c)
                Return New Range(Worksheet, r, c, r, c)
            End Get
            Set(v As Object)
                Dim r, c As Integer
                Locate(rowIndex, columnIndex, r, c)
                Dim target As New Range(Worksheet, r, c, r, c)
                target.Value = v
            End Set
        End Property

        Private Sub Locate(rowIndex As Object, columnIndex As Object, ByRef r As Integer, ByRef c As Integer)
            If columnIndex Is Nothing Then
                Dim width = LastColumn - FirstColumn + 1
                Dim i = CInt(rowIndex) - 1
                r = FirstRow + i \ width
                c = FirstColumn + i Mod width
            Else
                r = FirstRow + CInt(rowIndex) - 1
                c = FirstColumn + CInt(columnIndex) - 1
            End If
        End Sub

        Public Function Offset(Optional rowOffset As Object = 0, Optional columnOffset As Object = 0) As Range
            Return New Range(Worksheet, FirstRow + CInt(rowOffset), FirstColumn + CInt(columnOffset), LastRow + CInt(rowOffset), LastColumn + CInt(columnOffset))
        End Function

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Worksheet, FirstRow, 1, LastRow, 256)
            End Get
        End Property

        ''' <summary>Removes the rows of the range; the rows below (and their names) move up.</summary>
        Public Sub Delete()
            ' Whole rows are removed whatever columns the range covers, whereas Excel's Delete on
            ' part of a row shifts only those cells up.
            Dim count = LastRow - FirstRow + 1
            For r = FirstRow To LastRow
                Dim row = Sheet.GetRow(r - 1)
                If row IsNot Nothing Then Sheet.RemoveRow(row)
            Next
            If LastRow <= Sheet.LastRowNum Then Sheet.ShiftRows(LastRow, Sheet.LastRowNum, -count)
        End Sub

        Public Function Copy() As Object
            ' No clipboard is used: the range is only remembered for the next Insert.
            Worksheet.Workbook.Application.ClipboardSource = Me
            Return True
        End Function

        ''' <summary>
        ''' Inserts whole rows at this range and moves the rows below down, as Excel does; with rows
        ''' copied before, they are pasted into the new rows (values, styles, formulas moved along).
        ''' </summary>
        Public Function Insert(Optional shift As Object = Nothing, Optional copyOrigin As Object = Nothing) As Object
            Dim source = Worksheet.Workbook.Application.ClipboardSource
            ' The shift and copyOrigin arguments are ignored and whole rows are always inserted,
            ' whereas Excel inserts only the range's own cells when the range is not whole rows.
            Dim count = If(source Is Nothing, LastRow - FirstRow + 1, source.LastRow - source.FirstRow + 1)
            If Sheet.GetRow(FirstRow - 1) Is Nothing Then Sheet.CreateRow(FirstRow - 1)
            Sheet.ShiftRows(FirstRow - 1, Sheet.LastRowNum, count, True, False)
            If source IsNot Nothing Then
                Dim sourceFirst = source.FirstRow
                If source.Worksheet.Index = Worksheet.Index AndAlso sourceFirst >= FirstRow Then sourceFirst += count
                For i = 0 To count - 1
                    CopyRow(source.Worksheet.Sheet.GetRow(sourceFirst + i - 1), FirstRow + i - 1, (FirstRow + i) - (sourceFirst + i))
                Next
                Worksheet.Workbook.Application.ClipboardSource = Nothing
            End If
            Return True
        End Function

        Private Sub CopyRow(source As IRow, targetIndex As Integer, rowDelta As Integer)
            If source Is Nothing Then Return
            Dim target = If(Sheet.GetRow(targetIndex), Sheet.CreateRow(targetIndex))
            target.Height = source.Height
            Dim book = Worksheet.Workbook.Book
            For Each cell As ICell In source.Cells
                Dim copy = target.CreateCell(cell.ColumnIndex)
                copy.CellStyle = cell.CellStyle
                Select Case cell.CellType
                    Case CellType.Formula
                        Dim ptgs = NPOI.HSSF.Model.HSSFFormulaParser.Parse(cell.CellFormula, book, NPOI.SS.Formula.FormulaType.Cell, Worksheet.Index)
                        For Each ptg In ptgs
                            MoveReference(ptg, rowDelta)
                        Next
                        copy.SetCellFormula(NPOI.HSSF.Model.HSSFFormulaParser.ToFormulaString(book, ptgs))
                    Case CellType.Numeric : copy.SetCellValue(cell.NumericCellValue)
                    Case CellType.String : copy.SetCellValue(cell.StringCellValue)
                    Case CellType.Boolean : copy.SetCellValue(cell.BooleanCellValue)
                End Select
            Next
        End Sub

        Private Shared Sub MoveReference(ptg As Ptg, rowDelta As Integer)
            If TypeOf ptg Is RefPtgBase Then
                Dim ref = DirectCast(ptg, RefPtgBase)
                If ref.IsRowRelative Then ref.Row += rowDelta
            ElseIf TypeOf ptg Is AreaPtgBase Then
                Dim area = DirectCast(ptg, AreaPtgBase)
                If area.IsFirstRowRelative Then area.FirstRow += rowDelta
                If area.IsLastRowRelative Then area.LastRow += rowDelta
            End If
        End Sub

        ''' <summary>The first cell whose text holds (xlPart) or equals (xlWhole) What, column by column.</summary>
        Public Function Find(What As Object, Optional After As Object = Nothing, Optional LookIn As Object = Nothing, Optional LookAt As Object = Nothing, Optional SearchOrder As Object = Nothing, Optional SearchDirection As XlSearchDirection = XlSearchDirection.xlNext, Optional MatchCase As Object = Nothing, Optional MatchByte As Object = Nothing, Optional SearchFormat As Object = Nothing) As Range
            ' The After, LookIn, SearchOrder and SearchDirection arguments are ignored: the scan
            ' runs down each column starting at the range's top-left cell. Excel searches that
            ' cell last by default, since it starts after the After cell.
            Dim wanted = CStr(What)
            Dim whole = LookAt IsNot Nothing AndAlso CInt(LookAt) = XlLookAt.xlWhole
            Dim comparison = If(MatchCase IsNot Nothing AndAlso CBool(MatchCase), StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim endRow = Math.Min(Me.LastRow, Sheet.LastRowNum + 1)
            For c = FirstColumn To LastColumn
                For r = FirstRow To endRow
                    Dim value = CellValue(GetCell(r, c, False))
                    If value Is Nothing Then Continue For
                    Dim text = CStr(value)
                    If (whole AndAlso String.Equals(text, wanted, comparison)) OrElse (Not whole AndAlso text.IndexOf(wanted, comparison) >= 0) Then
                        Return New Range(Worksheet, r, c, r, c)
                    End If
                Next
            Next
            Return Nothing
        End Function
    End Class

End Namespace
