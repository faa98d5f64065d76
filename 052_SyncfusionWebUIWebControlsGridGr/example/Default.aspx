<%@ Page Language="C#" %>
<%@ Register TagPrefix="sf" Namespace="Syncfusion.Web.UI.WebControls.Grid.Grouping" Assembly="Syncfusion.Grid.Grouping.Web" %>
<%-- The product's settings from the SQL Server stand-in in the grid web control (052), grouped by value, ten
     records a page; ?page=N shows page N. --%>
<script runat="server">
    void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
            Grid.TableDescriptor.GroupedColumns.Add("Value");
        Grid.CurrentPage = Request.QueryString["page"] == null ? 1 : int.Parse(Request.QueryString["page"]);
        Grid.DataBind();
        Grid.Table.TopLevelGroup.ExpandAllGroups();
    }
</script>
<html>
<body>
<form runat="server">
    <asp:SqlDataSource ID="Settings" runat="server" SelectCommand="SELECT [Name], [Value] FROM dbo.TBL_Settings"
        ConnectionString="Data Source=127.0.0.1;Initial Catalog=eyeShare;User ID=sa;Password=sa" />
    <sf:GridGroupingControl ID="Grid" runat="server" DataSourceID="Settings" PageSize="10" />
</form>
</body>
</html>
