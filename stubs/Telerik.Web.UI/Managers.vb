' Stand-in for Telerik UI for ASP.NET AJAX (a commercial library no registry serves here): the
' script and AJAX managers of add.aspx. Postbacks stay ordinary full posts.
Namespace Telerik.Web.UI

    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    Public Class RadAjaxManager
        Inherits WebControl

        Public ReadOnly Property AjaxSettings As New List(Of AjaxSetting)

        ''' <summary>Shows the message in the browser's alert box when the response loads.</summary>
        Public Sub Alert(message As String)
            Page.ClientScript.RegisterStartupScript(GetType(RadAjaxManager), "alert", "alert(" & HttpUtility.JavaScriptStringEncode(message, True) & ");", True)
        End Sub

        Protected Overrides Sub Render(writer As HtmlTextWriter)
        End Sub
    End Class

    Public Class AjaxSetting
        Public Property AjaxControlID As String
        Public ReadOnly Property UpdatedControls As New List(Of AjaxUpdatedControl)
    End Class

    Public Class AjaxUpdatedControl
        Public Property ControlID As String
        Public Property UpdatePanelRenderMode As UpdatePanelRenderMode
    End Class

End Namespace
