' A stand-in for Excel's interop (Microsoft.Office.Interop.Excel), written for this project.
' Workbooks.Open reads .xls, .xlsx and .csv with NPOI; SaveAs writes a binary .xls (HSSF).

Imports System.Globalization
Imports System.IO
Imports System.Text
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class Workbooks
        Private ReadOnly _culture As CultureInfo

        Friend Sub New(ByVal culture As CultureInfo)
            _culture = culture
        End Sub

        Public Function Open(ByVal Filename As String) As Workbook
            If String.Equals(Path.GetExtension(Filename), ".csv", StringComparison.OrdinalIgnoreCase) Then
                Return New Workbook(ReadCsv(Filename), _culture)
            End If
            ' The file is read whole and let go, so it is not held open while the workbook is used.
            Using ms As New MemoryStream(File.ReadAllBytes(Filename))
                Return New Workbook(WorkbookFactory.Create(ms), _culture)
            End Using
        End Function

        ' The report forms write the CSV with FileOpen/Print, which under Mono writes UTF-8 without a
        ' BOM whatever the machine's locale; it is read back as UTF-8 (a BOM, if any, wins). Fields
        ' are split on commas, with "..." quoting at a field's start, as Excel does. A field that
        ' reads as a number becomes a number; anything else stays text as written (a leading
        ' apostrophe included). The single sheet is named after the file, at most 31 characters.
        Private Shared Function ReadCsv(ByVal fileName As String) As IWorkbook
            Dim text As String
            Using sr As New StreamReader(fileName, Encoding.UTF8, True)
                text = sr.ReadToEnd()
            End Using
            Dim book As New HSSFWorkbook()
            Dim name As String = Path.GetFileNameWithoutExtension(fileName)
            If name.Length > 31 Then name = name.Substring(0, 31)
            Dim sheet As ISheet = book.CreateSheet(name)
            Dim rowNo As Integer = 0
            Dim colNo As Integer = 0
            Dim field As New StringBuilder()
            Dim quoted As Boolean = False
            Dim i As Integer = 0
            Do While i < text.Length
                Dim ch As Char = text(i)
                If quoted Then
                    If ch = """"c Then
                        If i + 1 < text.Length AndAlso text(i + 1) = """"c Then
                            field.Append(""""c)
                            i += 1
                        Else
                            quoted = False
                        End If
                    Else
                        field.Append(ch)
                    End If
                ElseIf ch = """"c AndAlso field.Length = 0 Then
                    quoted = True
                ElseIf ch = ","c Then
                    PutCell(sheet, rowNo, colNo, field.ToString())
                    field.Clear()
                    colNo += 1
                ElseIf ch = vbCr OrElse ch = vbLf Then
                    PutCell(sheet, rowNo, colNo, field.ToString())
                    field.Clear()
                    colNo = 0
                    rowNo += 1
                    If ch = vbCr AndAlso i + 1 < text.Length AndAlso text(i + 1) = vbLf Then i += 1
                Else
                    field.Append(ch)
                End If
                i += 1
            Loop
            If field.Length > 0 OrElse colNo > 0 Then PutCell(sheet, rowNo, colNo, field.ToString())
            Return book
        End Function

        Private Shared Sub PutCell(ByVal sheet As ISheet, ByVal rowNo As Integer, ByVal colNo As Integer, ByVal value As String)
            If value = "" Then Return
            Dim row As IRow = If(sheet.GetRow(rowNo), sheet.CreateRow(rowNo))
            Dim number As Double
            If Double.TryParse(value, NumberStyles.Float, CultureInfo.CurrentCulture, number) AndAlso
                    Not Double.IsNaN(number) AndAlso Not Double.IsInfinity(number) Then
                row.CreateCell(colNo).SetCellValue(number)
            Else
                row.CreateCell(colNo).SetCellValue(value)
            End If
        End Sub
    End Class

    Public Class Workbook
        Friend Book As IWorkbook
        Friend ReadOnly Culture As CultureInfo

        Friend Sub New(ByVal book As IWorkbook, ByVal culture As CultureInfo)
            Me.Book = book
            Me.Culture = culture
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        ' Only xlWorkbookNormal (binary .xls) is asked for; a workbook opened from .xlsx can't be
        ' written in that format here.
        Public Sub SaveAs(ByVal Filename As String, ByVal FileFormat As XlFileFormat)
            If TypeOf Book IsNot HSSFWorkbook Then Throw New NotSupportedException("SaveAs .xls needs a workbook opened from .xls or .csv")
            Using fs As New FileStream(Filename, FileMode.Create, FileAccess.Write)
                Book.Write(fs)
            End Using
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            Book = Nothing
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly _book As Workbook

        Friend Sub New(ByVal book As Workbook)
            _book = book
        End Sub

        ' Index is 1-based, as in Excel.
        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                Return New Worksheet(_book.Book.GetSheetAt(CInt(Index) - 1), _book.Culture)
            End Get
        End Property
    End Class

End Namespace
