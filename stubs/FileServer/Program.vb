' Stand-in for the reference-file web server the program downloads from (sURL & "REFPKG.txt",
' "RFUNT.txt", "REFTRS.ZIP", ...), written for this project. Serves the files of one folder over
' HTTP on 127.0.0.1 by name, matched case-insensitively; anything else gets 404.
' Usage: FileServer --port 18080 --root <folder>
Imports System.IO
Imports System.Net

''' <summary>
''' Requests are handled one at a time in a single loop. The unescaped URL path is matched only
''' against files directly in the root folder, and any method other than GET gets 404.
''' </summary>
Module Program

    Function Main(args As String()) As Integer
        Dim port As Integer = 18080
        Dim root As String = Nothing
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--port" Then port = CInt(args(i + 1))
            If args(i) = "--root" Then root = Path.GetFullPath(args(i + 1))
        Next
        If root Is Nothing OrElse Not Directory.Exists(root) Then
            Console.Error.WriteLine("usage: FileServer --port 18080 --root <folder>")
            Return 2
        End If

        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("serving " & root & " on http://127.0.0.1:" & port & "/")

        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Dim name As String = Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath.TrimStart("/"c))
            Dim file As String = Nothing
            If ctx.Request.HttpMethod = "GET" Then
                file = Directory.GetFiles(root).FirstOrDefault(
                    Function(f) String.Equals(Path.GetFileName(f), name, StringComparison.OrdinalIgnoreCase))
            End If
            Try
                If file Is Nothing Then
                    ctx.Response.StatusCode = 404
                Else
                    Dim data As Byte() = System.IO.File.ReadAllBytes(file)
                    ctx.Response.ContentType = "application/octet-stream"
                    ctx.Response.ContentLength64 = data.Length
                    ctx.Response.OutputStream.Write(data, 0, data.Length)
                End If
                Console.WriteLine(ctx.Request.HttpMethod & " /" & name & " " & ctx.Response.StatusCode)
                ctx.Response.Close()
            Catch ex As Exception
                Console.WriteLine(ctx.Request.HttpMethod & " /" & name & " failed: " & ex.Message)
            End Try
        Loop
    End Function

End Module
