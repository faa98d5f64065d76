<%@ Control Language="C#" AutoEventWireup="true" Inherits="GeneralInfo" %>
<syncfusion:ToolBar ID="tbGeneralInfo" runat="server" CustomCSS="../../Style/Office2003BlueToolBar.css"
    Locked="true" ClientSideOnItemSelect="GeneralInfoToolBarItemSelect(this)" ClientObjectId="GenInfoToolBar"
    OnClick="tbGeneralInfo_Click">
    <Items>
        <syncfusion:ToolBarItem AppearanceMode="Text_ImageLeft" Text="About" ToolTip="About" ImagePath="~/Images/Toolbar/Images/info.gif" />
        <syncfusion:ToolBarItem AppearanceMode="Text_ImageLeft" Text="Help" ToolTip="Help" ImagePath="~/Images/Toolbar/Images/help.gif" />
    </Items>
</syncfusion:ToolBar>
