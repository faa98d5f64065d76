<%@ Control Language="C#" AutoEventWireup="true" Inherits="GridViewDuty" ClassName="GridViewDutyControl" %>
<%-- The built ASP/GridViewDuty.ascx.designer.cs holds the original compiled class under the default name. --%>
<div style="padding-top:5px" align="center">
    <asp:Label ID="lblWelcomeMessage" runat="server" SkinID="Note" Text="Welcome to eyeShare shift management module. Below is the list of all available duties. 
        Click on a duty to view the shift assignment." />
    <asp:Image ID="imgSpace2" runat="server" ImageUrl="~/Images/General/spacer.gif" />
    <asp:GridView ID="gvDuty" runat="server" AllowPaging="true" AutoGenerateColumns="false" DataKeyNames="Dnumber" ShowHeader="true" Width="70%"
        EnableSortingAndPagingCallbacks="true" OnRowDataBound="gvDuty_RowDataBound">
        <AlternatingRowStyle CssClass="GridViewAlternatingRowStyle" />
        <RowStyle CssClass="GridViewRowStyle" />
        <PagerStyle CssClass="Label" />
        <HeaderStyle CssClass="GridViewHeaderStyle" HorizontalAlign="Center" VerticalAlign="Middle" Font-Size="Smaller" />
        <Columns>
            <asp:BoundField DataField="Dname" HeaderText="Duty Name" />
            <asp:BoundField DataField="Ddescp" HeaderText="Duty Description" />
        </Columns>
    </asp:GridView>
    <asp:Button ID="hiddenBtn" runat="server" SkinID="HiddenControl" />
</div>
