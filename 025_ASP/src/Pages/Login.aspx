<%@ Page Language="C#" AutoEventWireup="true" Inherits="Login" Culture="en-US" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>eyeShare Reporting Services Sign in</title>
    <link href="../Style/MainCSS.css" rel="stylesheet" type="text/css" />
    <link href="../Style/BlueTable.css" rel="Stylesheet" type="text/css" />
</head>
<body>
    <form id="form1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:Panel ID="pnlSessionTimeout" runat="server" CssClass="error_label">
        <div>You have been logged out because your session has timed out! Please log in again</div>
    </asp:Panel>
    <table>
        <tr>
            <td><asp:Label ID="lblUSerName" runat="server" Text="Username" /></td>
            <td style="text-align: left;">
                <asp:TextBox ID="txtUsername" runat="server" Width="150px" /><br />
                <asp:RequiredFieldValidator ID="rfvUsername" runat="server" ErrorMessage="&lt;b&gt;Required field&lt;/b&gt;&lt;br /&gt;Username is required." ControlToValidate="txtUsername" Display="None" />
                <ajaxToolkit:ValidatorCalloutExtender ID="rfvUsernameE" runat="server" TargetControlID="rfvUsername" />
            </td>
        </tr>
        <tr>
            <td><asp:Label ID="lblPassword" runat="server" Text="Password" /></td>
            <td style="text-align: left;">
                <asp:TextBox ID="txtPassword" runat="server" TextMode="Password" Width="150px" /><br />
                <asp:RequiredFieldValidator ID="rfvPassword" runat="server" ErrorMessage="&lt;b&gt;Required field&lt;/b&gt;&lt;br /&gt;Password is required." ControlToValidate="txtPassword" Display="None" />
                <ajaxToolkit:ValidatorCalloutExtender ID="rfvPassowrdE" runat="server" TargetControlID="rfvPassword" />
            </td>
        </tr>
        <tr>
            <td colspan="2"><asp:Label ID="lblLoginError" runat="server" Text="Unable to login. Error in username or password." ForeColor="Red" Visible="false" /></td>
        </tr>
        <tr>
            <td colspan="2"><asp:Button ID="btnLogin" runat="server" Text="Login" OnClick="btnLogin_Click" /></td>
        </tr>
    </table>
    <p><asp:Label ID="lblCopyright" runat="server" EnableViewState="false" Text="Copyright © 2007, Renvelin software technologies Ltd. All rights reserved." /></p>
    <asp:TextBox ID="tbDateFormat" runat="server" Visible="false" Text="auto" />
    </form>
</body>
</html>
