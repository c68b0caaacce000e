' A stand-in for Crystal Reports (CrystalDecisions.CrystalReports.Engine) written for this project.
' No layout is read or rendered: a report keeps the data handed to it, table by table, and gives
' it to the viewer as text. One row of the main (first) table is one page; every page also lists
' all rows of the other tables and of the subreports.

Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Text

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits System.ComponentModel.Component

        Private ReadOnly _database As New Database
        Private ReadOnly _subreports As New Subreports
        Private _fileName As String = ""
        Friend ReportName As String = ""

        ' Only records the path: no layout is read, so a missing file is not an error.
        Public Sub Load(ByVal filename As String)
            _fileName = filename
        End Sub

        ' Releases the report: the layout path and the data handed to it are dropped.
        Public Sub Close()
            _fileName = ""
            _database.Tables.List.Clear()
            _subreports.List.Clear()
        End Sub

        Public ReadOnly Property FileName() As String
            Get
                Return _fileName
            End Get
        End Property

        Public ReadOnly Property Database() As Database
            Get
                Return _database
            End Get
        End Property

        Public ReadOnly Property Subreports() As Subreports
            Get
                Return _subreports
            End Get
        End Property

        ' A DataSet fills one table per DataTable, a DataTable the table of its name, and a list of
        ' objects the table named after its element class, "Namespace_Class" (the naming the
        ' program's report tables use), so a later Tables(name).SetDataSource replaces it.
        Public Sub SetDataSource(ByVal dataSource As Object)
            If TypeOf dataSource Is DataSet Then
                For Each t As DataTable In CType(dataSource, DataSet).Tables
                    _database.Tables(t.TableName).SetDataSource(t)
                Next
            ElseIf TypeOf dataSource Is DataTable Then
                _database.Tables(CType(dataSource, DataTable).TableName).SetDataSource(dataSource)
            Else
                _database.Tables(ElementTableName(dataSource)).SetDataSource(dataSource)
            End If
        End Sub

        Private Shared Function ElementTableName(ByVal dataSource As Object) As String
            If dataSource IsNot Nothing Then
                For Each i As Type In dataSource.GetType().GetInterfaces()
                    If i.IsGenericType AndAlso i.GetGenericTypeDefinition() Is GetType(IEnumerable(Of )) Then
                        Return i.GetGenericArguments()(0).FullName.Replace(".", "_").Replace("+", "_")
                    End If
                Next
            End If
            Return "Table"
        End Function

        Friend ReadOnly Property PageCount() As Integer
            Get
                If _database.Tables.List.Count = 0 Then Return 1
                Return Math.Max(1, _database.Tables.List(0).Rows().Count)
            End Get
        End Property

        ' The text of one page: the main table's row for that page, then every row of the other
        ' tables and of each subreport, one "field: value" line per field.
        Friend Function PageText(ByVal page As Integer) As String
            Dim sb As New StringBuilder
            sb.Append("Page " & page & " of " & PageCount & vbCrLf)
            Dim tables As List(Of Table) = _database.Tables.List
            For i As Integer = 0 To tables.Count - 1
                If i = 0 Then
                    AppendRows(sb, tables(i).Name, tables(i).Rows(), page - 1, page - 1)
                Else
                    AppendRows(sb, tables(i).Name, tables(i).Rows(), 0, Integer.MaxValue)
                End If
            Next
            For Each subreport As ReportDocument In _subreports.List
                For Each t As Table In subreport.Database.Tables.List
                    AppendRows(sb, subreport.ReportName & " / " & t.Name, t.Rows(), 0, Integer.MaxValue)
                Next
            Next
            Return sb.ToString()
        End Function

        Private Shared Sub AppendRows(ByVal sb As StringBuilder, ByVal title As String, ByVal rows As List(Of Object), ByVal first As Integer, ByVal last As Integer)
            If rows.Count = 0 Then
                sb.Append(vbCrLf & "[" & title & "] no rows" & vbCrLf)
                Return
            End If
            For r As Integer = first To Math.Min(last, rows.Count - 1)
                sb.Append(vbCrLf & "[" & title & "] row " & (r + 1) & " of " & rows.Count & vbCrLf)
                For Each f As KeyValuePair(Of String, String) In Fields(rows(r))
                    sb.Append(f.Key & ": " & f.Value & vbCrLf)
                Next
            Next
        End Sub

        Private Shared Function Fields(ByVal row As Object) As List(Of KeyValuePair(Of String, String))
            Dim result As New List(Of KeyValuePair(Of String, String))
            If TypeOf row Is DataRowView Then row = CType(row, DataRowView).Row
            If TypeOf row Is DataRow Then
                Dim dr As DataRow = CType(row, DataRow)
                For Each c As DataColumn In dr.Table.Columns
                    result.Add(New KeyValuePair(Of String, String)(c.ColumnName, FieldText(dr(c))))
                Next
            ElseIf row IsNot Nothing Then
                For Each p As System.Reflection.PropertyInfo In row.GetType().GetProperties()
                    If p.CanRead AndAlso p.GetIndexParameters().Length = 0 Then
                        result.Add(New KeyValuePair(Of String, String)(p.Name, FieldText(p.GetValue(row, Nothing))))
                    End If
                Next
            End If
            Return result
        End Function

        Private Shared Function FieldText(ByVal value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            Return value.ToString()
        End Function
    End Class

    Public Class ReportClass
        Inherits ReportDocument

        Private ReadOnly _definition As New ReportDefinition

        Public Overridable Property ResourceName() As String = ""
        Public Overridable Property NewGenerator() As Boolean
        Public Overridable Property FullResourceName() As String = ""

        Public ReadOnly Property ReportDefinition() As ReportDefinition
            Get
                Return _definition
            End Get
        End Property
    End Class

    Public Class Database
        Private ReadOnly _tables As New Tables

        Public ReadOnly Property Tables() As Tables
            Get
                Return _tables
            End Get
        End Property
    End Class

    ' With no layout read, a table exists once the program names it.
    Public Class Tables
        Friend ReadOnly List As New List(Of Table)

        Default Public ReadOnly Property Item(ByVal name As String) As Table
            Get
                For Each t As Table In List
                    If String.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase) Then Return t
                Next
                Dim created As New Table(name)
                List.Add(created)
                Return created
            End Get
        End Property
    End Class

    Public Class Table
        Private ReadOnly _name As String
        Private _data As Object

        Friend Sub New(ByVal name As String)
            _name = name
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Public Sub SetDataSource(ByVal dataSource As Object)
            _data = dataSource
        End Sub

        ' Read each time the page is shown, so a refresh shows the data as it is now.
        Friend Function Rows() As List(Of Object)
            Dim result As New List(Of Object)
            If TypeOf _data Is DataTable Then
                For Each dr As DataRow In CType(_data, DataTable).Rows
                    result.Add(dr)
                Next
            ElseIf TypeOf _data Is IEnumerable Then
                For Each item As Object In CType(_data, IEnumerable)
                    result.Add(item)
                Next
            ElseIf _data IsNot Nothing Then
                result.Add(_data)
            End If
            Return result
        End Function
    End Class

    ' With no layout read, a subreport exists once the program names it.
    Public Class Subreports
        Friend ReadOnly List As New List(Of ReportDocument)

        Default Public ReadOnly Property Item(ByVal name As String) As ReportDocument
            Get
                For Each r As ReportDocument In List
                    If String.Equals(r.ReportName, name, StringComparison.OrdinalIgnoreCase) Then Return r
                Next
                Dim created As New ReportDocument
                created.ReportName = name
                List.Add(created)
                Return created
            End Get
        End Property
    End Class

    Public Class ReportDefinition
        Private ReadOnly _sections As New Sections

        Public ReadOnly Property Sections() As Sections
            Get
                Return _sections
            End Get
        End Property
    End Class

    ' With no layout read, the sections are the ones the program asks for by position.
    Public Class Sections
        Private ReadOnly _list As New List(Of Section)

        Default Public ReadOnly Property Item(ByVal index As Integer) As Section
            Get
                While _list.Count <= index
                    _list.Add(New Section)
                End While
                Return _list(index)
            End Get
        End Property
    End Class

    Public Class Section
    End Class

End Namespace
