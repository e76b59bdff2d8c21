' Stand-in for the mail server the program sends through (smtp.gmail.com, port 587): SMTP on
' 127.0.0.1 with STARTTLS, accepting any sign-in, keeping each message it receives as a .eml file in a folder.
' A served SMTP server could not be used: Mono's SmtpClient starts TLS 1.0 and signs in, which the
' served one accepts only with code of its own. TLS 1.0 also needs the OpenSSL settings of openssl.cnf
' beside this file (OPENSSL_CONF).
'
'   SmtpServer --cert smtp.crt --key smtp.key --mail folder [--port 587]
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading

Module Program
    Private certificate As X509Certificate2
    Private folder As String
    Private received As Integer

    Sub Main(ByVal args As String())
        Dim port = 587
        Dim certFile = "", keyFile = ""
        For i = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--cert" : certFile = args(i + 1)
                Case "--key" : keyFile = args(i + 1)
                Case "--mail" : folder = args(i + 1)
                Case "--port" : port = CInt(args(i + 1))
            End Select
        Next
        certificate = X509Certificate2.CreateFromPemFile(certFile, keyFile)
        Directory.CreateDirectory(folder)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SMTP stand-in listening on 127.0.0.1:" & port)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client))
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Try
            Using client
                Dim stream As Stream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim writer As New StreamWriter(stream, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
                Dim secure = False
                writer.WriteLine("220 smtp.gmail.com ESMTP stand-in")
                Do
                    Dim line = reader.ReadLine()
                    If line Is Nothing Then Exit Do
                    Dim verb = line.Split(" "c)(0).ToUpperInvariant()
                    Select Case verb
                        ' Before STARTTLS only STARTTLS is advertised, and after it only AUTH,
                        ' while the real server lists more extensions, such as SIZE.
                        Case "EHLO", "HELO"
                            writer.WriteLine("250-smtp.gmail.com")
                            writer.WriteLine(If(secure, "250-AUTH LOGIN PLAIN", "250-STARTTLS"))
                            writer.WriteLine("250 8BITMIME")
                        Case "STARTTLS"
                            writer.WriteLine("220 Ready to start TLS")
                            Dim tls As New SslStream(stream)
                            tls.AuthenticateAsServer(certificate, False, SslProtocols.Tls Or SslProtocols.Tls11 Or SslProtocols.Tls12, False)
                            stream = tls
                            reader = New StreamReader(stream, Encoding.ASCII)
                            writer = New StreamWriter(stream, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
                            secure = True
                        Case "AUTH"
                            ' Any user and password are accepted: LOGIN asks for both, PLAIN may carry them.
                            If line.ToUpperInvariant().StartsWith("AUTH LOGIN") Then
                                writer.WriteLine("334 VXNlcm5hbWU6")
                                reader.ReadLine()
                                writer.WriteLine("334 UGFzc3dvcmQ6")
                                reader.ReadLine()
                            ElseIf line.Trim().Split(" "c).Length < 3 Then
                                writer.WriteLine("334 ")
                                reader.ReadLine()
                            End If
                            writer.WriteLine("235 2.7.0 Authentication succeeded")
                        Case "DATA"
                            writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                            Dim message As New StringBuilder
                            Do
                                Dim data = reader.ReadLine()
                                If data Is Nothing OrElse data = "." Then Exit Do
                                message.Append(If(data.StartsWith(".."), data.Substring(1), data)).Append(vbCrLf)
                            Loop
                            ' Messages are stored, not relayed. Each goes to its own file, named
                            ' by local time to the millisecond plus a running count, which keeps
                            ' names apart within one millisecond.
                            Dim number = Interlocked.Increment(received)
                            File.WriteAllText(Path.Combine(folder, DateTime.Now.ToString("yyyyMMddHHmmssfff") & "-" & number & ".eml"), message.ToString(), Encoding.ASCII)
                            writer.WriteLine("250 2.0.0 OK")
                        Case "QUIT"
                            writer.WriteLine("221 2.0.0 Bye")
                            Exit Do
                        ' These get 250 without any check of sender, recipients or order, unlike a
                        ' real SMTP server, which refuses RCPT before MAIL.
                        Case "MAIL", "RCPT", "RSET", "NOOP"
                            writer.WriteLine("250 2.0.0 OK")
                        Case Else
                            writer.WriteLine("502 5.5.2 Command not implemented")
                    End Select
                Loop
            End Using
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is AuthenticationException OrElse TypeOf ex Is SocketException
            Console.WriteLine("session ended: " & ex.Message)
        End Try
    End Sub
End Module
