<%@ Page Language="C#" %>
<%@ Register TagPrefix="sf" Namespace="Syncfusion.Web.UI.WebControls.Grid.Grouping" Assembly="Syncfusion.Grid.Grouping.Web" %>
<%-- Test page: the example's grid, grouped by value, sent as an Excel sheet (?as=xls) or a Word document (?as=doc);
     with ?summary each group ends in a summary row titled Names that counts them. --%>
<script runat="server">
    void Page_Load(object sender, EventArgs e)
    {
        Grid.TableDescriptor.GroupedColumns.Add("Value");
        if (Request.QueryString["summary"] != null)
        {
            var names = new GridSummaryRowDescriptor("Count", "Names");
            names.SummaryColumns.Add(new GridSummaryColumnDescriptor("NameCount", SummaryType.Count, "Name", "{0}"));
            Grid.TableDescriptor.SummaryRows.Add(names);
        }
        Grid.DataBind();
        Grid.Table.TopLevelGroup.ExpandAllGroups();
    }

    // The export reads the grid's web table, which the grid builds as it prepares its output.
    void Page_PreRenderComplete(object sender, EventArgs e)
    {
        if (Request.QueryString["as"] == "xls")
            new GridExcelExport(Grid, "Settings.xls").Export();
        else
            new Syncfusion.GridHelper.V2.Grouping.GridWordExport(Grid, "Settings.doc").Export();
    }
</script>
<html><body><form runat="server">
    <asp:SqlDataSource ID="Settings" runat="server" SelectCommand="SELECT [Name], [Value] FROM dbo.TBL_Settings"
        ConnectionString="Data Source=127.0.0.1;Initial Catalog=eyeShare;User ID=sa;Password=sa" />
    <sf:GridGroupingControl ID="Grid" runat="server" DataSourceID="Settings" />
</form></body></html>
