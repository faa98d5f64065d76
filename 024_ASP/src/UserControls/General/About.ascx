<%@ Control Language="C#" AutoEventWireup="true" Inherits="About" %>
<table class="Login" cellspacing="0" cellpadding="0" style="width: 400px;" border="0">
    <tr>
        <td class="GrayTopLeftHeader">
        </td>
        <td class="GrayTopCenterHeader">
            <asp:Label ID="lblHeader" runat="server" EnableViewState="False" SkinID="Header">About</asp:Label>
        </td>
        <td class="GrayTopRightHeader">
        </td>
    </tr>
    <tr>
        <td class="RecordSpaceLeft">
        </td>
        <td class="RecordSpaceCenter">
            <asp:Image runat="server" EnableViewState="False" ImageUrl="~/Images/logo/EyeShare_logo.jpg"
                ToolTip="eyeShare"  />
            <br />
            <asp:Label ID="lblVersion" EnableViewState="False" Font-Bold="true" runat="server" Text="Version: 3.4" />
            <br />
            <br />            
            <br />
            <asp:HyperLink ID="hlRenvelinWebsite" EnableViewState="False" runat="server" NavigateUrl="http://www.renvelin.com">www.renvelin.com</asp:HyperLink>
            <br />
            <br />
            <asp:Image runat="server" ImageUrl="~/Images/logo/renvelin_logo.jpg" EnableViewState="False" />
        </td>
        <td class="RecordSpaceRight">
        </td>
    </tr>
</table>
