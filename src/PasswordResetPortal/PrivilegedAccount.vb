Namespace PasswordResetPortal

    Public Class PrivilegedAccount

        ''' <summary>
        ''' The privileged accounts (PrivilegedAccountID, Description, UserName as DOMAIN\user, Password);
        ''' an empty argument does not filter.
        ''' </summary>
        Public Shared Function QueryPrivilegedAccount(privilegedAccountID As String, userName As String) As DataTable
            ' The connection is never opened here, because NpgsqlDataAdapter.Fill opens a closed
            ' connection for the query and closes it again.
            Using connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("PasswordResetPortal").ConnectionString)
                ' The quoted aliases keep the capitals in the column names, which PostgreSQL would
                ' otherwise fold to lower case, so callers can read result("UserName").
                Using command As New NpgsqlCommand("SELECT PrivilegedAccountID AS ""PrivilegedAccountID"", Description AS ""Description"", UserName AS ""UserName"", Password AS ""Password"" FROM PrivilegedAccounts" &
                        " WHERE (@PrivilegedAccountID = '' OR CAST(PrivilegedAccountID AS text) = @PrivilegedAccountID) AND (@UserName = '' OR UserName = @UserName)", connection)
                    command.Parameters.AddWithValue("PrivilegedAccountID", privilegedAccountID)
                    command.Parameters.AddWithValue("UserName", userName)
                    Dim result As New DataTable()
                    Using adapter As New NpgsqlDataAdapter(command)
                        adapter.Fill(result)
                    End Using
                    Return result
                End Using
            End Using
        End Function

    End Class

End Namespace
