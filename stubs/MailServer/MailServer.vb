' Stand-in for the mail server smtp.exmail.qq.com: an SMTP server on 127.0.0.1 port 25 that offers
' STARTTLS, takes no sign-in, and saves each message it receives whole as one .eml file.
' Usage: mono MailServer.exe FOLDER CERTIFICATE.pfx
Module MailServer

    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding("ISO-8859-1")

    Sub Main(args As String())
        Dim certificate As New X509Certificate2(args(1), "")
        Directory.CreateDirectory(args(0))
        Dim listener As New TcpListener(IPAddress.Loopback, 25)
        listener.Start()
        Do
            Using client = listener.AcceptTcpClient()
                Try
                    Serve(client.GetStream(), args(0), certificate)
                Catch ex As Exception
                    Console.Error.WriteLine(ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Sub Serve(network As Stream, folder As String, certificate As X509Certificate2)
        Dim secure As SslStream = Nothing
        Dim reader As New StreamReader(network, Latin1)
        Dim writer As New StreamWriter(network, Latin1) With {.AutoFlush = True, .NewLine = vbCrLf}
        writer.WriteLine("220 smtp.exmail.qq.com ESMTP")
        Do
            Dim line = reader.ReadLine()
            If line Is Nothing Then Exit Sub
            Dim command = line.Split(" "c)(0).ToUpperInvariant()
            Select Case command
                Case "EHLO", "HELO"
                    writer.WriteLine(If(secure Is Nothing, "250-smtp.exmail.qq.com" & vbCrLf & "250 STARTTLS", "250 smtp.exmail.qq.com"))
                Case "STARTTLS"
                    writer.WriteLine("220 Ready to start TLS")
                    secure = New SslStream(network)
                    secure.AuthenticateAsServer(certificate)
                    reader = New StreamReader(secure, Latin1)
                    writer = New StreamWriter(secure, Latin1) With {.AutoFlush = True, .NewLine = vbCrLf}
                ' Any sender or recipient gets 250 OK with no check and nothing is stored, whereas
                ' a real mail server refuses recipients it cannot deliver to, and RSET has nothing
                ' to clear here.
                Case "MAIL", "RCPT", "RSET", "NOOP"
                    writer.WriteLine("250 OK")
                Case "DATA"
                    writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                    Dim message As New StringBuilder()
                    line = reader.ReadLine()
                    Do Until line = "." OrElse line Is Nothing
                        ' A leading dot was doubled by the sender (RFC 5321 4.5.2).
                        message.Append(If(line.StartsWith("."), line.Substring(1), line)).Append(vbCrLf)
                        line = reader.ReadLine()
                    Loop
                    File.WriteAllText(Path.Combine(folder, Guid.NewGuid().ToString() & ".eml"), message.ToString(), Latin1)
                    writer.WriteLine("250 OK: queued")
                Case "QUIT"
                    writer.WriteLine("221 Bye")
                    Exit Sub
                Case Else
                    writer.WriteLine("502 Command not implemented")
            End Select
        Loop
    End Sub

End Module
