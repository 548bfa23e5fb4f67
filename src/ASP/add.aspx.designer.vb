Option Strict On
Option Explicit On

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Public Class admin_passwordresetportal_addomains_add_aspx
        Inherits Global.admin_passwordresetportal_addomains_add
        Implements Global.System.Web.SessionState.IRequiresSessionState

        Private Shared _initialized As Boolean
        Private Shared _fileDependencies As Object


        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/passwordresetportal/addomains/add.aspx"
            If Not _initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/admin/passwordresetportal/addomains/add.aspx"
                dependencies(1) = "~/admin/passwordresetportal/addomains/add.aspx.vb"
                _fileDependencies = GetWrappedFileDependencies(dependencies)
                _initialized = True
            End If
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function BuildHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Head1 = head
            head.ID = "Head1"

            Dim link As New HtmlLink()
            link.Href = "~/App_Themes/stylesheet-8000.css"
            link.Attributes("rel") = "stylesheet"
            link.Attributes("type") = "text/css"

            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/jquery-1.9.1.min.js""></script>" & vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/cs_library-8000.min.js""></script>" & vbCrLf & "    "))
            parser.AddParsedSubObject(New HtmlTitle())

            litHead = New Literal()
            litHead.ID = "litHead"
            parser.AddParsedSubObject(litHead)
            Return head
        End Function

        Private Function BuildScriptManager() As Telerik.Web.UI.RadScriptManager
            Dim scriptManager As New Telerik.Web.UI.RadScriptManager()
            RadScriptManager1 = scriptManager
            scriptManager.ID = "RadScriptManager1"
            scriptManager.AsyncPostBackTimeout = 3600
            Return scriptManager
        End Function

        Private Function BuildAjaxManager() As Telerik.Web.UI.RadAjaxManager
            Dim ajaxManager As New Telerik.Web.UI.RadAjaxManager()
            RadAjaxManager1 = ajaxManager
            ajaxManager.ApplyStyleSheetSkin(Me)
            ajaxManager.ID = "RadAjaxManager1"
            DirectCast(ajaxManager, IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")

            Dim setting As New Telerik.Web.UI.AjaxSetting()
            setting.AjaxControlID = "SaveButton"
            Dim updatedControl As New Telerik.Web.UI.AjaxUpdatedControl()
            updatedControl.ControlID = "SaveButton"
            updatedControl.UpdatePanelRenderMode = UpdatePanelRenderMode.Inline
            setting.UpdatedControls.Add(updatedControl)
            ajaxManager.AjaxSettings.Add(setting)
            Return ajaxManager
        End Function

        Private Function BuildTabStrip() As Telerik.Web.UI.RadTabStrip
            Dim tabStrip As New Telerik.Web.UI.RadTabStrip()
            RadTabStrip1 = tabStrip
            tabStrip.ApplyStyleSheetSkin(Me)
            tabStrip.ID = "RadTabStrip1"
            tabStrip.Orientation = Telerik.Web.UI.TabStripOrientation.HorizontalTop
            tabStrip.Width = New Unit(697, UnitType.Pixel)
            tabStrip.SelectedIndex = 0
            tabStrip.MultiPageID = "RadMultiPage1"
            tabStrip.Skin = "Metro"
            tabStrip.CausesValidation = False

            Dim detailsTab As New Telerik.Web.UI.RadTab()
            detailsTab.ApplyStyleSheetSkin(Me)
            detailsTab.Text = "Active Directory Details"
            tabStrip.Tabs.Add(detailsTab)

            Dim eventLogTab As New Telerik.Web.UI.RadTab()
            eventLogTab.ApplyStyleSheetSkin(Me)
            eventLogTab.Text = "Event Log Monitoring"
            tabStrip.Tabs.Add(eventLogTab)
            Return tabStrip
        End Function

        Private Function BuildDomainDetailsPage() As Telerik.Web.UI.RadPageView
            Dim page As New Telerik.Web.UI.RadPageView()
            ADDomainsPage = page
            page.ApplyStyleSheetSkin(Me)
            page.ID = "ADDomainsPage"
            Dim parser As IParserAccessor = page

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div style=""padding: 15px;"">" & vbCrLf & "            Please specify appropriate details for your domain below." & vbCrLf & "            <br /><br />" & vbCrLf & "            <table>" & vbCrLf & "                 <tr>" & vbCrLf & "                    <td style=""height: 25px; width: 200px; vertical-align: top;"">"))

            Label5 = New Label()
            Label5.ApplyStyleSheetSkin(Me)
            Label5.ID = "Label5"
            Label5.Text = "AD Domain NetBIOS Name"
            parser.AddParsedSubObject(Label5)

            parser.AddParsedSubObject(New LiteralControl("<span class=""requiredField"">*</span>" & vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 25px;"">"))

            ADDomainNetBIOS = New TextBox()
            ADDomainNetBIOS.ApplyStyleSheetSkin(Me)
            ADDomainNetBIOS.ID = "ADDomainNetBIOS"
            ADDomainNetBIOS.Width = New Unit(426, UnitType.Pixel)
            ADDomainNetBIOS.MaxLength = 50
            parser.AddParsedSubObject(ADDomainNetBIOS)

            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & "                         "))

            Label7 = New Label()
            Label7.ApplyStyleSheetSkin(Me)
            Label7.ID = "Label7"
            Label7.Text = "e.g. examplecorp"
            Label7.Attributes("style") = "font-style: italic; color: #777777;"
            parser.AddParsedSubObject(Label7)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td style=""height: 25px; width: 200px; vertical-align: top;"">"))

            Label2 = New Label()
            Label2.ApplyStyleSheetSkin(Me)
            Label2.ID = "Label2"
            Label2.Text = "FQDN"
            parser.AddParsedSubObject(Label2)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 25px;"">" & vbCrLf & "                        "))

            FQDN = New TextBox()
            FQDN.ApplyStyleSheetSkin(Me)
            FQDN.ID = "FQDN"
            FQDN.Width = New Unit(426, UnitType.Pixel)
            FQDN.MaxLength = 100
            parser.AddParsedSubObject(FQDN)

            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & "                        "))

            Label9 = New Label()
            Label9.ApplyStyleSheetSkin(Me)
            Label9.ID = "Label9"
            Label9.Text = "e.g. examplecorp.example"
            Label9.Attributes("style") = "font-style: italic; color: #777777;"
            parser.AddParsedSubObject(Label9)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "                 <tr>" & vbCrLf & "                    <td style=""height: 30px; width: 200px; vertical-align: top;"">" & vbCrLf & "                        "))

            Label10 = New Label()
            Label10.ApplyStyleSheetSkin(Me)
            Label10.ID = "Label10"
            Label10.Text = "Domain Label"
            parser.AddParsedSubObject(Label10)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 30px; vertical-align: top;"">" & vbCrLf & "                        "))

            DomainLabel = New TextBox()
            DomainLabel.ApplyStyleSheetSkin(Me)
            DomainLabel.ID = "DomainLabel"
            DomainLabel.Width = New Unit(376, UnitType.Pixel)
            DomainLabel.MaxLength = 50
            parser.AddParsedSubObject(DomainLabel)

            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & "                        "))

            Label11 = New Label()
            Label11.ApplyStyleSheetSkin(Me)
            Label11.ID = "Label11"
            Label11.Text = "There is a System Setting to allow showing of a Domains dropdown list on screens in the Password Reset Portal. When enabled, you can either show the NetBIOS value of the domain, or a differnet Label by specifying one here."
            Label11.Attributes("Style") = "font-style: italic; color: #777777;"
            parser.AddParsedSubObject(Label11)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td style=""height: 30px; width: 200px; vertical-align: top;"">" & vbCrLf & "                        "))

            Label17 = New Label()
            Label17.ApplyStyleSheetSkin(Me)
            Label17.ID = "Label17"
            Label17.Text = "Domain Controller FQDN"
            parser.AddParsedSubObject(Label17)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 30px; vertical-align: top;"">" & vbCrLf & "                        "))

            DomainControllerFQDN = New TextBox()
            DomainControllerFQDN.ApplyStyleSheetSkin(Me)
            DomainControllerFQDN.ID = "DomainControllerFQDN"
            DomainControllerFQDN.Width = New Unit(376, UnitType.Pixel)
            DomainControllerFQDN.MaxLength = 100
            parser.AddParsedSubObject(DomainControllerFQDN)

            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & "                        "))

            Label18 = New Label()
            Label18.ApplyStyleSheetSkin(Me)
            Label18.ID = "Label18"
            Label18.Text = "e.g. adserver1.examplecorp.example (this should only be required if you are having issues contacting the domain over restricted networks like the Internet)"
            Label18.Attributes("Style") = "font-style: italic; color: #777777;"
            parser.AddParsedSubObject(Label18)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td style=""height: 25px; width: 200px; vertical-align: top;"">"))

            Label1 = New Label()
            Label1.ApplyStyleSheetSkin(Me)
            Label1.ID = "Label1"
            Label1.Text = "AD Domain LDAP Query String"
            parser.AddParsedSubObject(Label1)

            parser.AddParsedSubObject(New LiteralControl("<span class=""requiredField"">*</span>" & vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 25px;"">"))

            ADDomainLDAP = New TextBox()
            ADDomainLDAP.ApplyStyleSheetSkin(Me)
            ADDomainLDAP.ID = "ADDomainLDAP"
            ADDomainLDAP.Width = New Unit(426, UnitType.Pixel)
            ADDomainLDAP.MaxLength = 100
            parser.AddParsedSubObject(ADDomainLDAP)

            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & "                        "))

            Label8 = New Label()
            Label8.ApplyStyleSheetSkin(Me)
            Label8.ID = "Label8"
            Label8.Text = "e.g. dc=examplecorp,dc=example"
            Label8.Attributes("style") = "font-style: italic; color: #777777;"
            parser.AddParsedSubObject(Label8)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td style=""height: 25px; width: 200px;"">"))

            Label6 = New Label()
            Label6.ApplyStyleSheetSkin(Me)
            Label6.ID = "Label6"
            Label6.Text = "Privleged Account Credential"
            parser.AddParsedSubObject(Label6)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 25px;"">" & vbCrLf & "                         "))

            Dim accountCombo As New Telerik.Web.UI.RadComboBox()
            PrivilegedAccountRead = accountCombo
            accountCombo.ApplyStyleSheetSkin(Me)
            accountCombo.ID = "PrivilegedAccountRead"
            accountCombo.Skin = "Metro"
            accountCombo.Width = New Unit(430, UnitType.Pixel)
            accountCombo.MaxHeight = New Unit(300, UnitType.Pixel)
            accountCombo.DropDownWidth = New Unit(430, UnitType.Pixel)
            accountCombo.NoWrap = True
            parser.AddParsedSubObject(accountCombo)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td style=""height: 25px; width: 200px;"">" & vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 25px;"">" & vbCrLf & "                        This account must have permissions to query Security Group memberships, <br />" & vbCrLf & "                        and also to reset the password for user's accounts in Active Directory." & vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "            </table>" & vbCrLf & "        </div>" & vbCrLf & "        "))
            Return page
        End Function

        Private Function BuildEventLogPage() As Telerik.Web.UI.RadPageView
            Dim page As New Telerik.Web.UI.RadPageView()
            EventLogPage = page
            page.ApplyStyleSheetSkin(Me)
            page.ID = "EventLogPage"
            Dim parser As IParserAccessor = page

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div style=""padding: 15px;"">" & vbCrLf & "            If you would like to monitor for account lockouts, you can specify one or more Domain Controllers below, separated on each line (more domain controllers can be added later if required editing the domain on the previous screen)." & vbCrLf & "           <br /><br />" & vbCrLf & "            <table>" & vbCrLf & "                 <tr>" & vbCrLf & "                    <td style=""height: 25px; width: 200px; vertical-align: top;"">"))

            Label3 = New Label()
            Label3.ApplyStyleSheetSkin(Me)
            Label3.ID = "Label3"
            Label3.Text = "Domain Controller(s)"
            parser.AddParsedSubObject(Label3)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 25px;"">"))

            DomainControllers = New TextBox()
            DomainControllers.ApplyStyleSheetSkin(Me)
            DomainControllers.ID = "DomainControllers"
            DomainControllers.Width = New Unit(426, UnitType.Pixel)
            DomainControllers.TextMode = TextBoxMode.MultiLine
            DomainControllers.Rows = 7
            parser.AddParsedSubObject(DomainControllers)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                          <br />" & vbCrLf & "                     (Generally you only need to add the domain controller which holds the Primary Domain Controller (PDC) emulator role, but others can be added if needed)" & vbCrLf & "                    </td>                   " & vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td style=""height: 25px; width: 200px;"">"))

            Label4 = New Label()
            Label4.ApplyStyleSheetSkin(Me)
            Label4.ID = "Label4"
            Label4.Text = "Privleged Account Credential"
            parser.AddParsedSubObject(Label4)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 25px;"">" & vbCrLf & "                         "))

            Dim accountCombo As New Telerik.Web.UI.RadComboBox()
            EventLogPrivilegedAccount = accountCombo
            accountCombo.ApplyStyleSheetSkin(Me)
            accountCombo.ID = "EventLogPrivilegedAccount"
            accountCombo.Skin = "Metro"
            accountCombo.Width = New Unit(430, UnitType.Pixel)
            accountCombo.MaxHeight = New Unit(300, UnitType.Pixel)
            accountCombo.DropDownWidth = New Unit(430, UnitType.Pixel)
            accountCombo.NoWrap = True
            parser.AddParsedSubObject(accountCombo)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "                <tr>" & vbCrLf & "                    <td style=""height: 25px; width: 200px;"">" & vbCrLf & "                    </td>" & vbCrLf & "                    <td style=""height: 25px;"">" & vbCrLf & "                        Please pick a Privileged Account Credential with sufficient permissions to query the event log on your Domain Controllers." & vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "            </table>" & vbCrLf & "        </div>" & vbCrLf & "        "))
            Return page
        End Function

        Private Function BuildMultiPage() As Telerik.Web.UI.RadMultiPage
            Dim multiPage As New Telerik.Web.UI.RadMultiPage()
            RadMultiPage1 = multiPage
            multiPage.ApplyStyleSheetSkin(Me)
            multiPage.ID = "RadMultiPage1"
            multiPage.SelectedIndex = 0
            multiPage.Width = New Unit(695, UnitType.Pixel)
            multiPage.CssClass = "multiPage"

            Dim parser As IParserAccessor = multiPage
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        <!-- Beginning of Active Directory Details Tab -->" & vbCrLf & "        "))
            parser.AddParsedSubObject(BuildDomainDetailsPage())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <!-- End of Active Directory Details Tab -->" & vbCrLf & vbCrLf & "        <!-- Beginning of Event Log Monitoring Tab -->" & vbCrLf & "        "))
            parser.AddParsedSubObject(BuildEventLogPage())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <!-- End of Event Log Monitoring Tab -->" & vbCrLf & vbCrLf & "      "))
            Return multiPage
        End Function

        Private Function BuildValidator(id As String, controlToValidate As String, errorMessage As String) As RequiredFieldValidator
            Dim validator As New RequiredFieldValidator()
            validator.ApplyStyleSheetSkin(Me)
            validator.ID = id
            validator.ControlToValidate = controlToValidate
            validator.Display = ValidatorDisplay.None
            validator.ErrorMessage = errorMessage
            Return validator
        End Function

        Private Function BuildForm() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(BuildScriptManager())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(BuildAjaxManager())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <br />" & vbCrLf & "        " & vbCrLf & "    <div id=""pageContainer"" class=""pageContainer"" style=""height: 100%"">" & vbCrLf & "         <div class=""title"">"))

            Image2 = New Image()
            Image2.ApplyStyleSheetSkin(Me)
            Image2.ID = "Image2"
            Image2.ImageUrl = "~/images/black-active-directory-16.png"
            Image2.ImageAlign = ImageAlign.Baseline
            parser.AddParsedSubObject(Image2)

            parser.AddParsedSubObject(New LiteralControl("&nbsp;Add New Active Directory Domain</div> " & vbCrLf & "    <div class=""line"" style=""width: 300px;""></div>  " & vbCrLf & "                To add a new Active Directory Domain for the Password Reset module, please fill in the details below.<br /><br /><br />" & vbCrLf & "                " & vbCrLf & "     "))
            parser.AddParsedSubObject(BuildTabStrip())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <!-- no spaces between the tabstrip and multipage, in order to remove unnecessary whitespace -->" & vbCrLf & "    "))
            parser.AddParsedSubObject(BuildMultiPage())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <table style=""width: 700px; border: 0px; padding-top: 5px;"">" & vbCrLf & "            <tr><td align=""right"">" & vbCrLf & "                "))

            SaveButton = New LinkButton()
            SaveButton.ApplyStyleSheetSkin(Me)
            SaveButton.ID = "SaveButton"
            SaveButton.CssClass = "stLink2"
            DirectCast(SaveButton, IParserAccessor).AddParsedSubObject(New LiteralControl("Save"))
            parser.AddParsedSubObject(SaveButton)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))

            CancelButton = New LinkButton()
            CancelButton.ApplyStyleSheetSkin(Me)
            CancelButton.ID = "CancelButton"
            CancelButton.CssClass = "stLink2"
            CancelButton.CausesValidation = False
            DirectCast(CancelButton, IParserAccessor).AddParsedSubObject(New LiteralControl("Cancel"))
            parser.AddParsedSubObject(CancelButton)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </td></tr>" & vbCrLf & "            </table>" & vbCrLf & vbCrLf & "        "))

            RequiredFieldValidator1 = BuildValidator("RequiredFieldValidator1", "ADDomainNetBIOS", "AD Domain NetBIOS Name is a required field")
            parser.AddParsedSubObject(RequiredFieldValidator1)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))

            RequiredFieldValidator2 = BuildValidator("RequiredFieldValidator2", "ADDomainLDAP", "AD Domain LDAP Query String is a required field")
            parser.AddParsedSubObject(RequiredFieldValidator2)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))

            RequiredFieldValidator3 = BuildValidator("RequiredFieldValidator3", "FQDN", "AD FQDN is a required field")
            parser.AddParsedSubObject(RequiredFieldValidator3)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))

            ValidationSummary1 = New ValidationSummary()
            ValidationSummary1.ApplyStyleSheetSkin(Me)
            ValidationSummary1.ID = "ValidationSummary1"
            ValidationSummary1.Height = New Unit(67, UnitType.Pixel)
            ValidationSummary1.ShowMessageBox = True
            ValidationSummary1.ShowSummary = False
            parser.AddParsedSubObject(ValidationSummary1)

            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "    "))
            Return form
        End Function

        Private Sub BuildControlTree(ctrl As admin_passwordresetportal_addomains_add_aspx)
            ctrl.ViewStateEncryptionMode = Global.System.Web.UI.ViewStateEncryptionMode.Always
            InitializeCulture()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            parser.AddParsedSubObject(BuildHead())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            parser.AddParsedSubObject(BuildForm())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            AddWrappedFileDependencies(_fileDependencies)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 1593545006
        End Function

        Public Overrides Sub ProcessRequest(context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
