' Stand-in for System.DirectoryServices.Protocols (Mono's throws NotImplementedException): only what
' the page's LDAPS check calls. Bind does the real work: TCP, TLS checked against this machine's
' trust, and an LDAPv3 simple bind as DOMAIN\user.
Namespace System.DirectoryServices.Protocols

    Public Enum AuthType
        Negotiate = 2
    End Enum

    Public Class LdapSessionOptions
        Public Property SecureSocketLayer As Boolean
        Public Property ProtocolVersion As Integer = 3
    End Class

    Public Class LdapException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class LdapConnection
        Implements IDisposable

        Private ReadOnly host As String
        Private ReadOnly port As Integer = 389

        ''' <summary>server is "host" or "host:port".</summary>
        Public Sub New(server As String)
            Dim parts As String() = server.Split(":"c)
            host = parts(0)
            If parts.Length > 1 Then port = Integer.Parse(parts(1))
        End Sub

        Public ReadOnly Property SessionOptions As New LdapSessionOptions
        Public Property AuthType As AuthType

        ''' <summary>Throws unless the server accepts the credential's DOMAIN\user and password.</summary>
        Public Sub Bind(credential As NetworkCredential)
            Using client As New TcpClient(host, port)
                Dim stream As Stream = client.GetStream()
                If SessionOptions.SecureSocketLayer Then
                    Dim ssl As New SslStream(stream)
                    ssl.AuthenticateAsClient(host)
                    stream = ssl
                End If
                Dim name As String = credential.Domain & "\" & credential.UserName
                Ber.Send(stream, Ber.Element(&H30, Ber.Element(2, New Byte() {1}),
                    Ber.Element(&H60, Ber.Element(2, New Byte() {CByte(SessionOptions.ProtocolVersion)}),
                        Ber.Element(4, Encoding.UTF8.GetBytes(name)), Ber.Element(&H80, Encoding.UTF8.GetBytes(credential.Password)))))

                Dim response = Ber.Children(Ber.ReadElement(stream).Content)(1)
                If response.Tag <> &H61 Then Throw New LdapException("The server did not answer the bind request.")
                Dim resultCode As Integer = Ber.Children(response.Content)(0).Content(0)
                If resultCode <> 0 Then Throw New LdapException("The bind as " & name & " failed with result code " & resultCode & ".")
            End Using
        End Sub

        ''' <summary>
        ''' Empty, because each Bind opens and closes its own connection, unlike the library's,
        ''' which stays open until disposed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
