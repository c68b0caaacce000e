' A stand-in for Crystal Reports (CrystalDecisions.Windows.Forms) written for this project.
' The viewer renders no layout: a read-only multi-line TextBox docked in the control shows the
' current page of the report's data as "field: value" lines (see ReportDocument.PageText).

Imports System.Drawing
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Enum ToolPanelViewType
        None
        GroupTree
        ParameterPanel
    End Enum

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly _page As New TextBox
        Private _source As Object
        Private _pageNumber As Integer = 1

        Public Sub New()
            _page.Multiline = True
            _page.ReadOnly = True
            _page.WordWrap = False
            _page.ScrollBars = ScrollBars.Both
            _page.Dock = DockStyle.Fill
            Controls.Add(_page)
        End Sub

        Public Property ReportSource() As Object
            Get
                Return _source
            End Get
            Set(ByVal value As Object)
                _source = value
                MoveTo(1)
            End Set
        End Property

        Public Property SelectionFormula() As String = ""
        Public Property ViewTimeSelectionFormula() As String = ""
        Public Property ActiveViewIndex() As Integer = -1
        Public Property DisplayToolbar() As Boolean = True
        Public Property DisplayBackgroundEdge() As Boolean = True
        Public Property ToolPanelView() As ToolPanelViewType = ToolPanelViewType.GroupTree
        ' There is no toolbar; the flags are only kept.
        Public Property ShowGroupTreeButton() As Boolean = True
        Public Property ShowCloseButton() As Boolean = True
        Public Property ShowExportButton() As Boolean = True
        Public Property ShowGotoPageButton() As Boolean = True
        Public Property ShowPageNavigateButtons() As Boolean = True
        Public Property ShowPrintButton() As Boolean = True
        Public Property ShowRefreshButton() As Boolean = True
        Public Property ShowTextSearchButton() As Boolean = True
        Public Property ShowZoomButton() As Boolean = True

        Public Sub ShowFirstPage()
            MoveTo(1)
        End Sub

        Public Sub ShowPreviousPage()
            MoveTo(_pageNumber - 1)
        End Sub

        Public Sub ShowNextPage()
            MoveTo(_pageNumber + 1)
        End Sub

        Public Sub ShowLastPage()
            MoveTo(Integer.MaxValue)
        End Sub

        Public Sub ShowNthPage(ByVal pageNumber As Integer)
            MoveTo(pageNumber)
        End Sub

        Public Function GetCurrentPageNumber() As Integer
            Return _pageNumber
        End Function

        ' The printer is a device: nothing is printed.
        Public Sub PrintReport()
        End Sub

        ' Shows the current page again from the data as it is now.
        Public Sub RefreshReport()
            MoveTo(_pageNumber)
        End Sub

        Public Sub Zoom(ByVal zoomFactor As Integer)
            _page.Font = New Font(Font.FontFamily, Font.Size * zoomFactor / 100.0F)
        End Sub

        ' Pages past either end stay on the edge page; with no report the page is 1 and empty.
        Private Sub MoveTo(ByVal pageNumber As Integer)
            Dim report As ReportDocument = TryCast(_source, ReportDocument)
            If report Is Nothing Then
                _pageNumber = 1
                _page.Text = ""
                Return
            End If
            _pageNumber = Math.Max(1, Math.Min(pageNumber, report.PageCount))
            _page.Text = report.PageText(_pageNumber)
        End Sub
    End Class

End Namespace
