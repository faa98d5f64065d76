<%@ Control Language="C#" AutoEventWireup="true" Inherits="SchedulerActions" %>
<syncfusion:ToolBar ID="tbSchedulerActions" runat="server" CustomCSS="../../Style/Office2003BlueToolBar.css" Locked="true"
    ClientSideOnItemSelect="SchedulerActionsItemSelect(this)" OnClick="tbSchedulerAction_Click">
    <Items>
        <syncfusion:ToolBarItem AppearanceMode="Text_ImageLeft" Text="Save" ToolTip="Save the schedule" ImagePath="~/Images/Toolbar/Images/save.gif" />
        <syncfusion:ToolBarItem AppearanceMode="Text_ImageLeft" Text="Delete" ToolTip="Delete the selected shift" ImagePath="~/Images/Toolbar/Images/delete.gif" />
        <syncfusion:ToolBarItem AppearanceMode="Text_ImageLeft" Text="Range" ToolTip="Assign or remove shifts over a date range" ImagePath="~/Images/Toolbar/Images/range.gif" />
        <syncfusion:ToolBarItem AppearanceMode="Text_ImageLeft" Text="Edit Duty" ToolTip="Edit the duty" ImagePath="~/Images/Toolbar/Images/edit.gif" />
    </Items>
</syncfusion:ToolBar>
