' Stand-in for the update server updates.example: "mono UpdateServer.exe PORT FOLDER" listens on PORT
' and answers each GET with the file under FOLDER at the request's path, 404 where there is none. The
' updater reaches it as its proxy (http_proxy=http://127.0.0.1:PORT). Prints each path asked for.
' Mono's HttpListener matches a prefix by the request's host, updates.example, hence the host * (which
' binds all addresses, 127.0.0.1 among them).
Module UpdateServer
    Sub Main(ByVal args As String())
        Dim listener As New Net.HttpListener()
        listener.Prefixes.Add("http://*:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Listening on port " & args(0))
        Do
            Dim context = listener.GetContext()
            Dim path As String = context.Request.Url.AbsolutePath
            Console.WriteLine(path)
            Dim file As String = IO.Path.Combine(args(1), Uri.UnescapeDataString(path).TrimStart("/"c))
            If IO.File.Exists(file) Then
                Dim data As Byte() = IO.File.ReadAllBytes(file)
                context.Response.ContentLength64 = data.Length
                context.Response.OutputStream.Write(data, 0, data.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Loop
    End Sub
End Module
