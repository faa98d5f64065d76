<%@ Control Language="C#" AutoEventWireup="true" Inherits="SchedulerTypes" %>
<syncfusion:ToolBar ID="tbSchedulerType" runat="server" CustomCSS="../../Style/Office2003BlueToolBar.css" Locked="true" OnClick="tbSchedulerType_Click">
    <Items>
        <syncfusion:ToolBarItem AppearanceMode="Text_ImageLeft" Text="Day" ToolTip="Day" ImagePath="~/Images/Toolbar/Images/cal-day.gif" />
        <syncfusion:ToolBarItem AppearanceMode="Text_ImageLeft" Text="Week" ToolTip="Week" ImagePath="~/Images/Toolbar/Images/cal-week.gif" />
        <syncfusion:ToolBarItem AppearanceMode="Text_ImageLeft" Text="Month" ToolTip="Month" ImagePath="~/Images/Toolbar/Images/cal-month.gif" />
    </Items>
</syncfusion:ToolBar>
