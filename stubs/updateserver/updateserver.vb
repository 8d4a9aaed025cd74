' Stand-in for the program's update server: serves the files of a folder (version.txt,
' versioninfo.txt) over HTTP on this machine, so the settings UpdateServer / DownloadServer can
' point at it. Usage: updateserver.exe <folder> <prefix, e.g. http://127.0.0.1:8123/>
Imports System.IO
Imports System.Net

Module UpdateServer

    Sub Main(ByVal args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add(args(1))
        listener.Start()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim file As String = Path.Combine(args(0), Path.GetFileName(context.Request.Url.AbsolutePath))
            If IO.File.Exists(file) Then
                Dim body As Byte() = IO.File.ReadAllBytes(file)
                context.Response.OutputStream.Write(body, 0, body.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Loop
    End Sub

End Module
