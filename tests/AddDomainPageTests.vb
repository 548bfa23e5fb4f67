' Tests of add.aspx through the site that start.sh serves (nginx, Mono's fastcgi server,
' PostgreSQL, the stand-ins in stubs/). Each test starts with no stored domain.
Public Class AddDomainPageTests

    Private Const PageUrl As String = "http://localhost:8080/admin/passwordresetportal/addomains/add.aspx"
    Private Const Database As String = "Host=localhost;Database=resetportal;Username=resetportal;Password=resetportal"
    ''' <summary>
    ''' Only the validator test sends this. ASP.NET decides whether to emit client-side validation
    ''' script from the browser it detects in the user agent.
    ''' </summary>
    Private Const BrowserAgent As String = "Mozilla/5.0 (X11; Linux x86_64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/156.0.0.0 Safari/537.36"
    ''' <summary>
    ''' This is only the start of the script that RadAjaxManager.Alert registers, so Contains
    ''' matches whatever the message goes on to say.
    ''' </summary>
    Private Const LdapAlert As String = "alert(""It appears your domain is not configured to allow LDAP connections over SSL (Port 636)"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with an empty ADDomains
    ''' table.
    ''' </summary>
    Public Sub New()
        Execute("DELETE FROM ADDomains")
    End Sub

    <Fact>
    Public Sub OpenForm_AsRoleHolder_ShowsTabsStylingAndBothListsSorted()
        Dim form = Open("EXAMPLECORP\admin")

        Assert.Equal(HttpStatusCode.OK, form.Response.StatusCode)
        Assert.Matches("(?s)<head.*<style type=""text/css"">.*\.pageContainer.*</style></head>", form.Html)
        Assert.Matches("(?s)>Active Directory Details</a>.*>Event Log Monitoring</a>", form.Html)
        ' Both lists are expected in ascending order of description, and each tooltip names the
        ' account's user name.
        Dim expected = {"Audit Account|UserName = EXAMPLECORP\svc-audit", "Event Log Reader|UserName = EXAMPLECORP\svc-eventlog", "Reset Service Account|UserName = EXAMPLECORP\svc-reset"}
        Assert.Equal(expected, Accounts(form.Html, "PrivilegedAccountRead").Select(Function(a) a.Text & "|" & a.ToolTip))
        Assert.Equal(expected, Accounts(form.Html, "EventLogPrivilegedAccount").Select(Function(a) a.Text & "|" & a.ToolTip))
    End Sub

    <Fact>
    Public Sub OpenForm_WithoutRole_RedirectsToNonSecurityAdmin()
        Dim form = Open("EXAMPLECORP\helpdesk")

        ' The client doesn't follow redirects, so the 302 and its target are visible.
        Assert.Equal(HttpStatusCode.Found, form.Response.StatusCode)
        Assert.Equal("/error/nonsecurityadmin.aspx", form.Response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub Save_WithAcceptedAccount_StoresAllEightValues()
        Dim form = Open("EXAMPLECORP\admin")
        Dim response = Post(form, "SaveButton", "examplecorp.example", "localhost", "Reset Service Account")

        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.EndsWith("/default.aspx", response.Headers.Location.OriginalString)
        Dim row = Assert.Single(StoredDomains())
        ' PrivilegedAccountID comes back as the chosen option's value, DomainControllers keeps its
        ' CRLF, and the event log account is the one Post always sends.
        Assert.Equal({"examplecorp", "dc=examplecorp,dc=example", "examplecorp.example", AccountID(form, "Reset Service Account"),
                      "dc1.examplecorp.example" & vbCrLf & "dc2.examplecorp.example", AccountID(form, "Event Log Reader"), "localhost", "Example Corp"}, row)
    End Sub

    <Fact>
    Public Sub Save_WithRefusedPassword_ShowsAlertAndStoresNothing()
        Dim form = Open("EXAMPLECORP\admin")
        ' With Event Log Reader as read account the bind is expected to be refused, so the page
        ' answers 200 with the alert instead of redirecting.
        Dim response = Post(form, "SaveButton", "examplecorp.example", "localhost", "Event Log Reader")

        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Contains(LdapAlert, response.Content.ReadAsStringAsync().Result)
        Assert.Empty(StoredDomains())
    End Sub

    <Fact>
    Public Sub RequiredFields_HaveValidatorsForTheValidationSummaryMessageBox()
        Dim form = Open("EXAMPLECORP\admin", BrowserAgent)

        For Each field In {"ADDomainNetBIOS|AD Domain NetBIOS Name", "ADDomainLDAP|AD Domain LDAP Query String", "FQDN|AD FQDN"}
            Dim parts = field.Split("|"c)
            ' The backreference ties controltovalidate and errormessage to the same validator
            ' variable, so each field needs its own validator with that exact message.
            Assert.Matches("(RequiredFieldValidator\d)\.controltovalidate = """ & parts(0) & """;\s*\1\.errormessage = """ & parts(1) & " is a required field"";", form.Html)
        Next
        Assert.Contains("ValidationSummary1.showmessagebox = ""True"";", form.Html)
        Assert.Contains("if (!window.ValidatorOnSubmit()) return false;", form.Html)
    End Sub

    <Fact>
    Public Sub Cancel_RedirectsWithoutValidationOrStoring()
        Dim form = Open("EXAMPLECORP\admin")
        ' An empty NetBIOS name and FQDN would fail the required validators, so a redirect with
        ' nothing stored shows that Cancel skips both validation and saving.
        Dim response = Post(form, "CancelButton", "", "", "Reset Service Account", netBIOSName:="")

        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.EndsWith("/default.aspx", response.Headers.Location.OriginalString)
        Assert.Empty(StoredDomains())
    End Sub

    ' The bind goes to the domain controller FQDN when one is given, else to the FQDN.
    <Theory>
    <InlineData("localhost", "", True)>
    <InlineData("localhost", "127.0.0.2", False)>
    Public Sub Save_BindsToDomainControllerFQDNOrElseFQDN(fqdn As String, domainControllerFQDN As String, stored As Boolean)
        Dim form = Open("EXAMPLECORP\admin")
        Dim response = Post(form, "SaveButton", fqdn, domainControllerFQDN, "Reset Service Account")

        Assert.Equal(If(stored, HttpStatusCode.Found, HttpStatusCode.OK), response.StatusCode)
        Assert.Equal(If(stored, 1, 0), StoredDomains().Count)
    End Sub

    ''' <summary>
    ''' Keeps the client so the postback carries the same cookies, and keeps the HTML whose hidden
    ''' fields and option values the postback reuses.
    ''' </summary>
    Private Class Form
        Public Client As HttpClient
        Public Response As HttpResponseMessage
        Public Html As String
    End Class

    Private Function Open(userName As String, Optional userAgent As String = Nothing) As Form
        ' The cookie container keeps the ASP.NET session, which holds the user name between the
        ' GET and the POST.
        Dim client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()})
        client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Basic", Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(userName & ":x")))
        If userAgent IsNot Nothing Then client.DefaultRequestHeaders.UserAgent.ParseAdd(userAgent)
        Dim response = client.GetAsync(PageUrl).Result
        Return New Form With {.Client = client, .Response = response, .Html = response.Content.ReadAsStringAsync().Result}
    End Function

    ''' <summary>A postback of the form, as the browser sends it after a click on the target's link.</summary>
    Private Function Post(form As Form, target As String, fqdn As String, domainControllerFQDN As String, readAccount As String,
                          Optional netBIOSName As String = "examplecorp") As HttpResponseMessage
        Dim fields As New Dictionary(Of String, String)
        ' Hidden fields such as the view state are copied back. The regex needs type, name, id and
        ' value in that order, and values are decoded because they are rendered attribute-encoded.
        For Each hidden As Match In Regex.Matches(form.Html, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]+"" value=""([^""]*)""")
            fields(hidden.Groups(1).Value) = WebUtility.HtmlDecode(hidden.Groups(2).Value)
        Next
        ' ASP.NET raises the postback event of the control named here, as a link click would
        ' through __doPostBack.
        fields("__EVENTTARGET") = target
        fields("ADDomainNetBIOS") = netBIOSName
        fields("ADDomainLDAP") = "dc=examplecorp,dc=example"
        fields("FQDN") = fqdn
        fields("DomainLabel") = "Example Corp"
        fields("DomainControllerFQDN") = domainControllerFQDN
        ' The posted value must be one of the rendered option values; otherwise the combo box
        ' falls back to its first item.
        fields("PrivilegedAccountRead") = AccountID(form, readAccount)
        fields("DomainControllers") = "dc1.examplecorp.example" & vbCrLf & "dc2.examplecorp.example"
        fields("EventLogPrivilegedAccount") = AccountID(form, "Event Log Reader")
        Return form.Client.PostAsync(PageUrl, New FormUrlEncodedContent(fields)).Result
    End Function

    Private Function Accounts(html As String, listID As String) As IEnumerable(Of (Value As String, ToolTip As String, Text As String))
        ' The lazy match stops at the first closing tag. It depends on name being the select's
        ' first attribute, as RadComboBox.AddAttributesToRender writes it before the base
        ' attributes.
        Dim list = Regex.Match(html, "(?s)<select name=""" & listID & """.*?</select>").Value
        Return Regex.Matches(list, "(?s)<option value=""([^""]*)"" title=""([^""]*)""[^>]*>\s*(.*?)\s*</option>").
            Select(Function(m) (m.Groups(1).Value, WebUtility.HtmlDecode(m.Groups(2).Value), m.Groups(3).Value)).ToList()
    End Function

    Private Function AccountID(form As Form, description As String) As String
        ' This reads the read-account list only, which holds the same accounts as the event log
        ' list. Single throws when the description is missing or repeated.
        Return Accounts(form.Html, "PrivilegedAccountRead").Single(Function(a) a.Text = description).Value
    End Function

    Private Function StoredDomains() As List(Of String())
        Dim rows As New List(Of String())
        Using connection As New Npgsql.NpgsqlConnection(Database)
            connection.Open()
            Using command As New Npgsql.NpgsqlCommand("SELECT NetBIOSName, LDAPQueryString, FQDN, PrivilegedAccountID, DomainControllers, EventLogPrivilegedAccountID, DomainControllerFQDN, DomainLabel FROM ADDomains", connection),
                  reader = command.ExecuteReader()
                While reader.Read()
                    ' NULL columns become "" through DBNull.ToString, and integer IDs become their
                    ' decimal text, which compares with option values.
                    rows.Add(Enumerable.Range(0, 8).Select(Function(i) reader(i).ToString()).ToArray())
                End While
            End Using
        End Using
        Return rows
    End Function

    Private Sub Execute(sql As String)
        Using connection As New Npgsql.NpgsqlConnection(Database)
            connection.Open()
            Using command As New Npgsql.NpgsqlCommand(sql, connection)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Class
