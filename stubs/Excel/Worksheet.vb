' A stand-in for Excel's interop (Microsoft.Office.Interop.Excel), written for this project.
' A Range is a block of cells on an NPOI sheet; Text gives the cell as Excel would display it.

Imports System.Globalization
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class Worksheet
        Friend ReadOnly Sheet As ISheet
        Private ReadOnly _culture As CultureInfo

        Friend Sub New(ByVal sheet As ISheet, ByVal culture As CultureInfo)
            Me.Sheet = sheet
            _culture = culture
        End Sub

        ' The whole sheet, from A1.
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, 0, 0, 65536, 256, Range.CountOf.Cells, _culture)
            End Get
        End Property

        ' From the first to the last row and column holding a cell, as Excel's UsedRange; an empty
        ' sheet gives A1 alone.
        Public ReadOnly Property UsedRange As Range
            Get
                Dim firstRow As Integer = -1, lastRow As Integer = -1
                Dim firstCol As Integer = -1, lastCol As Integer = -1
                For r As Integer = Math.Max(Sheet.FirstRowNum, 0) To Sheet.LastRowNum
                    Dim row As IRow = Sheet.GetRow(r)
                    If row Is Nothing OrElse row.FirstCellNum < 0 Then Continue For
                    If firstRow < 0 Then firstRow = r
                    lastRow = r
                    If firstCol < 0 OrElse row.FirstCellNum < firstCol Then firstCol = row.FirstCellNum
                    If row.LastCellNum - 1 > lastCol Then lastCol = row.LastCellNum - 1
                Next
                If firstRow < 0 Then Return New Range(Sheet, 0, 0, 1, 1, Range.CountOf.Cells, _culture)
                Return New Range(Sheet, firstRow, firstCol, lastRow - firstRow + 1, lastCol - firstCol + 1, Range.CountOf.Cells, _culture)
            End Get
        End Property
    End Class

    Public Class Range
        Friend Enum CountOf
            Cells
            Rows
            Columns
        End Enum

        Private ReadOnly _sheet As ISheet
        Private ReadOnly _row As Integer, _col As Integer    ' top-left, 0-based
        Private ReadOnly _rows As Integer, _cols As Integer
        Private ReadOnly _countOf As CountOf
        Private ReadOnly _culture As CultureInfo    ' the machine's, as Excel displays cells

        Friend Sub New(ByVal sheet As ISheet, ByVal row As Integer, ByVal col As Integer, ByVal rows As Integer, ByVal cols As Integer, ByVal countOf As CountOf, ByVal culture As CultureInfo)
            _sheet = sheet
            _row = row
            _col = col
            _rows = rows
            _cols = cols
            _countOf = countOf
            _culture = culture
        End Sub

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(_sheet, _row, _col, _rows, _cols, CountOf.Rows, _culture)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(_sheet, _row, _col, _rows, _cols, CountOf.Columns, _culture)
            End Get
        End Property

        ' The number of the range's first row and first column, from 1.
        Public ReadOnly Property Row As Integer
            Get
                Return _row + 1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return _col + 1
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Select Case _countOf
                    Case CountOf.Rows : Return _rows
                    Case CountOf.Columns : Return _cols
                    Case Else : Return _rows * _cols
                End Select
            End Get
        End Property

        ' The cell at (RowIndex, ColumnIndex), both 1-based from this range's top-left.
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Object
            Get
                Return New Range(_sheet, _row + CInt(RowIndex) - 1, _col + CInt(ColumnIndex) - 1, 1, 1, CountOf.Cells, _culture)
            End Get
        End Property

        ' The top-left cell as displayed, through its number format; formulas show their result.
        ' Built-in format 14 is Excel's "system short date": here the Application's culture's.
        Public ReadOnly Property Text As Object
            Get
                Dim row As IRow = _sheet.GetRow(_row)
                Dim cell As ICell = If(row Is Nothing, Nothing, row.GetCell(_col))
                If cell Is Nothing Then Return ""
                If cell.CellType = CellType.Numeric AndAlso cell.CellStyle.DataFormat = 14 Then
                    Return DateUtil.GetJavaDate(cell.NumericCellValue).ToString(_culture.DateTimeFormat.ShortDatePattern, _culture)
                End If
                Dim evaluator As IFormulaEvaluator = _sheet.Workbook.GetCreationHelper().CreateFormulaEvaluator()
                Return New DataFormatter(_culture).FormatCellValue(cell, evaluator)
            End Get
        End Property
    End Class

End Namespace
