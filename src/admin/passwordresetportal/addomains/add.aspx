<%@ Page Language="VB" AutoEventWireup="false" CodeFile="add.aspx.vb" Inherits="admin_passwordresetportal_addomains_add" EnableViewStateMac="true" EnableEventValidation="true" ViewStateEncryptionMode="Always" Compilationmode="Always" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server" id="Head1">
    <link rel="stylesheet" type="text/css" href="~/App_Themes/stylesheet-8000.css" />
<script type="text/javascript" src="/App_JScript/jquery-1.9.1.min.js"></script>
<script type="text/javascript" src="/App_JScript/cs_library-8000.min.js"></script>
    <title></title>
    <asp:Literal runat="server" ID="litHead"></asp:Literal>
</head>
<body>
    <form id="form1" runat="server">
    <telerik:RadScriptManager runat="server" ID="RadScriptManager1" AsyncPostBackTimeout="3600"></telerik:RadScriptManager>
    <telerik:RadAjaxManager runat="server" ID="RadAjaxManager1" AsyncPostBackTimeout="3600">

        <AjaxSettings>
            <telerik:AjaxSetting AjaxControlID="SaveButton">
                <UpdatedControls>
                    <telerik:AjaxUpdatedControl ControlID="SaveButton" UpdatePanelRenderMode="Inline" />
                </UpdatedControls>
            </telerik:AjaxSetting>
        </AjaxSettings>

    </telerik:RadAjaxManager>
    <br />
        
    <div id="pageContainer" class="pageContainer" style="height: 100%">
         <div class="title"><asp:Image runat="server" ID="Image2" ImageUrl="~/images/black-active-directory-16.png" ImageAlign="Baseline" />&nbsp;Add New Active Directory Domain</div> 
    <div class="line" style="width: 300px;"></div>  
                To add a new Active Directory Domain for the Password Reset module, please fill in the details below.<br /><br /><br />
                
     <telerik:RadTabStrip runat="server" ID="RadTabStrip1" Orientation="HorizontalTop" SelectedIndex="0" Width="697px" MultiPageID="RadMultiPage1" Skin="Metro" CausesValidation="false">
        <Tabs>
            <telerik:RadTab Text="Active Directory Details" />   
            <telerik:RadTab Text="Event Log Monitoring" />
        </Tabs>
    </telerik:RadTabStrip>
    <!-- no spaces between the tabstrip and multipage, in order to remove unnecessary whitespace -->
    <telerik:RadMultiPage runat="server" ID="RadMultiPage1" SelectedIndex="0" Width="695px" CssClass="multiPage">

        <!-- Beginning of Active Directory Details Tab -->
        <telerik:RadPageView runat="server" ID="ADDomainsPage">
        <div style="padding: 15px;">
            Please specify appropriate details for your domain below.
            <br /><br />
            <table>
                 <tr>
                    <td style="height: 25px; width: 200px; vertical-align: top;"><asp:Label runat="server" ID="Label5" Text="AD Domain NetBIOS Name" /><span class="requiredField">*</span>
                    </td>
                    <td style="height: 25px;"><asp:TextBox runat="server" ID="ADDomainNetBIOS" Width="426px" MaxLength="50" /><br />
                         <asp:Label runat="server" ID="Label7" Text="e.g. examplecorp" style="font-style: italic; color: #777777;" />
                    </td>
                </tr>
                <tr>
                    <td style="height: 25px; width: 200px; vertical-align: top;"><asp:Label runat="server" ID="Label2" Text="FQDN" />
                    </td>
                    <td style="height: 25px;">
                        <asp:TextBox runat="server" ID="FQDN" Width="426px" MaxLength="100" /><br />
                        <asp:Label runat="server" ID="Label9" Text="e.g. examplecorp.example" style="font-style: italic; color: #777777;" />
                    </td>
                </tr>
                 <tr>
                    <td style="height: 30px; width: 200px; vertical-align: top;">
                        <asp:Label runat="server" ID="Label10" Text="Domain Label" />
                    </td>
                    <td style="height: 30px; vertical-align: top;">
                        <asp:TextBox runat="server" ID="DomainLabel" Width="376px" MaxLength="50" /><br />
                        <asp:Label runat="server" ID="Label11" Text="There is a System Setting to allow showing of a Domains dropdown list on screens in the Password Reset Portal. When enabled, you can either show the NetBIOS value of the domain, or a differnet Label by specifying one here." Style="font-style: italic; color: #777777;" />
                    </td>
                </tr>
                <tr>
                    <td style="height: 30px; width: 200px; vertical-align: top;">
                        <asp:Label runat="server" ID="Label17" Text="Domain Controller FQDN" />
                    </td>
                    <td style="height: 30px; vertical-align: top;">
                        <asp:TextBox runat="server" ID="DomainControllerFQDN" Width="376px" MaxLength="100" /><br />
                        <asp:Label runat="server" ID="Label18" Text="e.g. adserver1.examplecorp.example (this should only be required if you are having issues contacting the domain over restricted networks like the Internet)" Style="font-style: italic; color: #777777;" />
                    </td>
                </tr>
                <tr>
                    <td style="height: 25px; width: 200px; vertical-align: top;"><asp:Label runat="server" ID="Label1" Text="AD Domain LDAP Query String" /><span class="requiredField">*</span>
                    </td>
                    <td style="height: 25px;"><asp:TextBox runat="server" ID="ADDomainLDAP" Width="426px" MaxLength="100" /><br />
                        <asp:Label runat="server" ID="Label8" Text="e.g. dc=examplecorp,dc=example" style="font-style: italic; color: #777777;" />
                    </td>
                </tr>
                <tr>
                    <td style="height: 25px; width: 200px;"><asp:Label runat="server" ID="Label6" Text="Privleged Account Credential" />
                    </td>
                    <td style="height: 25px;">
                         <telerik:RadComboBox runat="server" ID="PrivilegedAccountRead" Skin="Metro" Width="430px" MaxHeight="300px" DropDownWidth="430px" NoWrap="true" />
                    </td>
                </tr>
                <tr>
                    <td style="height: 25px; width: 200px;">
                    </td>
                    <td style="height: 25px;">
                        This account must have permissions to query Security Group memberships, <br />
                        and also to reset the password for user's accounts in Active Directory.
                    </td>
                </tr>
            </table>
        </div>
        </telerik:RadPageView>
        <!-- End of Active Directory Details Tab -->

        <!-- Beginning of Event Log Monitoring Tab -->
        <telerik:RadPageView runat="server" ID="EventLogPage">
        <div style="padding: 15px;">
            If you would like to monitor for account lockouts, you can specify one or more Domain Controllers below, separated on each line (more domain controllers can be added later if required editing the domain on the previous screen).
           <br /><br />
            <table>
                 <tr>
                    <td style="height: 25px; width: 200px; vertical-align: top;"><asp:Label runat="server" ID="Label3" Text="Domain Controller(s)" />
                    </td>
                    <td style="height: 25px;"><asp:TextBox runat="server" ID="DomainControllers" Width="426px" TextMode="MultiLine" Rows="7" />
                          <br />
                     (Generally you only need to add the domain controller which holds the Primary Domain Controller (PDC) emulator role, but others can be added if needed)
                    </td>                   
                </tr>
                <tr>
                    <td style="height: 25px; width: 200px;"><asp:Label runat="server" ID="Label4" Text="Privleged Account Credential" />
                    </td>
                    <td style="height: 25px;">
                         <telerik:RadComboBox runat="server" ID="EventLogPrivilegedAccount" Skin="Metro" Width="430px" MaxHeight="300px" DropDownWidth="430px" NoWrap="true" />
                    </td>
                </tr>
                <tr>
                    <td style="height: 25px; width: 200px;">
                    </td>
                    <td style="height: 25px;">
                        Please pick a Privileged Account Credential with sufficient permissions to query the event log on your Domain Controllers.
                    </td>
                </tr>
            </table>
        </div>
        </telerik:RadPageView>
        <!-- End of Event Log Monitoring Tab -->

      </telerik:RadMultiPage>
        <table style="width: 700px; border: 0px; padding-top: 5px;">
            <tr><td align="right">
                <asp:LinkButton runat="server" ID="SaveButton" CssClass="stLink2">Save</asp:LinkButton>
                <asp:LinkButton runat="server" ID="CancelButton" CssClass="stLink2" CausesValidation="false">Cancel</asp:LinkButton>
                </td></tr>
            </table>

        <asp:RequiredFieldValidator runat="server" ID="RequiredFieldValidator1" ControlToValidate="ADDomainNetBIOS" Display="None" ErrorMessage="AD Domain NetBIOS Name is a required field" />
        <asp:RequiredFieldValidator runat="server" ID="RequiredFieldValidator2" ControlToValidate="ADDomainLDAP" Display="None" ErrorMessage="AD Domain LDAP Query String is a required field" />
        <asp:RequiredFieldValidator runat="server" ID="RequiredFieldValidator3" ControlToValidate="FQDN" Display="None" ErrorMessage="AD FQDN is a required field" />
        <asp:ValidationSummary runat="server" ID="ValidationSummary1" Height="67px" ShowMessageBox="true" ShowSummary="false" />
        </div>
    </form>
</body>
</html>
