' A stand-in for Excel's interop (Microsoft.Office.Interop.Excel), written for this project.
' There is no Excel here: the workbook work is done in process with NPOI.

Namespace Microsoft.Office.Interop.Excel

    ' The program creates it both as "New Application" and as "New ApplicationClass".
    ' Excel runs in its own process and shows cells in the machine's formats, whatever culture the
    ' calling thread takes on later: the stand-in keeps the culture the program had when it made
    ' the Application.
    Public Class Application
        Private ReadOnly _workbooks As New Workbooks(Globalization.CultureInfo.CurrentCulture)

        Public Property Visible As Boolean

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        ' Nothing runs outside this process, so there is nothing to end.
        Public Sub Quit()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Enum XlFileFormat
        xlWorkbookNormal = -4143
    End Enum

End Namespace
