' Registers a new Active Directory domain for the Password Reset Portal, storing it only after an
' LDAP-over-SSL bind on port 636 succeeds with the chosen privileged account. On first load it
' checks the session and the security-admin role, then fills two combo boxes from one privileged
' account query. Save calls Check_AD_SSL_LDAP, which reads the selected account's credentials and
' binds. Only a successful bind leads to AddNewADDomain and a redirect; otherwise an alert is
' shown and the form stays as entered.
Partial Class admin_passwordresetportal_addomains_add
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Setup runs only on the first request, so the combo box items come back from view state
        ' on postbacks rather than being queried again.
        If Not Page.IsPostBack Then

            Passwordstate.Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = Environment.NewLine + Passwordstate.Common.ReturnCSSStyling()

            ' Passing True to Redirect ends the response, so the account list is never loaded for
            ' users without this role.
            If Passwordstate.SecurityAdmin.QueryIfSecurityAdminRole("PR Active Directory Domains") = False Then
                Response.Redirect("/error/nonsecurityadmin.aspx", True)
            End If

            QueryPrivilegedAccounts()

            ADDomainNetBIOS.Focus()
        End If

    End Sub

    Public Sub QueryPrivilegedAccounts()

        Dim dt As DataTable = PasswordResetPortal.PrivilegedAccount.QueryPrivilegedAccount("", "")
        Dim rowsAffected As Integer = 0

        ' Each row yields two identical items, one for each combo box, inserted at rowsAffected so
        ' both lists keep row order until they are sorted.
        For Each dr As DataRow In dt.Rows
            Dim radcombo As New Telerik.Web.UI.RadComboBoxItem
            Dim radcombo2 As New Telerik.Web.UI.RadComboBoxItem

            radcombo.Text = dr("Description").ToString()
            radcombo.Value = dr("PrivilegedAccountID")
            radcombo.ToolTip = "UserName = " + dr("UserName").ToString()
            PrivilegedAccountRead.Items.Insert(rowsAffected, radcombo)

            radcombo2.Text = dr("Description").ToString()
            radcombo2.Value = dr("PrivilegedAccountID")
            radcombo2.ToolTip = "UserName = " + dr("UserName").ToString()
            EventLogPrivilegedAccount.Items.Insert(rowsAffected, radcombo2)

            rowsAffected = rowsAffected + 1
        Next

        ' Both lists are sorted by text only when at least one row was added; with no rows both
        ' stay empty.
        If rowsAffected > 0 Then
            PrivilegedAccountRead.DataBind()
            PrivilegedAccountRead.Sort = Telerik.Web.UI.RadComboBoxSort.Ascending
            PrivilegedAccountRead.SortItems()

            EventLogPrivilegedAccount.DataBind()
            EventLogPrivilegedAccount.Sort = Telerik.Web.UI.RadComboBoxSort.Ascending
            EventLogPrivilegedAccount.SortItems()
        End If

    End Sub

    Protected Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Response.Redirect("default.aspx")
    End Sub

    Protected Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click

        ' The test bind must pass before anything is stored.
        Dim resultLDAP As Boolean = Check_AD_SSL_LDAP()
        If resultLDAP = True Then
            PasswordResetPortal.ActiveDirectory.AddNewADDomain(ADDomainNetBIOS.Text, ADDomainLDAP.Text, FQDN.Text, PrivilegedAccountRead.SelectedValue, DomainControllers.Text, EventLogPrivilegedAccount.SelectedValue, DomainControllerFQDN.Text, DomainLabel.Text)
            Response.Redirect("default.aspx")
        Else
            RadAjaxManager1.Alert("It appears your domain is not configured to allow LDAP connections over SSL (Port 636), or possibly the SSL Certificate for this domain is not trusted. This is required so the Password Reset Portal can perform password resets for user's accounts. Please refer to the Password Reset Portal Install Guide for information on how to configure a Certificate Authority in your domain, which enables LDAP over SSL.")
        End If

    End Sub

    Function Check_AD_SSL_LDAP() As Boolean

        Dim connectionOK As Boolean = False
        Dim server As String
        Dim userName As String
        Dim domain As String
        Dim password As Security.SecureString
        Dim domainUserName As String

        Try
            server = ""

            ' A domain controller name takes priority over the domain FQDN, e.g. "dc1.corp.local"
            ' becomes "dc1.corp.local:636".
            If DomainControllerFQDN.Text = "" Then
                server = FQDN.Text & ":636"
            Else
                server = DomainControllerFQDN.Text & ":636"
            End If

            ' Get privileged Account details here so we can use them to test with
            password = Nothing
            domainUserName = ""

            ' If several rows come back, the last one's credentials win; with none, domainUserName
            ' stays empty and the Split below fails.
            Dim dt As DataTable = PasswordResetPortal.PrivilegedAccount.QueryPrivilegedAccount(PrivilegedAccountRead.SelectedValue, "")
            For Each dr As DataRow In dt.Rows
                domainUserName = dr("UserName").ToString()
                password = Passwordstate.Common.ConvertToSecureString(dr("Password"))
            Next

            ' Create a new connection
            Using connection As New System.DirectoryServices.Protocols.LdapConnection(server)
                connection.SessionOptions.SecureSocketLayer = True
                connection.AuthType = System.DirectoryServices.Protocols.AuthType.Negotiate

                Dim accountParts As String() = domainUserName.Split("\"c)
                domain = accountParts(0)
                userName = accountParts(1)
                Dim ident As New Net.NetworkCredential(userName, password, domain)

                ' This statement is required to set the connection protocol to version 3
                connection.SessionOptions.ProtocolVersion = 3

                ' Attempt to open a connection
                connection.Bind(ident)
                ' This is reached only if Bind returns without an exception. An untrusted
                ' certificate, a closed port or bad credentials all end in the Catch.
                connectionOK = True

            End Using
        Catch ex As Exception
            ' The exception detail is discarded, so the caller shows the same SSL message whatever
            ' the real cause.
            connectionOK = False
        End Try

        Return connectionOK
    End Function

End Class
