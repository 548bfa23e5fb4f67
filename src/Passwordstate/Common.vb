Namespace Passwordstate

    Public Class Common

        ''' <summary>
        ''' Keeps the signed-in user's name (DOMAIN\user) in Session("UserID") once the session has none.
        ''' </summary>
        Public Shared Sub QuerySessionStatus(pagePath As String)
            Dim context As HttpContext = HttpContext.Current
            ' The value is set only when absent, so the first name seen stays for the whole
            ' session, even if a later request signs in as someone else.
            If context.Session("UserID") Is Nothing Then
                ' SecurityAdmin.QueryIfSecurityAdminRole reads this value, so in a new session
                ' this must run before that check; otherwise the role lookup uses an empty name.
                context.Session("UserID") = context.User.Identity.Name
            End If
        End Sub

        ''' <summary>The style element that the pages put into their head.</summary>
        Public Shared Function ReturnCSSStyling() As String
            Return "<style type=""text/css"">" & Environment.NewLine &
                "    body { font-family: Segoe UI, Arial, sans-serif; font-size: 13px; color: #333333; }" & Environment.NewLine &
                "    .pageContainer { padding: 10px 20px; }" & Environment.NewLine &
                "    .title { font-size: 18px; font-weight: bold; }" & Environment.NewLine &
                "    .line { border-bottom: 1px solid #cccccc; margin: 5px 0 15px 0; }" & Environment.NewLine &
                "    .requiredField { color: #cc0000; padding-left: 3px; }" & Environment.NewLine &
                "    .multiPage { border: 1px solid #cccccc; }" & Environment.NewLine &
                "    .stLink2 { padding: 4px 12px; margin-left: 5px; background: #1e75c4; color: #ffffff; text-decoration: none; }" & Environment.NewLine &
                "</style>"
        End Function

        Public Shared Function ConvertToSecureString(value As String) As Security.SecureString
            Dim result As New Security.SecureString()
            ' The string is copied one character at a time. A Nothing argument throws
            ' NullReferenceException in the For Each, and "" gives an empty SecureString.
            For Each character As Char In value
                result.AppendChar(character)
            Next
            ' The result is read-only, so a later AppendChar or Clear on it throws
            ' InvalidOperationException.
            result.MakeReadOnly()
            Return result
        End Function

    End Class

End Namespace
