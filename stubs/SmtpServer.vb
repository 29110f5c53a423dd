' Stand-in for the SMTP server: offers STARTTLS with the certificate CERT.pfx and AUTH LOGIN or
' PLAIN (any account is taken), and stores each mail it receives as MAILDIR/N.eml.
Imports System.Net.Sockets
Module SmtpServer
    Sub Run(ByVal port As Integer, ByVal pfx As String, ByVal maildir As String)
        Dim cert As New System.Security.Cryptography.X509Certificates.X509Certificate2(pfx, "")
        Directory.CreateDirectory(maildir)
        Dim listener As New TcpListener(System.Net.IPAddress.Loopback, port)
        listener.Start()
        Do
            Using client = listener.AcceptTcpClient()
                Try
                    Serve(client.GetStream(), cert, maildir)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Sub Serve(ByVal stream As Stream, ByVal cert As System.Security.Cryptography.X509Certificates.X509Certificate2, ByVal maildir As String)
        Dim r As New StreamReader(stream)
        Dim w As New StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
        Dim secure = False, authed = False, rcpt = 0
        w.WriteLine("220 localhost ESMTP stand-in")
        Do
            Dim line = r.ReadLine()
            If line Is Nothing Then Exit Sub
            Dim verb = UCase(line.Split(" "c)(0))
            If verb = "EHLO" OrElse verb = "HELO" Then
                w.WriteLine("250-localhost")
                w.WriteLine(If(secure, "250 AUTH LOGIN PLAIN", "250 STARTTLS"))
            ElseIf verb = "STARTTLS" AndAlso Not secure Then
                w.WriteLine("220 Ready to start TLS")
                Dim tls As New System.Net.Security.SslStream(stream)
                tls.AuthenticateAsServer(cert)
                secure = True
                r = New StreamReader(tls)
                w = New StreamWriter(tls) With {.AutoFlush = True, .NewLine = vbCrLf}
            ElseIf verb = "AUTH" AndAlso secure Then
                If UCase(line).StartsWith("AUTH LOGIN") Then
                    If line.Split(" "c).Length < 3 Then
                        w.WriteLine("334 VXNlcm5hbWU6")
                        r.ReadLine()
                    End If
                    w.WriteLine("334 UGFzc3dvcmQ6")
                    r.ReadLine()
                ElseIf line.Split(" "c).Length < 3 Then
                    w.WriteLine("334 ")
                    r.ReadLine()
                End If
                authed = True
                w.WriteLine("235 Authentication successful")
            ElseIf verb = "MAIL" Then
                w.WriteLine(If(authed, "250 OK", "530 Authentication required"))
            ElseIf verb = "RCPT" AndAlso authed Then
                ' RCPT is taken here with no MAIL before it, unlike a real SMTP server, which
                ' answers 503 to RCPT outside a mail transaction.
                rcpt += 1
                w.WriteLine("250 OK")
            ElseIf verb = "DATA" AndAlso rcpt > 0 Then
                w.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                Dim mail As New System.Text.StringBuilder
                line = r.ReadLine()
                While line IsNot Nothing AndAlso line <> "."
                    mail.AppendLine(If(line.StartsWith(".."), line.Substring(1), line))
                    line = r.ReadLine()
                End While
                File.WriteAllText(Path.Combine(maildir, (Directory.GetFiles(maildir).Length + 1) & ".eml"), mail.ToString())
                rcpt = 0
                w.WriteLine("250 OK: queued")
            ElseIf verb = "QUIT" Then
                w.WriteLine("221 Bye")
                Exit Sub
            ElseIf verb = "RSET" OrElse verb = "NOOP" Then
                ' RSET here leaves the recipient count as it is, unlike a real SMTP server, where
                ' RSET drops the recipients of the transaction in progress.
                w.WriteLine("250 OK")
            Else
                w.WriteLine("503 Bad sequence of commands")
            End If
        Loop
    End Sub
End Module
