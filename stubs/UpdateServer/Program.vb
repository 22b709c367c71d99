'Stand-in for the program's update server (updates.example), which can't be had here. It serves the files
'below its own folder (update/adblocker/...) by the request's path over HTTP, and 404 for any other path.
'The prefix http://*:8765/ answers proxy-form requests too, so the program's own URLs reach it through
'http_proxy=http://127.0.0.1:8765.
Module Program

    Sub Main()
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:8765/")
        listener.Start()
        While True
            Dim context As HttpListenerContext = listener.GetContext()
            Dim served As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, context.Request.Url.AbsolutePath.TrimStart("/"c))
            If File.Exists(served) Then
                Dim data As Byte() = File.ReadAllBytes(served)
                context.Response.OutputStream.Write(data, 0, data.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        End While
    End Sub
End Module
