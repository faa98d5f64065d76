<%@ Page Language="C#" MasterPageFile="~/Pages/FrameMaster.master" AutoEventWireup="true" CodeBehind="Reports.aspx.cs" Inherits="Pages_Reports" Title="" %>
<%@ Register Src="~/UserControls/ReportsMenu.ascx" TagName="ReportsMenu" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/ReportsWelcomeScreen.ascx" TagName="ReportsWelcomeScreen" TagPrefix="uc" %>
<%@ Register Assembly="Microsoft.ReportViewer.WebForms" Namespace="Microsoft.Reporting.WebForms" TagPrefix="rsweb" %>
<asp:Content ID="Content1" ContentPlaceHolderID="head" runat="server">
eyeShare Reports
</asp:Content>
<asp:Content ID="content3" ContentPlaceHolderID="cphReportList" runat="server">
    <asp:ScriptManagerProxy ID="smp1" runat="server">
        <Scripts>
            <asp:ScriptReference Path="~/Scripts/ReportScripts.js" />
        </Scripts>
    </asp:ScriptManagerProxy>
    <uc:ReportsMenu ID="ucMenu" runat="server" />
</asp:Content>
<asp:Content ID="Content2" ContentPlaceHolderID="cphReportMain" runat="server">

   <uc:ReportsWelcomeScreen ID="welcomeScreen" runat="server" />
    
           <rsweb:ReportViewer ID="ReportViewer1" runat="server" Width="100%" Height="100%" CssClass="reportView" /> 

</asp:Content>
