' Stand-in for the game server, not the real one: it serves the plain page reflector/index.html,
' which runGame loads from the address in the program's App.config.
Imports System.IO
Imports System.Net

Module Program

    Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add(If(args.Length > 0, args(0), "http://+:8000/"))
        listener.Start()
        Console.WriteLine("Game server stand-in listening on " & listener.Prefixes.First())
        Do
            Dim context = listener.GetContext()
            If context.Request.Url.AbsolutePath = "/reflector/index.html" Then
                Dim body = File.ReadAllBytes(Path.Combine(AppContext.BaseDirectory, "reflector", "index.html"))
                context.Response.ContentType = "text/html; charset=utf-8"
                context.Response.OutputStream.Write(body, 0, body.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Loop
    End Sub

End Module
