' Stand-in for the archive host that the installer downloads from, which can't be reached here.
' Usage: mono ArchiveHost.exe <port> <root>. On 127.0.0.1:<port>, GET /<owner>/<repo>/archive/<ref>.zip
' answers a zip built then and there from the folder <root>/<repo>, every entry under <repo>-<ref>/;
' anything else gets 404.
Imports System.IO
Imports System.IO.Compression
Imports System.Net

Public Module ArchiveHost
    Public Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim parts As String() = context.Request.Url.AbsolutePath.Split("/"c)
            Dim folder As String = If(parts.Length = 5, Path.Combine(args(1), parts(2)), "")
            If context.Request.HttpMethod = "GET" AndAlso parts.Length = 5 AndAlso parts(3) = "archive" AndAlso parts(4).EndsWith(".zip") AndAlso Directory.Exists(folder) Then
                Dim prefix As String = parts(2) & "-" & Path.GetFileNameWithoutExtension(parts(4)) & "/"
                Dim buffer As New MemoryStream()
                Using zip As New ZipArchive(buffer, ZipArchiveMode.Create, True)
                    For Each file As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
                        zip.CreateEntryFromFile(file, prefix & file.Substring(folder.Length).TrimStart("/"c, "\"c).Replace("\"c, "/"c))
                    Next
                End Using
                context.Response.ContentLength64 = buffer.Length
                buffer.WriteTo(context.Response.OutputStream)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Loop
    End Sub
End Module
