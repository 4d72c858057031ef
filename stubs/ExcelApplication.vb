' Stand-in for Microsoft Excel, which this machine does not have. It is compiled into the
' program, so CreateObject("Excel.Application") in UserInterface.ExcelExport makes this class
' through its ProgId. It holds only the members that UserInterface calls and keeps the cell
' values it is given; a new table names its blank header cells as Excel does. Setting Visible
' to True shows the workbook by writing each sheet's cells, row by row, as a CSV file named
' after the sheet in the temporary folder, and prints that file's path.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("Excel.Application")>
Public Class ExcelApplication
    Public ReadOnly Property Workbooks As New ExcelWorkbooks(Me)
    Public ReadOnly Property ActiveWindow As New ExcelWindow
    Friend ActiveSheet As ExcelWorksheet
    Private myVisible As Boolean

    Public Function Cells(row As Integer, column As Integer) As ExcelRange
        Return ActiveSheet.Cells(row, column)
    End Function

    Public Function Range(cell1 As Object, Optional cell2 As Object = Nothing) As ExcelRange
        If TypeOf cell1 Is String Then cell1 = ActiveSheet.CellAt(cell1)
        If cell2 Is Nothing Then cell2 = cell1
        Return New ExcelRange(Me, ActiveSheet, cell1.Row, cell1.Column, cell2.Row, cell2.Column)
    End Function

    Public Property Visible As Boolean
        Get
            Return myVisible
        End Get
        Set(value As Boolean)
            myVisible = value
            If value Then
                For Each book As ExcelWorkbook In Workbooks.Items
                    For Each sheet As ExcelWorksheet In book.Worksheets.Items
                        Console.WriteLine(sheet.WriteCsv())
                    Next
                Next
            End If
        End Set
    End Property
End Class

Public Class ExcelWorkbooks
    Private ReadOnly excel As ExcelApplication
    Friend ReadOnly Items As New List(Of ExcelWorkbook)

    Friend Sub New(application As ExcelApplication)
        excel = application
    End Sub

    Public Function Add() As ExcelWorkbook
        Dim book As New ExcelWorkbook(excel, "Sheet1")
        Items.Add(book)
        excel.ActiveSheet = book.Worksheets(1)
        Return book
    End Function
End Class

Public Class ExcelWorkbook
    Public ReadOnly Property Worksheets As New ExcelWorksheets

    Friend Sub New(excel As ExcelApplication, sheetName As String)
        Worksheets.Items.Add(New ExcelWorksheet(excel) With {.Name = sheetName})
    End Sub
End Class

Public Class ExcelWorksheets
    Friend ReadOnly Items As New List(Of ExcelWorksheet)

    Default Public ReadOnly Property Item(index As Integer) As ExcelWorksheet
        Get
            Return Items(index - 1)
        End Get
    End Property
End Class

Public Class ExcelWorksheet
    Private ReadOnly excel As ExcelApplication
    Friend ReadOnly Values As New Dictionary(Of Tuple(Of Integer, Integer), Object)
    Public Property Name As String
    Public ReadOnly Property ListObjects As New ExcelListObjects
    Public ReadOnly Property Columns As New ExcelColumns

    Friend Sub New(application As ExcelApplication)
        excel = application
    End Sub

    ' Read, a cell is a range that its format can be set on; assigned, the cell takes the value.
    Public Property Cells(row As Integer, column As Integer) As Object
        Get
            Return New ExcelRange(excel, Me, row, column, row, column)
        End Get
        Set(value As Object)
            Values(Tuple.Create(row, column)) = value
        End Set
    End Property

    ' A cell named the way Excel names it, such as "A1" or "AB12".
    Friend Function CellAt(address As String) As ExcelRange
        Dim letters As Integer = address.TakeWhile(AddressOf Char.IsLetter).Count()
        Dim column As Integer = 0
        For Each c As Char In address.Substring(0, letters).ToUpper()
            column = column * 26 + Asc(c) - Asc("A"c) + 1
        Next
        Return Cells(CInt(address.Substring(letters)), column)
    End Function

    Friend Function WriteCsv() As String
        Dim lastRow As Integer = Values.Keys.Select(Function(k) k.Item1).DefaultIfEmpty(0).Max()
        Dim lastColumn As Integer = Values.Keys.Select(Function(k) k.Item2).DefaultIfEmpty(0).Max()
        Dim file As String = Path.Combine(Path.GetTempPath(), Name & ".csv")
        Using writer As New StreamWriter(file, False, Text.Encoding.UTF8)
            For row As Integer = 1 To lastRow
                Dim fields As New List(Of String)
                For column As Integer = 1 To lastColumn
                    Dim value As Object = Nothing
                    Values.TryGetValue(Tuple.Create(row, column), value)
                    Dim field As String = If(value Is Nothing, "", value.ToString())
                    If field.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                        field = """" & field.Replace("""", """""") & """"
                    End If
                    fields.Add(field)
                Next
                writer.WriteLine(String.Join(",", fields))
            Next
        End Using
        Return file
    End Function
End Class

Public Class ExcelRange
    Private ReadOnly excel As ExcelApplication
    Private ReadOnly sheet As ExcelWorksheet
    Public ReadOnly Property Row As Integer
    Public ReadOnly Property Column As Integer
    Friend ReadOnly LastRow As Integer
    Friend ReadOnly LastColumn As Integer

    Friend Sub New(application As ExcelApplication, worksheet As ExcelWorksheet, firstRow As Integer, firstColumn As Integer, toRow As Integer, toColumn As Integer)
        excel = application
        sheet = worksheet
        Row = firstRow
        Column = firstColumn
        LastRow = toRow
        LastColumn = toColumn
    End Sub

    ' A CSV file has no number formats to show.
    Public WriteOnly Property NumberFormat As String
        Set(value As String)
        End Set
    End Property

    Public Sub [Select]()
        excel.ActiveWindow.ActiveCell = New ExcelRange(excel, sheet, Row, Column, Row, Column)
    End Sub

    ' Excel names each blank header cell of a new table "Column" and its place in the table.
    Friend Sub NameBlankHeaders()
        For c As Integer = Column To LastColumn
            If Not sheet.Values.ContainsKey(Tuple.Create(Row, c)) Then sheet.Cells(Row, c) = "Column" & (c - Column + 1)
        Next
    End Sub
End Class

Public Class ExcelListObjects
    Private ReadOnly items As New List(Of ExcelListObject)

    Public Function Add(sourceType As Object, source As ExcelRange, Optional linkSource As Object = Nothing, Optional hasHeaders As Object = Nothing) As ExcelListObject
        Dim table As New ExcelListObject
        If hasHeaders = 1 Then source.NameBlankHeaders()
        items.Add(table)
        Return table
    End Function

    Default Public ReadOnly Property Item(name As String) As ExcelListObject
        Get
            Return items.First(Function(t) t.Name = name)
        End Get
    End Property
End Class

Public Class ExcelListObject
    Public Property Name As String
    Public Property TableStyle As String
End Class

Public Class ExcelColumns
    ' A CSV file has no column widths to fit.
    Public Sub AutoFit()
    End Sub
End Class

Public Class ExcelWindow
    Public Property SplitRow As Integer
    Public Property FreezePanes As Boolean
    Public Property ScrollColumn As Integer
    Public Property ScrollRow As Integer
    Public Property ActiveCell As ExcelRange
End Class
