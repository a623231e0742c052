' Stands in for an external "what is my IP" web service: answers every HTTP request on
' 127.0.0.1 with the caller's address as plain text.

Imports System.Net
Imports System.Text

Module Program

    Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, Integer.Parse(args(0)), 8089)
        Dim prefix As String = "http://127.0.0.1:" & port & "/"

        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        Console.WriteLine("listening on " & prefix)
        Console.Out.Flush()

        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Dim body As Byte() = Encoding.UTF8.GetBytes(context.Request.RemoteEndPoint.Address.ToString())
                context.Response.ContentType = "text/plain; charset=utf-8"
                context.Response.ContentLength64 = body.Length
                context.Response.OutputStream.Write(body, 0, body.Length)
                context.Response.Close()
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        Loop
    End Sub

End Module
