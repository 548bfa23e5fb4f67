' Stand-in for an Active Directory domain controller's LDAPS port (Active Directory cannot be had
' here). Usage: mono DomainController.exe ADDRESS PORT CERTIFICATE.pfx DOMAIN\user:password ...
' It speaks TLS with the certificate (a PFX without password) and answers each LDAP simple bind with
' success when name and password match an account given, invalidCredentials (49) otherwise.
Module DomainController

    Sub Main(args As String())
        Dim certificate As New X509Certificate2(args(2), "")
        Dim accounts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each account As String In args.Skip(3)
            Dim parts As String() = account.Split(New Char() {":"c}, 2)
            accounts(parts(0)) = parts(1)
        Next

        Dim listener As New TcpListener(IPAddress.Parse(args(0)), Integer.Parse(args(1)))
        listener.Start()
        Console.WriteLine("Listening on {0}:{1} for {2} account(s)", args(0), args(1), accounts.Count)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Task.Run(Sub() Serve(client, certificate, accounts))
        Loop
    End Sub

    Sub Serve(client As TcpClient, certificate As X509Certificate2, accounts As Dictionary(Of String, String))
        Try
            Using client
                client.ReceiveTimeout = 10000
                Dim ssl As New SslStream(client.GetStream())
                ssl.AuthenticateAsServer(certificate)
                Do
                    Dim message = Ber.Children(Ber.ReadElement(ssl).Content)
                    ' Anything but a bind request, an unbind among them, ends the connection.
                    If message(1).Tag <> &H60 Then Exit Do
                    Dim request = Ber.Children(message(1).Content)
                    Dim name As String = Encoding.UTF8.GetString(request(1).Content)
                    Dim expected As String = Nothing
                    Dim accepted As Boolean = request(2).Tag = &H80 AndAlso accounts.TryGetValue(name, expected) AndAlso
                        expected = Encoding.UTF8.GetString(request(2).Content)
                    Console.WriteLine("Bind as {0}: {1}", name, If(accepted, "success", "invalidCredentials"))
                    Ber.Send(ssl, Ber.Element(&H30, Ber.Element(2, message(0).Content),
                        Ber.Element(&H61, Ber.Element(&HA, New Byte() {If(accepted, CByte(0), CByte(49))}), Ber.Element(4), Ber.Element(4))))
                Loop
            End Using
        Catch ex As Exception
            Console.WriteLine("Connection ended: " & ex.Message)
        End Try
    End Sub

End Module
