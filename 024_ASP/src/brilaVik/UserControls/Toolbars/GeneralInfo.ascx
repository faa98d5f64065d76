<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="GeneralInfo.ascx.cs" Inherits="brilaVik.UserControls.Toolbars.GeneralInfo" %>
<%@ Register Assembly="Syncfusion.Tools.Web" Namespace="Syncfusion.Web.UI.WebControls.Tools" TagPrefix="syncfusion" %>
<syncfusion:ToolBar ID="tbGeneralInfo" runat="server" CustomCSS="../../Style/Office2003BlueToolBar.css"
    Locked="true" ClientSideOnItemSelect="GeneralInfoToolBarItemSelect(this)" ClientObjectId="GenInfoToolBar"
    OnClick="tbGeneralInfo_Click">
    <Items>
        <syncfusion:ToolBarItem AppearanceMode="1" Text="About" TextPosition="3" ToolTip="About"
            ImagePath="~/Images/Toolbar/Images/info.gif" Look="tb1svlookcommon" ClientOnItemSelect="showAbout(this)" />
        <syncfusion:ToolBarItem AppearanceMode="1" ToolTip="Help" Text="Help" TextPosition="3"
            ImagePath="~/Images/Toolbar/Images/help.gif" Look="tb1svlookcommon" />
    </Items>
    <ItemLooks>
        <syncfusion:ToolBarItemLook ID="tb1svlookcommon">
            <StateDataActive ImageContainerCSSClass="Def_ImgCont" ImageCSSClass="Def_Img" ItemCSSClass="Active_ItemCSS"
                TextCellCSSClass="Def_TextCell" TextCSSClass="Def_TextCont" />
            <StateDataPushed ImageContainerCSSClass="Def_ImgCont" ImageCSSClass="Def_Img" ItemCSSClass="Pushed_ItemCSS"
                TextCellCSSClass="Def_TextCell" TextCSSClass="Def_TextCont" />
            <StateDataDefault ImageContainerCSSClass="Def_ImgCont" ImageCSSClass="Def_Img" ItemCSSClass="Def_ItemCSS"
                TextCellCSSClass="Def_TextCell" TextCSSClass="Def_TextCont" />
            <StateDataHover ImageContainerCSSClass="Def_ImgCont" ImageCSSClass="Def_Img" ItemCSSClass="Hover_ItemCSS"
                TextCellCSSClass="Def_TextCell" TextCSSClass="Def_TextCont" />
        </syncfusion:ToolBarItemLook>
        <syncfusion:ToolBarItemLook ID="tb1svlookempty">
            <StateDataActive ImageContainerCSSClass="empty" ImageCSSClass="empty" ItemCSSClass="empty"
                TextCellCSSClass="empty" TextCSSClass="empty" />
            <StateDataPushed ImageContainerCSSClass="empty" ImageCSSClass="empty" ItemCSSClass="empty"
                TextCellCSSClass="empty" TextCSSClass="empty" />
            <StateDataDefault ImageContainerCSSClass="empty" ImageCSSClass="empty" ItemCSSClass="empty"
                TextCellCSSClass="empty" TextCSSClass="empty" />
            <StateDataHover ImageContainerCSSClass="empty" ImageCSSClass="empty" ItemCSSClass="empty"
                TextCellCSSClass="empty" TextCSSClass="empty" />
        </syncfusion:ToolBarItemLook>
        <syncfusion:ToolBarItemLook ID="tb1svRightImagelook">
            <StateDataActive ImageContainerCSSClass="Right_Img" ImageCSSClass="Right_Img" ItemCSSClass="RightActive_ItemCSS" />
            <StateDataPushed ImageContainerCSSClass="Right_Img" ImageCSSClass="Right_Img" ItemCSSClass="RightActive_ItemCSS" />
            <StateDataDefault ImageContainerCSSClass="Right_Img" ImageCSSClass="Right_Img" ItemCSSClass="RightDef_ItemCSS" />
            <StateDataHover ImageContainerCSSClass="Right_Img" ImageCSSClass="Right_Img" ItemCSSClass="RightHover_ItemCSS" />
        </syncfusion:ToolBarItemLook>
        <syncfusion:ToolBarItemLook ID="tb1svTemplook">
            <StateDataActive ImageContainerCSSClass="Def_ImgCont" ImageCSSClass="Def_Img" ItemCSSClass="Temp_ItemCSS"
                TextCellCSSClass="Def_TextCell" TextCSSClass="Def_TextCont" />
            <StateDataPushed ImageContainerCSSClass="Def_ImgCont" ImageCSSClass="Def_Img" ItemCSSClass="Temp_ItemCSS"
                TextCellCSSClass="Def_TextCell" TextCSSClass="Def_TextCont" />
            <StateDataDefault ImageContainerCSSClass="Def_ImgCont" ImageCSSClass="Def_Img" ItemCSSClass="Temp_ItemCSS"
                TextCellCSSClass="Def_TextCell" TextCSSClass="Def_TextCont" />
            <StateDataHover ImageContainerCSSClass="Def_ImgCont" ImageCSSClass="Def_Img" ItemCSSClass="Temp_ItemCSS"
                TextCellCSSClass="Def_TextCell" TextCSSClass="Def_TextCont" />
        </syncfusion:ToolBarItemLook>
        <syncfusion:ToolBarItemLook ID="Disabled">
            <StateDataActive ImageContainerCSSClass="Def_ImgCont" ImageCSSClass="Def_Img" ItemCSSClass="Def_ItemCSS"
                TextCellCSSClass="Def_TextCell" TextCSSClass="Def_TextCont" />
            <StateDataPushed ImageContainerCSSClass="Def_ImgCont" ImageCSSClass="Def_Img" ItemCSSClass="Def_ItemCSS"
                TextCellCSSClass="Def_TextCell" TextCSSClass="Def_TextCont" />
            <StateDataDefault ImageContainerCSSClass="Def_ImgCont" ImageCSSClass="Def_Img" ItemCSSClass="Def_ItemCSS"
                TextCellCSSClass="Def_TextCell" TextCSSClass="Def_TextCont" />
            <StateDataHover ImageContainerCSSClass="Def_ImgCont" ImageCSSClass="Def_Img" ItemCSSClass="Def_ItemCSS"
                TextCellCSSClass="Def_TextCell" TextCSSClass="Def_TextCont" />
        </syncfusion:ToolBarItemLook>
    </ItemLooks>
    <DefaultItemLook>
        <StateDataActive ImageContainerCSSClass="Right_Img" ImageCSSClass="Right_Img" ItemCSSClass="RightActive_ItemCSS"
            TextCellCSSClass="empty" TextCSSClass="empty" />
        <StateDataPushed ImageContainerCSSClass="Right_Img" ImageCSSClass="Right_Img" ItemCSSClass="RightActive_ItemCSS"
            TextCellCSSClass="empty" TextCSSClass="empty" />
        <StateDataDefault ImageContainerCSSClass="Right_Img" ImageCSSClass="Right_Img" ItemCSSClass="RightDef_ItemCSS"
            TextCellCSSClass="empty" TextCSSClass="empty" />
        <StateDataHover ImageContainerCSSClass="Right_Img" ImageCSSClass="Right_Img" ItemCSSClass="RightHover_ItemCSS"
            TextCellCSSClass="empty" TextCSSClass="empty" />
    </DefaultItemLook>
</syncfusion:ToolBar>
