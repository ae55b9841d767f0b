' Stand-in for the contact form's mail service (an SMTP submission server on port 587), which cannot
' be had here. It listens on 127.0.0.1:587 and does what SmtpClient needs: EHLO, STARTTLS with the
' certificate the start script makes, AUTH (PLAIN or LOGIN, any account), MAIL, RCPT, DATA, QUIT.
' Each accepted message is written whole to the folder given as the first argument.
' Arguments: mail folder, certificate PEM, key PEM.
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading

Module Program
    Private folder As String
    Private certificate As X509Certificate2
    Private count As Integer

    Sub Main(args As String())
        folder = args(0)
        Directory.CreateDirectory(folder)
        certificate = X509Certificate2.CreateFromPemFile(args(1), args(2))
        Dim listener As New TcpListener(IPAddress.Loopback, 587)
        listener.Start()
        Console.WriteLine("SMTP stand-in on 127.0.0.1:587, mail to " & folder)
        While True
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        End While
    End Sub

    Private Sub Serve(client As TcpClient)
        Using client
            Try
                Dim stream As Stream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim writer As New StreamWriter(stream, Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
                writer.WriteLine("220 localhost SMTP stand-in ready")
                Dim secure As Boolean = False
                Dim envelope As New StringBuilder()
                Dim line As String = reader.ReadLine()
                While line IsNot Nothing
                    Dim verb As String = line.Split(" "c)(0).ToUpperInvariant()
                    Select Case verb
                        Case "EHLO", "HELO"
                            writer.WriteLine("250-localhost")
                            writer.WriteLine(If(secure, "250 AUTH PLAIN LOGIN", "250 STARTTLS"))
                        Case "STARTTLS"
                            writer.WriteLine("220 Ready to start TLS")
                            Dim tls As New SslStream(stream)
                            tls.AuthenticateAsServer(certificate)
                            stream = tls
                            reader = New StreamReader(tls, Encoding.ASCII)
                            writer = New StreamWriter(tls, Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
                            secure = True
                        Case "AUTH"
                            Dim parts As String() = line.Split(" "c)
                            If parts(1).ToUpperInvariant() = "LOGIN" Then
                                writer.WriteLine("334 VXNlcm5hbWU6")
                                envelope.AppendLine("X-Auth-User: " & Encoding.UTF8.GetString(Convert.FromBase64String(reader.ReadLine())))
                                writer.WriteLine("334 UGFzc3dvcmQ6")
                                reader.ReadLine()
                            ElseIf parts.Length < 3 Then
                                writer.WriteLine("334 ")
                                reader.ReadLine()
                            End If
                            writer.WriteLine("235 Authentication successful")
                        ' MAIL and RCPT are taken in any order and never refused, unlike SMTP,
                        ' which answers 503 to RCPT before MAIL; each address is kept as an
                        ' X-Envelope- line at the top of the saved message.
                        Case "MAIL", "RCPT"
                            envelope.AppendLine("X-Envelope-" & verb & ": " & line.Substring(line.IndexOf(":"c) + 1).Trim())
                            writer.WriteLine("250 OK")
                        Case "DATA"
                            writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                            Dim message As New StringBuilder(envelope.ToString())
                            Dim data As String = reader.ReadLine()
                            While data IsNot Nothing AndAlso data <> "."
                                message.AppendLine(If(data.StartsWith(".."), data.Substring(1), data))
                                data = reader.ReadLine()
                            End While
                            File.WriteAllText(Path.Combine(folder, DateTime.UtcNow.ToString("yyyyMMddHHmmssfff") & "-" & Interlocked.Increment(count) & ".eml"), message.ToString())
                            envelope.Clear()
                            writer.WriteLine("250 OK: message accepted")
                        ' NOOP clears the envelope here too, whereas in SMTP only RSET does and
                        ' NOOP leaves the mail transaction as it was.
                        Case "RSET", "NOOP"
                            envelope.Clear()
                            writer.WriteLine("250 OK")
                        Case "QUIT"
                            writer.WriteLine("221 Bye")
                            Return
                        Case Else
                            writer.WriteLine("502 Command not implemented")
                    End Select
                    line = reader.ReadLine()
                End While
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        End Using
    End Sub
End Module
