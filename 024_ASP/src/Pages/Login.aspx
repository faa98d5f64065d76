<%@ Page Language="C#" AutoEventWireup="true" Inherits="Login" StylesheetTheme="default" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>eyeShare GSM Sign in</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server">
            <Services>
                <asp:ServiceReference Path="~/Services/TimeZoneService.asmx" />
            </Services>
        </asp:ScriptManager>
        <asp:Panel ID="pnlSessionTimeout" runat="server" Visible="false">
            Your session has timed out, please sign in again.
        </asp:Panel>
        <table>
            <tr>
                <td><asp:Label ID="lblUSerName" runat="server" AssociatedControlID="txtUsername" Text="User name:" /></td>
                <td>
                    <asp:TextBox ID="txtUsername" runat="server" />
                    <asp:RequiredFieldValidator ID="rfvUsername" runat="server" ControlToValidate="txtUsername" ErrorMessage="User name is required" Text="*" />
                    <ajaxToolkit:ValidatorCalloutExtender ID="rfvUsernameE" runat="server" TargetControlID="rfvUsername" />
                </td>
            </tr>
            <tr>
                <td><asp:Label ID="lblPassword" runat="server" AssociatedControlID="txtPassword" Text="Password:" /></td>
                <td>
                    <asp:TextBox ID="txtPassword" runat="server" TextMode="Password" />
                    <asp:RequiredFieldValidator ID="rfvPassword" runat="server" ControlToValidate="txtPassword" ErrorMessage="Password is required" Text="*" />
                    <ajaxToolkit:ValidatorCalloutExtender ID="rfvPassowrdE" runat="server" TargetControlID="rfvPassword" />
                </td>
            </tr>
            <tr>
                <td colspan="2"><asp:Label ID="lblLoginError" runat="server" ForeColor="Red" Visible="false" /></td>
            </tr>
            <tr>
                <td colspan="2">
                    <asp:Button ID="btnLogin" runat="server" Text="Sign in" OnClick="btnLogin_Click" />
                    <asp:LinkButton ID="lbAnnonLogin" runat="server" Text="Enter as a guest" CausesValidation="false" OnClick="lbAnnonLogin_Click" />
                </td>
            </tr>
        </table>
        <asp:TextBox ID="tbDateFormat" runat="server" style="display:none" />
        <asp:Label ID="lblCopyright" runat="server" Text="Copyright Fabrikam Systems" />
    </form>
</body>
</html>
