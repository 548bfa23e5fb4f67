Namespace PasswordResetPortal

    ''' <summary>
    ''' Each call inserts one new ADDomains row; no existing row is looked up or updated here.
    ''' </summary>
    Public Class ActiveDirectory

        ''' <summary>Stores a new AD domain; an empty privileged account ID is stored as NULL.</summary>
        Public Shared Sub AddNewADDomain(netBIOSName As String, ldapQueryString As String, fqdn As String, privilegedAccountID As String, domainControllers As String,
                                         eventLogPrivilegedAccountID As String, domainControllerFQDN As String, domainLabel As String)
            ' The connection string comes from the PasswordResetPortal entry of the application
            ' configuration, and Using closes the connection even when the insert throws.
            Using connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("PasswordResetPortal").ConnectionString)
                connection.Open()
                Using command As New NpgsqlCommand("INSERT INTO ADDomains (NetBIOSName, LDAPQueryString, FQDN, PrivilegedAccountID, DomainControllers, EventLogPrivilegedAccountID, DomainControllerFQDN, DomainLabel)" &
                        " VALUES (@NetBIOSName, @LDAPQueryString, @FQDN, @PrivilegedAccountID, @DomainControllers, @EventLogPrivilegedAccountID, @DomainControllerFQDN, @DomainLabel)", connection)
                    command.Parameters.AddWithValue("NetBIOSName", netBIOSName)
                    command.Parameters.AddWithValue("LDAPQueryString", ldapQueryString)
                    command.Parameters.AddWithValue("FQDN", fqdn)
                    ' VB's = treats Nothing as equal to "", so a missing ID is stored as NULL too.
                    ' Any other text goes through CInt: "7" stores 7, while non-numeric text
                    ' throws InvalidCastException before anything is written.
                    command.Parameters.AddWithValue("PrivilegedAccountID", If(privilegedAccountID = "", DBNull.Value, CInt(privilegedAccountID)))
                    command.Parameters.AddWithValue("DomainControllers", domainControllers)
                    ' The privileged account's rule holds here too: "" or Nothing gives NULL, and
                    ' digits give the integer.
                    command.Parameters.AddWithValue("EventLogPrivilegedAccountID", If(eventLogPrivilegedAccountID = "", DBNull.Value, CInt(eventLogPrivilegedAccountID)))
                    command.Parameters.AddWithValue("DomainControllerFQDN", domainControllerFQDN)
                    command.Parameters.AddWithValue("DomainLabel", domainLabel)
                    ' Database errors reach the caller unhandled.
                    command.ExecuteNonQuery()
                End Using
            End Using
        End Sub

    End Class

End Namespace
