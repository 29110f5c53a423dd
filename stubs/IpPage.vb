' Stand-in for the IP-echo page: answers each GET on http://127.0.0.1:PORT/ with the caller's
' address as plain text.
Module IpPage
    Sub Run(ByVal port As Integer)
        Dim listener As New System.Net.HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Do
            Dim ctx = listener.GetContext()
            Dim body = System.Text.Encoding.ASCII.GetBytes(ctx.Request.RemoteEndPoint.Address.ToString())
            ctx.Response.ContentType = "text/plain"
            ctx.Response.OutputStream.Write(body, 0, body.Length)
            ctx.Response.Close()
        Loop
    End Sub
End Module
