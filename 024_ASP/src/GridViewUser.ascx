<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="GridViewUser.ascx.cs" Inherits="GridViewUser" %>
<div>
    <asp:GridView ID="gvUser" runat="server" AllowPaging="True" AutoGenerateColumns="False"
        ShowHeader="True" Width="100%"
        OnRowCreated="gvUser_RowCreated" OnRowDataBound="gvUser_RowDataBound">
        <AlternatingRowStyle CssClass="GridViewAlternatingRowStyle" />
        <RowStyle CssClass="GridViewRowStyle" />
        <HeaderStyle CssClass="GridViewHeaderStyle" HorizontalAlign="Center" VerticalAlign="Middle" />
        <Columns>
            <asp:TemplateField>
                <ItemTemplate>
                    <asp:Literal ID="RadioButtonMarkup" runat="server" />
                </ItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField>
                <ItemTemplate>
                    <asp:Image ID="imgUser" runat="server" />
                </ItemTemplate>
            </asp:TemplateField>
            <asp:BoundField DataField="Role" Visible="False" />
            <asp:BoundField DataField="Uname" HeaderText="Name" ReadOnly="True" />
            <asp:BoundField DataField="Descp" HeaderText="Description" ReadOnly="True" />
            <asp:BoundField DataField="FName" HeaderText="First Name" ReadOnly="True" />
            <asp:BoundField DataField="LName" HeaderText="Last Name" ReadOnly="True" />
            <asp:BoundField DataField="SiteName" HeaderText="Site" ReadOnly="True" />
            <asp:BoundField DataField="Email" HeaderText="Email Address" ReadOnly="True" />
            <asp:BoundField DataField="Pnumber1" HeaderText="Phone Number" ReadOnly="True" />
            <asp:BoundField DataField="Pnumber2" HeaderText="SMS Number" ReadOnly="True" />
        </Columns>
    </asp:GridView>
</div>
