' Stand-in for StartUp's update server, which cannot be had here. It serves the files under a folder
' over HTTP for any host name, the request's path mapped to that folder (404 when a file is missing).
' StartUp reaches it through the proxy setting (http_proxy=http://127.0.0.1:<port>).
' Usage: mono UpdateServer.exe <folder> <port>
Imports System.IO
Imports System.Net
Imports System.Threading
Public Module UpdateServer
    Public Sub Main(ByVal args As String())
        Start(args(0), CInt(args(1)))
        Console.WriteLine("Serving " & args(0) & " on port " & args(1))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Sub Start(ByVal folder As String, ByVal port As Integer)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://+:" & port & "/")
        listener.Start()
        Dim worker As New Thread(Sub() Serve(listener, folder))
        worker.IsBackground = True
        worker.Start()
    End Sub

    Private Sub Serve(ByVal listener As HttpListener, ByVal folder As String)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim fileName As String = Path.Combine(folder, context.Request.Url.AbsolutePath.TrimStart("/"c))
            If File.Exists(fileName) Then
                Dim content() As Byte = File.ReadAllBytes(fileName)
                context.Response.ContentLength64 = content.Length
                context.Response.OutputStream.Write(content, 0, content.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Loop
    End Sub
End Module
