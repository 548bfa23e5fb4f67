' Stand-in for the Windows sign-in (IIS's Windows authentication), which Mono's hosting lacks. For
' each request it takes the user name of an HTTP Basic Authorization header, such as
' EXAMPLECORP\admin, as the signed-in user; the password is not checked. Without the header it
' answers 401, so that a browser asks for a name.
Public Class BasicSignInModule
    Implements IHttpModule

    Public Sub Init(application As HttpApplication) Implements IHttpModule.Init
        AddHandler application.AuthenticateRequest, AddressOf Authenticate
    End Sub

    Private Sub Authenticate(sender As Object, e As EventArgs)
        Dim application As HttpApplication = DirectCast(sender, HttpApplication)
        Dim header As String = application.Request.Headers("Authorization")
        If header IsNot Nothing AndAlso header.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase) Then
            Dim userName As String = Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6))).Split(":"c)(0)
            application.Context.User = New GenericPrincipal(New GenericIdentity(userName, "Basic"), New String() {})
        Else
            application.Response.StatusCode = 401
            application.Response.AddHeader("WWW-Authenticate", "Basic realm=""Windows sign-in stand-in""")
            application.CompleteRequest()
        End If
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub
End Class
