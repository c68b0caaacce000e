Imports System.IO

Public Class Cls_WriteFile

    ''' <summary>
    ''' Output mode replaces the file on every call, whereas AppendLog adds to its end. Failures
    ''' show a message box instead of being thrown.
    ''' </summary>
    Public Sub WriteLog(ByVal sLog As String, ByVal strError As String)
        Dim MyFile As Integer
        Try
            MyFile = FreeFile()          ' Get unused file number.
            FileOpen(MyFile, sLog, OpenMode.Output)       ' Create file name 
            Print(MyFile, strError & vbCrLf)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Runs on both success and failure, so the file number is released.
            FileClose(MyFile)        ' Close file.
        End Try
    End Sub

    Public Sub AppendLog(ByVal sLog As String, ByVal strError As String)
        Dim MyFile As Integer
        Try
            MyFile = FreeFile()          ' Get unused file number.
            FileOpen(MyFile, sLog, OpenMode.Append)       ' Create file name 
            Print(MyFile, strError & vbCrLf)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            FileClose(MyFile)        ' Close file.
        End Try
    End Sub

End Class
