''' <summary>
''' Copies a DataTable or a DataGridView into a new Excel workbook through late-bound COM
''' automation, then leaves Excel open and visible for the user. For each source, two short
''' overloads fill in TableStyleLight9 and, if no range is given, every column, then hand off to a
''' full overload. The full overload writes a header row, writes the data from row 2 down, can wrap
''' the block in a styled Excel table, freezes the header and autofits the columns. It returns True,
''' or False if any step throws.
''' </summary>
Public Class UserInterface

#Region "Enumerations"
    ''' <summary>
    ''' Only member names matter: the export passes ExportTableStyle.ToString to the table's
    ''' TableStyle property, so each name must match a table style Excel knows. The numbers are
    ''' never read here.
    ''' </summary>
    Enum ExportTableStyles
        TableStyleNone = 0
        TableStyleLight1 = 1
        TableStyleLight2 = 2
        TableStyleLight3 = 3
        TableStyleLight4 = 4
        TableStyleLight5 = 5
        TableStyleLight6 = 6
        TableStyleLight7 = 7
        TableStyleLight8 = 8
        TableStyleLight9 = 9
        TableStyleLight10 = 10
        TableStyleLight11 = 11
        TableStyleLight12 = 12
        TableStyleLight13 = 13
        TableStyleLight14 = 14
        TableStyleLight15 = 15
        TableStyleLight16 = 16
        TableStyleLight17 = 17
        TableStyleLight18 = 18
        TableStyleLight19 = 19
        TableStyleLight20 = 20
        TableStyleLight21 = 21
        TableStyleMedium1 = 101
        TableStyleMedium2 = 102
        TableStyleMedium3 = 103
        TableStyleMedium4 = 104
        TableStyleMedium5 = 105
        TableStyleMedium6 = 106
        TableStyleMedium7 = 107
        TableStyleMedium8 = 108
        TableStyleMedium9 = 109
        TableStyleMedium10 = 110
        TableStyleMedium11 = 111
        TableStyleMedium12 = 112
        TableStyleMedium13 = 113
        TableStyleMedium14 = 114
        TableStyleMedium15 = 115
        TableStyleMedium16 = 116
        TableStyleMedium17 = 117
        TableStyleMedium18 = 118
        TableStyleMedium19 = 119
        TableStyleMedium20 = 120
        TableStyleMedium21 = 121
        TableStyleMedium22 = 122
        TableStyleMedium23 = 123
        TableStyleMedium24 = 124
        TableStyleMedium25 = 125
        TableStyleMedium26 = 126
        TableStyleMedium27 = 127
        TableStyleMedium28 = 128
        TableStyleDark1 = 1001
        TableStyleDark2 = 1002
        TableStyleDark3 = 1003
        TableStyleDark4 = 1004
        TableStyleDark5 = 1005
        TableStyleDark6 = 1006
        TableStyleDark7 = 1007
        TableStyleDark8 = 1008
        TableStyleDark9 = 1009
        TableStyleDark10 = 1010
        TableStyleDark11 = 1011
    End Enum
#End Region

    ''' <summary>
    ''' Exports every column, 0 through Columns.Count - 1. A table with no columns gives EndColumn
    ''' -1, so the column loops never run.
    ''' </summary>
    Public Overloads Function ExcelExport(ByVal ExportTable As DataTable) As Boolean
        ExcelExport = ExcelExport(ExportTable, ExportTableStyles.TableStyleLight9, 0, ExportTable.Columns.Count - 1)
    End Function
    ''' <summary>
    ''' StartColumn and EndColumn are zero-based source indexes, and both ends are included.
    ''' </summary>
    Public Overloads Function ExcelExport(ByVal ExportTable As DataTable, ByVal StartColumn As Integer, ByVal EndColumn As Integer) As Boolean
        ExcelExport = ExcelExport(ExportTable, ExportTableStyles.TableStyleLight9, StartColumn, EndColumn)
    End Function
    Public Overloads Function ExcelExport(ByVal ExportTable As DataTable, ByVal ExportTableStyle As ExportTableStyles, ByVal StartColumn As Integer, ByVal EndColumn As Integer) As Boolean
        ' Starts as True; only the Catch block sets False.
        ExcelExport = True

        Dim oExcel As Object
        Dim oBook As Object
        Dim oSheet As Object
        Try
            ' Start Excel and get Application object.
            oExcel = CreateObject("Excel.Application")

            ' Get a new workbook.
            oBook = oExcel.Workbooks.Add
            oSheet = oBook.Worksheets(1)
            oSheet.Name = Windows.Forms.Application.ProductName

            ' Example: StartColumn 2 and EndColumn 4 give 3 Excel columns.
            Dim ColumnCount As Integer = EndColumn - StartColumn + 1
            Dim RowCount As Integer = ExportTable.Rows.Count
            ' Moves source column j to Excel's 1-based column, so with StartColumn 2, j = 2, 3, 4
            ' land in Excel columns 1, 2, 3.
            Dim TempColumnIndex As Integer = 0

            For j As Integer = StartColumn To EndColumn
                TempColumnIndex += 1
                oSheet.Cells(1, TempColumnIndex) = ExportTable.Columns(j).Caption
            Next

            For i As Integer = 0 To RowCount - 1
                TempColumnIndex = 0
                For j As Integer = StartColumn To EndColumn
                    TempColumnIndex += 1
                    ' Row 1 holds the captions, so source row i goes to Excel row i + 2. Every
                    ' value is turned into a string before it is written.
                    oSheet.Cells(i + 2, TempColumnIndex) = ExportTable.Rows(i).Item(j).ToString()
                Next
            Next

            ' The TableStyleNone member leaves the data as a plain range with no table.
            If ExportTableStyle.ToString <> "" And ExportTableStyle.ToString <> "TableStyleNone" Then
                ' 1 is Excel's xlSrcRange, meaning the list is built from a worksheet range; the
                ' last argument, 1, is xlYes, which marks the first row as headers.
                Dim ListRowSource As Integer = 1

                ' The range runs from A1 to row RowCount + 1, column ColumnCount; 10 rows by 3
                ' columns gives A1:C11. The table gets a fixed name so the next line can find it.
                oSheet.ListObjects.Add(ListRowSource, oExcel.Range(oExcel.Cells(1, 1), oExcel.Cells(RowCount + 1, ColumnCount)), , 1).Name = _
                     "Tabelle2"
                oSheet.ListObjects("Tabelle2").TableStyle = ExportTableStyle.ToString
            End If

            With oExcel
                ' A split after row 1 followed by FreezePanes keeps the header row on screen while
                ' scrolling.
                .ActiveWindow.SplitRow = 1
                .ActiveWindow.FreezePanes = True
            End With
            ' Selects A1 and scrolls to it, so the view opens at the top-left corner.
            oExcel.Range("A1").Select()
            oExcel.ActiveWindow.ScrollColumn = oExcel.ActiveWindow.ActiveCell.Column
            oExcel.ActiveWindow.ScrollRow = oExcel.ActiveWindow.ActiveCell.Row

            ' Runs after all the data is written, so widths fit the final content.
            oSheet.Columns().AutoFit()
            ' Excel is shown only once it is fully built. It is never quit, so the workbook stays
            ' open for the user.
            oExcel.Visible = True

        Catch ex As Exception
            ' The exception is thrown away; the caller gets only False.
            ExcelExport = False
        Finally
            ' Clean up.
            oSheet = Nothing
            oBook = Nothing
            oExcel = Nothing
            ' Dropping the references and forcing a collection lets the runtime let go of the
            ' Excel COM objects while the visible Excel instance keeps running.
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Exports every grid column, 0 through ColumnCount - 1, in TableStyleLight9.
    ''' </summary>
    Public Overloads Function ExcelExport(ByVal ExportTable As DataGridView) As Boolean
        ExcelExport = ExcelExport(ExportTable, ExportTableStyles.TableStyleLight9, 0, ExportTable.ColumnCount - 1)
    End Function
    Public Overloads Function ExcelExport(ByVal ExportTable As DataGridView, ByVal StartColumn As Integer, ByVal EndColumn As Integer) As Boolean
        ExcelExport = ExcelExport(ExportTable, ExportTableStyles.TableStyleLight9, StartColumn, EndColumn)

    End Function
    Public Overloads Function ExcelExport(ByVal ExportTable As DataGridView, ByVal ExportTableStyle As ExportTableStyles, ByVal StartColumn As Integer, ByVal EndColumn As Integer) As Boolean
        ExcelExport = True

        Dim oExcel As Object
        Dim oBook As Object
        Dim oSheet As Object
        Try
            ' Start Excel and get Application object.
            oExcel = CreateObject("Excel.Application")

            ' Get a new workbook.
            oBook = oExcel.Workbooks.Add
            oSheet = oBook.Worksheets(1)
            oSheet.Name = Windows.Forms.Application.ProductName

            Dim ColumnCount As Integer = EndColumn - StartColumn + 1
            Dim RowCount As Integer = ExportTable.RowCount
            Dim TempColumnIndex As Integer = 0

            For j As Integer = StartColumn To EndColumn
                TempColumnIndex += 1
                ' Uses the grid's HeaderText for the header row.
                oSheet.Cells(1, TempColumnIndex) = ExportTable.Columns(j).HeaderText
            Next

            For i As Integer = 0 To RowCount - 1
                TempColumnIndex = 0
                For j As Integer = StartColumn To EndColumn
                    TempColumnIndex += 1
                    ' For string-typed columns the value is written with the number format
                    ' "00000", so a numeric-looking 42 shows as 00042. The write after this block
                    ' runs for every column, and the format set here stays on the cell.
                    If ExportTable.Columns(j).ValueType = System.Type.GetType("System.String") Then
                        oSheet.Cells(i + 2, TempColumnIndex) = ExportTable.Rows(i).Cells(j).Value
                        oSheet.Cells(i + 2, TempColumnIndex).NumberFormat = "00000"
                    End If

                    ' The raw cell object is passed, not ToString, so Excel gets numbers and dates
                    ' as typed values rather than text.
                    oSheet.Cells(i + 2, TempColumnIndex) = ExportTable.Rows(i).Cells(j).Value
                Next
            Next

            If ExportTableStyle.ToString <> "" And ExportTableStyle.ToString <> "TableStyleNone" Then
                Dim ListRowSource As Integer = 1
                ' Same table range and header settings as the DataTable export: RowCount + 1 rows
                ' to include the header.
                oSheet.ListObjects.Add(ListRowSource, oExcel.Range(oExcel.Cells(1, 1), oExcel.Cells(RowCount + 1, ColumnCount)), , 1).Name = _
                   "Tabelle2"
                oSheet.ListObjects("Tabelle2").TableStyle = ExportTableStyle.ToString
            End If

            With oExcel
                .ActiveWindow.SplitRow = 1
                .ActiveWindow.FreezePanes = True
            End With
            oExcel.Range("A1").Select()
            oExcel.ActiveWindow.ScrollColumn = oExcel.ActiveWindow.ActiveCell.Column
            oExcel.ActiveWindow.ScrollRow = oExcel.ActiveWindow.ActiveCell.Row

            oSheet.Columns().AutoFit()
            oExcel.Visible = True

        Catch ex As Exception
            ' Any failure, including one in the styling or freeze steps after the data is written,
            ' returns False.
            ExcelExport = False
        Finally
            ' Clean up.
            oSheet = Nothing
            oBook = Nothing
            oExcel = Nothing
            GC.Collect()
        End Try

    End Function


End Class
