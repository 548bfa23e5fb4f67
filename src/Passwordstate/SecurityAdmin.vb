Namespace Passwordstate

    Public Class SecurityAdmin

        ''' <summary>True only when the session's user (Session("UserID")) holds the security administrator role.</summary>
        Public Shared Function QueryIfSecurityAdminRole(roleName As String) As Boolean
            Using connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("PasswordResetPortal").ConnectionString)
                connection.Open()
                ' Only exact matches count, because PostgreSQL's default = on text is
                ' case-sensitive: examplecorp\admin does not match EXAMPLECORP\admin.
                Using command As New NpgsqlCommand("SELECT COUNT(*) FROM SecurityAdminRoles WHERE UserName = @UserName AND RoleName = @RoleName", connection)
                    ' A session without a user is looked up under the empty name rather than
                    ' failing.
                    command.Parameters.AddWithValue("UserName", If(HttpContext.Current.Session("UserID"), "").ToString())
                    command.Parameters.AddWithValue("RoleName", roleName)
                    ' PostgreSQL's COUNT(*) is a bigint, hence CLng; duplicate role rows still
                    ' give True.
                    Return CLng(command.ExecuteScalar()) > 0
                End Using
            End Using
        End Function

    End Class

End Namespace
