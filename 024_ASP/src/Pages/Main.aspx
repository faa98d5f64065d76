<%@ Page Language="C#" AutoEventWireup="true" Inherits="Main" Culture="en-US" UICulture="en-US" EnableEventValidation="false" Theme="default" %>
<%@ Register Src="~/UserControls/Toolbars/Navigation.ascx" TagName="Navigation" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/Toolbars/Actions.ascx" TagName="Actions" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/Toolbars/GeneralInfo.ascx" TagName="GeneralInfo" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/Grids/GridViewDuty.ascx" TagName="GridViewDuty" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/ShiftScheduling.ascx" TagName="ShiftScheduling" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/DutyManagement.ascx" TagName="DutyManagement" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/General/About.ascx" TagName="About" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/UserDetails.ascx" TagName="UserDetails" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/SummaryDutyView.ascx" TagName="SummaryDutyView" TagPrefix="uc" %>
<%@ Register Src="~/UserControls/ShiftAssignment.ascx" TagName="ShiftAssignment" TagPrefix="uc" %>
<%@ Register Assembly="Syncfusion.Tools.Web" Namespace="Syncfusion.Web.UI.WebControls.Shared" TagPrefix="shared" %>
<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>eyeShare GSM</title>
    <link href="../favicon.ico" rel="shortcut icon" />
    <link href="../Style/Outlook2003.css" rel="Stylesheet" type="text/css" />
    <link href="../Style/Grid.css" rel="Stylesheet" />
    <link href="../Style/BlueTable.css" rel="Stylesheet" />
    <link href="../Style/GrayTable.css" rel="Stylesheet" />
    <link href="../Style/nyroModal.css" rel="Stylesheet" />
    <link href="../Style/RadScheduler.css" rel="stylesheet" type="text/css" />
    <link href="../Style/RadCalendar.css" rel="stylesheet" type="text/css" />
</head>
<body onload="DisableContextMenu('form1')">
    <form id="form1" runat="server">
    <div>
        <asp:ScriptManager ID="ScriptManager1" runat="server" OnAsyncPostBackError="ScriptManager1_AsyncPostBackError">
            <Services>
                <asp:ServiceReference Path="~/Services/DutyManagementWebService.asmx" />
                <asp:ServiceReference Path="~/Services/SchedulerWebService.asmx" />
                <asp:ServiceReference Path="~/Services/UserWebService.asmx" />
                <asp:ServiceReference Path="~/Services/ToolBarItemActionWebService.asmx" />
                <asp:ServiceReference Path="~/Services/TimeZoneService.asmx" />
                <asp:ServiceReference Path="~/Services/PageLoaderService.asmx" />
            </Services>
            <Scripts>
                <asp:ScriptReference Path="~/Scripts/jquery-1.10.2.min.js" />
                <asp:ScriptReference Path="~/Scripts/Session.js" />
                <asp:ScriptReference Path="~/Scripts/Schedule.js" />
            </Scripts>
        </asp:ScriptManager>
        <table id="MainSplitter" cellpadding="0" cellspacing="0" border="0" width="100%" style="height:100%">
            <tr id="TopPane" style="height:108px">
                <td>
                    <table cellpadding="0" cellspacing="0" border="0" width="100%">
                        <tr>
                            <td align="right" colspan="3" class="WhiteTopBarContainer">
                                <uc:Navigation ID="tbNavigation" runat="server" />
                            </td>
                        </tr>
                        <tr class="BlueTopBarContainer">
                            <td align="left">
                                <uc:Actions ID="tbActions" runat="server" />
                            </td>
                            <td align="left" style="padding-left:10px; text-align:right">
                                <span id="lblDutyName" runat="server" style="font-weight:bold; font-size:smaller"></span>
                            </td>
                            <td align="right">
                                <uc:GeneralInfo ID="tbGeneralInfo" runat="server" />
                            </td>
                        </tr>
                    </table>
                </td>
            </tr>
            <tr id="MainPane">
                <td>
                    <asp:Panel ID="LeftPane" runat="server" Width="200px" Visible="false">
                        <syncfusion:TreeView ID="TreeView1" runat="server" BorderWidth="0px" Height="80px" Width="100px" OnNodeSelected="TreeView1_NodeSelected1" />
                    </asp:Panel>
                    <div style="visibility:hidden">
                        <lorlano:StateBag ID="sb2" runat="server" StateID="userState2" />
                    </div>
                    <asp:UpdatePanel ID="CentralPanel" runat="server" ChildrenAsTriggers="true">
                        <ContentTemplate>
                        <asp:Panel ID="pnlScroller" runat="server" ScrollBars="Auto" Height="100%" Width="100%">
                            <uc:GridViewDuty ID="ucDutyGrid" runat="server" />
                            <uc:ShiftScheduling ID="ucRadScheduler" runat="server" />
                            <uc:DutyManagement ID="ucDutyManagement" runat="server" />
                            <uc:About ID="ucAbout" runat="server" />
                            <uc:UserDetails ID="ucUserDetails" runat="server" />
                            <uc:SummaryDutyView ID="ucDutySummaryView" runat="server" />
                            <uc:ShiftAssignment ID="ucShiftAssignment" runat="server" />
                        </asp:Panel>
                        </ContentTemplate>
                        <Triggers>
                            <asp:AsyncPostBackTrigger ControlID="tbNavigation" />
                            <asp:AsyncPostBackTrigger ControlID="tbActions" />
                            <asp:AsyncPostBackTrigger ControlID="tbGeneralInfo" />
                        </Triggers>
                    </asp:UpdatePanel>
                    <shared:WaitingPopup ID="WaitingPopup1" runat="server" DisableOnShowElementID="CentralPanel" ClientObjectId="Popup"
                        Alignment="Center" AutoFormat="BlueDots" Height="50px" Width="125px" DisabledBackgroundColor="#DDE3EE" />
                </td>
            </tr>
            <tr id="bottomPane" class="BottomBarContainer" style="height:20px">
                <td>
                    <table cellpadding="0" cellspacing="0" border="0" width="100%">
                    <tr>
                        <td>
                            <asp:Label ID="lblCopyright" runat="server" style="padding-left:5px" Text="Copyright &copy; 2007, Fabrikam Systems Inc. All rights reserved" />
                        </td>
                        <td align="right" style="padding-right:5px">
                        </td>
                    </tr>
                    </table>
                </td>
            </tr>
        </table>
    </div>
    <input type="hidden" id="hiddenIsChange" runat="server" />
    </form>
    <div id="tt"></div>
</body>
</html>
