<%@ Page Language="C#" %>
<%@ Register TagPrefix="sf" Namespace="Syncfusion.Web.UI.WebControls.Grid.Grouping" Assembly="Syncfusion.Grid.Grouping.Web" %>
<%-- Test page: the grid over the test's own table, its data kept in view state so that a postback finds the posted
     current row; its DELETE event deletes that row through the data source. --%>
<html><body><form runat="server">
    <asp:SqlDataSource ID="Items" runat="server" SelectCommand="SELECT [Name], [Kind] FROM dbo.GridEditTest ORDER BY [Name]"
        DeleteCommand="DELETE FROM dbo.GridEditTest WHERE [Name] = @Name"
        ConnectionString="Data Source=127.0.0.1;Initial Catalog=eyeShare;User ID=sa;Password=sa">
        <DeleteParameters><asp:Parameter Name="Name" /></DeleteParameters>
    </asp:SqlDataSource>
    <sf:GridGroupingControl ID="Grid" runat="server" DataSourceID="Items" DataSourceCachingMode="ViewState" />
</form></body></html>
