' Stands in for Microsoft Excel, the host program, which this machine lacks. CreateObject("Excel.Application")
' makes the Application below; it keeps the workbook in memory, takes formatting as plain values and draws
' nothing, and its Save As dialog writes the workbook as text to "<workbook name>.txt" in the current folder.
' Setting: the environment variable EXCEL_STUB_VERSION gives the Version it reports ("16.0" when unset).
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Object = False
        Public Property ScreenUpdating As Object = True
        Public Property DisplayAlerts As Object = True
        Public Property WindowState As Object = -4143
        Public Property Width As Object = 800
        Public Property Height As Object = 600
        Public Property Selection As Object
        Public Property ActiveWorkbook As Workbook
        Public ReadOnly Property ActiveWindow As New Format
        Public ReadOnly Property Workbooks As Workbooks

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Version As String
            Get
                Return If(Environment.GetEnvironmentVariable("EXCEL_STUB_VERSION"), "16.0")
            End Get
        End Property

        ' Only the list separator (5) is asked for.
        Public ReadOnly Property International(index As Integer) As Object
            Get
                Return If(index = 5, ",", Nothing)
            End Get
        End Property

        Public ReadOnly Property Application As Object
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return ActiveWorkbook.Sheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return ActiveWorkbook.ActiveSheet
            End Get
        End Property

        Public Property Cells(row As Integer, col As Integer) As Object
            Get
                Return ActiveSheet.Cells(row, col)
            End Get
            Set(value As Object)
                ActiveSheet.Cells(row, col) = value
            End Set
        End Property

        Public ReadOnly Property Range(cell1 As Object, Optional cell2 As Object = Nothing) As Range
            Get
                Return ActiveSheet.Range(cell1, cell2)
            End Get
        End Property

        Public ReadOnly Property Rows(index As Object) As Range
            Get
                Return ActiveSheet.Rows(index)
            End Get
        End Property

        Public ReadOnly Property Columns(index As Object) As Range
            Get
                Return ActiveSheet.Columns(index)
            End Get
        End Property

        Public ReadOnly Property Dialogs(index As Integer) As Dialog
            Get
                Return New Dialog(Me)
            End Get
        End Property

        Public Function ExecuteExcel4Macro(macro As String) As Object
            Return True
        End Function

        Public Sub Close()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly App As Application

        Friend Sub New(app As Application)
            Me.App = app
        End Sub

        Public Function Add() As Workbook
            App.ActiveWorkbook = New Workbook(App)
            Return App.ActiveWorkbook
        End Function
    End Class

    Public Class Workbook
        Public Property Name As String = "Book1"
        Public Property Date1904 As Object = False
        Public Property ActiveSheet As Worksheet
        Public ReadOnly Property Sheets As Sheets

        Friend Sub New(app As Application)
            Sheets = New Sheets(app)
            ActiveSheet = Sheets.Add()
        End Sub

        ' Each sheet under its name in square brackets, then its rows as tab-separated values.
        ' The window's thread and the worker can both save at the end of a run: one after the other.
        Friend Sub SaveText()
            SyncLock Me
                Using w As New StreamWriter(Name & ".txt")
                    For i = 1 To Sheets.Count
                        Sheets(i).WriteTo(w)
                    Next
                End Using
            End SyncLock
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly App As Application
        Private ReadOnly List As New List(Of Worksheet)

        Friend Sub New(app As Application)
            Me.App = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function Add() As Worksheet
            List.Add(New Worksheet(App, "Sheet" & (List.Count + 1)))
            Return List.Last()
        End Function

        Default Public ReadOnly Property Item(index As Object) As Worksheet
            Get
                If TypeOf index Is String Then Return List.First(Function(s) String.Equals(s.Name, index, StringComparison.OrdinalIgnoreCase))
                Return List(CInt(index) - 1)
            End Get
        End Property
    End Class

    Public Class Dialog
        Private ReadOnly App As Application

        Friend Sub New(app As Application)
            Me.App = app
        End Sub

        ' The Save As dialog (5): the workbook goes to "<workbook name>.txt".
        Public Function Show() As Object
            App.ActiveWorkbook.SaveText()
            Return True
        End Function
    End Class

    Public Class Worksheet
        Friend Const MaxRow As Integer = 1048576, MaxCol As Integer = 16384
        Friend ReadOnly App As Application
        Private ReadOnly Gate As New Object
        Private ReadOnly Store As New Dictionary(Of Integer, Dictionary(Of Integer, Object)) ' column -> row -> value
        Private ReadOnly Widths As New Dictionary(Of Integer, Double)
        Private ReadOnly Kept As New Dictionary(Of String, Range) ' one Range per address, so its formatting stays
        Public Property Name As String
        Public ReadOnly Property PageSetup As New Format

        Friend Sub New(app As Application, name As String)
            Me.App = app
            Me.Name = name
        End Sub

        Public Sub [Select]()
            App.ActiveWorkbook.ActiveSheet = Me
        End Sub

        Public Property Cells(row As Integer, col As Integer) As Object
            Get
                Return Area({row, col, row, col})
            End Get
            Set(value As Object)
                SetCell(row, col, value)
            End Set
        End Property

        ' An address such as "A5", "A4:AB4", "5:120", "M:AZ" or "5:5,9:9", or the box spanning two ranges.
        Public ReadOnly Property Range(cell1 As Object, Optional cell2 As Object = Nothing) As Range
            Get
                If TypeOf cell1 Is Range Then
                    Dim a = CType(cell1, Range).Areas(0), b = CType(If(cell2, cell1), Range).Areas(0)
                    Return Area({Math.Min(a(0), b(0)), Math.Min(a(1), b(1)), Math.Max(a(2), b(2)), Math.Max(a(3), b(3))})
                End If
                Return Area(CStr(cell1).Split(","c).Select(Function(part) Bounds(part)).ToArray())
            End Get
        End Property

        Public ReadOnly Property Rows(index As Object) As Range
            Get
                If TypeOf index Is String Then Return Range(index)
                Return Area({CInt(index), 1, CInt(index), MaxCol})
            End Get
        End Property

        Public ReadOnly Property Columns(index As Object) As Range
            Get
                If TypeOf index Is String Then Return Range(index)
                Return Area({1, CInt(index), MaxRow, CInt(index)})
            End Get
        End Property

        ' "A4:AB4" gives {4, 1, 4, 28}: first row, first column, last row, last column.
        Private Shared Function Bounds(part As String) As Integer()
            Dim ends = part.Split(":"c).Select(Function(e) Regex.Match(e.Trim(), "^\$?([A-Za-z]*)\$?(\d*)$")).ToArray()
            Dim r1 = RowOf(ends(0)), c1 = ColumnOf(ends(0)), r2 = RowOf(ends.Last()), c2 = ColumnOf(ends.Last())
            Return {If(r1 = 0, 1, Math.Min(r1, r2)), If(c1 = 0, 1, Math.Min(c1, c2)), If(r2 = 0, MaxRow, Math.Max(r1, r2)), If(c2 = 0, MaxCol, Math.Max(c1, c2))}
        End Function

        Private Shared Function RowOf(m As Match) As Integer
            Return If(m.Groups(2).Value = "", 0, CInt(m.Groups(2).Value))
        End Function

        Private Shared Function ColumnOf(m As Match) As Integer
            Dim col = 0
            For Each ch In m.Groups(1).Value.ToUpperInvariant()
                col = col * 26 + AscW(ch) - 64
            Next
            Return col
        End Function

        Friend Function Area(ParamArray areas As Integer()()) As Range
            Dim key = String.Join(",", areas.Select(Function(a) String.Join(" ", a)))
            SyncLock Gate
                Dim result As Range = Nothing
                If Not Kept.TryGetValue(key, result) Then
                    result = New Range(Me, areas)
                    Kept(key) = result
                End If
                Return result
            End SyncLock
        End Function

        Friend Function GetCell(row As Integer, col As Integer) As Object
            SyncLock Gate
                Dim column As Dictionary(Of Integer, Object) = Nothing
                Dim value As Object = Nothing
                If Store.TryGetValue(col, column) Then column.TryGetValue(row, value)
                Return value
            End SyncLock
        End Function

        ' Nothing or "" empties the cell; any other value is kept as given.
        Friend Sub SetCell(row As Integer, col As Integer, value As Object)
            SyncLock Gate
                If Not Store.ContainsKey(col) Then Store(col) = New Dictionary(Of Integer, Object)
                If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                    Store(col).Remove(row)
                Else
                    Store(col)(row) = value
                End If
            End SyncLock
        End Sub

        Friend Function ColumnCells(col As Integer) As List(Of KeyValuePair(Of Integer, Object))
            SyncLock Gate
                If Not Store.ContainsKey(col) Then Return New List(Of KeyValuePair(Of Integer, Object))
                Return Store(col).ToList()
            End SyncLock
        End Function

        ' The rows below move up.
        Friend Sub DeleteRows(first As Integer, last As Integer)
            SyncLock Gate
                For Each col In Store.Keys.ToList()
                    Store(col) = Store(col).Where(Function(p) p.Key < first OrElse p.Key > last).
                        ToDictionary(Function(p) If(p.Key > last, p.Key - (last - first + 1), p.Key), Function(p) p.Value)
                Next
            End SyncLock
        End Sub

        Friend Function GetWidth(col As Integer) As Double
            SyncLock Gate
                Return If(Widths.ContainsKey(col), Widths(col), 8.43)
            End SyncLock
        End Function

        Friend Sub SetWidth(col As Integer, width As Double)
            SyncLock Gate
                Widths(col) = width
            End SyncLock
        End Sub

        Friend Sub WriteTo(w As TextWriter)
            SyncLock Gate
                w.WriteLine("[" & Name & "]")
                Dim lastRow = Store.Values.SelectMany(Function(column) column.Keys).DefaultIfEmpty(0).Max()
                Dim lastCol = Store.Where(Function(p) p.Value.Count > 0).Select(Function(p) p.Key).DefaultIfEmpty(0).Max()
                For row = 1 To lastRow
                    Dim r = row
                    w.WriteLine(String.Join(vbTab, Enumerable.Range(1, lastCol).Select(Function(c) Text(GetCell(r, c)))).TrimEnd(ControlChars.Tab))
                Next
            End SyncLock
        End Sub

        ' Formulas as their text, dates as yyyy-MM-dd HH:mm:ss (an unset Date as 0), numbers as invariant text.
        Private Shared Function Text(value As Object) As String
            If TypeOf value Is Date Then
                If CDate(value) = Date.MinValue Then Return "0"
                Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            End If
            Return Convert.ToString(value, CultureInfo.InvariantCulture).Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
        End Function
    End Class

    ' A set of areas of one sheet, each {first row, first column, last row, last column}.
    Public Class Range
        Inherits Format
        Implements IEnumerable

        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Areas As Integer()()

        Friend Sub New(sheet As Worksheet, areas As Integer()())
            Me.Sheet = sheet
            Me.Areas = areas
        End Sub

        ' A 2-D array fills the range from the array's top-left corner, as far as both reach; any other value
        ' goes into every cell.
        Public Property Value As Object
            Get
                Return Sheet.GetCell(Areas(0)(0), Areas(0)(1))
            End Get
            Set(value As Object)
                Dim a = Areas(0)
                If TypeOf value Is Array AndAlso CType(value, Array).Rank = 2 Then
                    Dim arr As Array = value
                    For i = 0 To Math.Min(a(2) - a(0) + 1, arr.GetLength(0)) - 1
                        For j = 0 To Math.Min(a(3) - a(1) + 1, arr.GetLength(1)) - 1
                            Sheet.SetCell(a(0) + i, a(1) + j, arr.GetValue(arr.GetLowerBound(0) + i, arr.GetLowerBound(1) + j))
                        Next
                    Next
                Else
                    For Each b In Areas
                        For row = b(0) To b(2)
                            For col = b(1) To b(3)
                                Sheet.SetCell(row, col, value)
                            Next
                        Next
                    Next
                End If
            End Set
        End Property

        Public Property Formula As Object
            Get
                Return Value
            End Get
            Set(value As Object)
                Me.Value = value
            End Set
        End Property

        Public Function Resize(rowCount As Integer, columnCount As Integer) As Range
            Dim a = Areas(0)
            Return Sheet.Area({a(0), a(1), a(0) + rowCount - 1, a(1) + columnCount - 1})
        End Function

        Public ReadOnly Property EntireRow As Range
            Get
                Return Sheet.Area(Areas.Select(Function(a) New Integer() {a(0), 1, a(2), Worksheet.MaxCol}).ToArray())
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return Sheet.Area(Areas.Select(Function(a) New Integer() {1, a(1), Worksheet.MaxRow, a(3)}).ToArray())
            End Get
        End Property

        ' Deletes the rows of the range; the rows below move up.
        Public Sub Delete()
            For Each a In Areas.OrderByDescending(Function(b) b(0))
                Sheet.DeleteRows(a(0), a(2))
            Next
        End Sub

        ' Copies the first row down; a formula's row numbers without "$" shift by the distance.
        Public Sub FillDown()
            For Each a In Areas
                For col = a(1) To a(3)
                    Dim top = Sheet.GetCell(a(0), col)
                    For row = a(0) + 1 To a(2)
                        Dim offset = row - a(0)
                        If TypeOf top Is String AndAlso CStr(top).StartsWith("=") Then
                            Sheet.SetCell(row, col, Regex.Replace(CStr(top), "(?<![A-Za-z0-9_$])(\$?[A-Za-z]{1,3})(\$?)(\d+)(?![A-Za-z0-9_(])",
                                Function(m) If(m.Groups(2).Value = "$", m.Value, m.Groups(1).Value & (CInt(m.Groups(3).Value) + offset))))
                        Else
                            Sheet.SetCell(row, col, top)
                        End If
                    Next
                Next
            Next
        End Sub

        ' A whole column takes the width of its longest text plus one; a column with no text keeps its width.
        ' Rows are left as they are.
        Public Sub AutoFit()
            For Each a In Areas.Where(Function(b) b(0) = 1 AndAlso b(2) = Worksheet.MaxRow)
                For col = a(1) To a(3)
                    Dim longest = Sheet.ColumnCells(col).Select(Function(p) Convert.ToString(p.Value, CultureInfo.InvariantCulture).Length).DefaultIfEmpty(0).Max()
                    If longest > 0 Then Sheet.SetWidth(col, longest + 1)
                Next
            Next
        End Sub

        Public Property ColumnWidth As Object
            Get
                Return Sheet.GetWidth(Areas(0)(1))
            End Get
            Set(value As Object)
                For Each a In Areas
                    For col = a(1) To a(3)
                        Sheet.SetWidth(col, CDbl(value))
                    Next
                Next
            End Set
        End Property

        ' Text that reads as a number becomes that number, in place.
        Public Sub TextToColumns(Optional Destination As Object = Nothing, Optional DataType As Object = Nothing, Optional TextQualifier As Object = Nothing)
            For Each a In Areas
                For col = a(1) To a(3)
                    For Each p In Sheet.ColumnCells(col).Where(Function(q) q.Key >= a(0) AndAlso q.Key <= a(2) AndAlso TypeOf q.Value Is String)
                        Dim number As Double
                        If Double.TryParse(CStr(p.Value), NumberStyles.Float, CultureInfo.InvariantCulture, number) Then Sheet.SetCell(p.Key, col, number)
                    Next
                Next
            Next
        End Sub

        Public Sub Group()
        End Sub

        Public Sub AutoFilter()
        End Sub

        Public Sub [Select]()
            Sheet.App.Selection = Me
        End Sub

        Public Sub Activate()
            Sheet.App.Selection = Me
        End Sub

        ' For Each goes over the columns of the first area.
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim a = Areas(0)
            Return Enumerable.Range(a(1), a(3) - a(1) + 1).Select(Function(col) Sheet.Area({a(0), col, a(2), col})).GetEnumerator()
        End Function
    End Class

    ' Any formatting object (Font, Interior, Borders, a format condition, Validation, PageSetup, the window):
    ' plain values only, nothing is drawn.
    Public Class Format
        Private ReadOnly Parts As New Dictionary(Of String, Format)
        Public Property Name As Object
        Public Property Size As Object
        Public Property Bold As Object
        Public Property Underline As Object
        Public Property Color As Object
        Public Property ColorIndex As Object
        Public Property LineStyle As Object
        Public Property Weight As Object
        Public Property HorizontalAlignment As Object
        Public Property VerticalAlignment As Object
        Public Property IndentLevel As Object
        Public Property NumberFormat As Object
        Public Property WrapText As Object
        Public Property RowHeight As Object
        Public Property StopIfTrue As Object
        Public Property [Type] As Object
        Public Property AlertStyle As Object
        Public Property [Operator] As Object
        Public Property Formula1 As Object
        Public Property Zoom As Object
        Public Property FreezePanes As Object
        Public Property PrintTitleRows As Object
        Public Property PrintTitleColumns As Object
        Public Property FitToPagesWide As Object
        Public Property FitToPagesTall As Object

        Private Function Part(key As String) As Format
            SyncLock Parts
                If Not Parts.ContainsKey(key) Then Parts(key) = New Format
                Return Parts(key)
            End SyncLock
        End Function

        Public ReadOnly Property Font As Format
            Get
                Return Part("Font")
            End Get
        End Property

        Public ReadOnly Property Interior As Format
            Get
                Return Part("Interior")
            End Get
        End Property

        Public ReadOnly Property Validation As Format
            Get
                Return Part("Validation")
            End Get
        End Property

        Public ReadOnly Property Borders(Optional index As Object = Nothing) As Format
            Get
                Return If(index Is Nothing, Part("Borders"), Part("Borders").Part(CStr(index)))
            End Get
        End Property

        Public ReadOnly Property FormatConditions(Optional index As Object = Nothing) As Format
            Get
                Return If(index Is Nothing, Part("FormatConditions"), Part("FormatConditions").Part(CStr(index)))
            End Get
        End Property

        ' FormatConditions.Add and Validation.Add: a new numbered item holding the given values.
        Public Function Add(Optional [Type] As Object = Nothing, Optional AlertStyle As Object = Nothing,
                            Optional [Operator] As Object = Nothing, Optional Formula1 As Object = Nothing) As Format
            Dim item As Format
            SyncLock Parts
                item = Part(CStr(Parts.Count + 1))
            End SyncLock
            item.Type = [Type]
            item.AlertStyle = AlertStyle
            item.Operator = [Operator]
            item.Formula1 = Formula1
            Return item
        End Function
    End Class

End Namespace
