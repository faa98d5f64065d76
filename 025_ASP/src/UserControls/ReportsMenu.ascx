<%@ Control Language="C#" AutoEventWireup="true" Inherits="UserControls_ReportsMenu" %>
<%@ Register Assembly="Syncfusion.Tools.Web" Namespace="Syncfusion.Web.UI.WebControls.Tools" TagPrefix="syncfusion" %>
<div class="reportsMenu">
    <syncfusion:TreeView ID="tvReports" runat="server" />
</div>
