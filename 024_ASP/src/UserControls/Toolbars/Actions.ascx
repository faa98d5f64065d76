<%@ Control Language="C#" AutoEventWireup="true" Inherits="Actions" %>
<%@ Register Assembly="Syncfusion.Tools.Web" Namespace="Syncfusion.Web.UI.WebControls.Tools"
    TagPrefix="cc1" %>
<cc1:ToolBar ID="tbActions" runat="server" CustomCSS="../../Style/Office2003BlueToolBar.css"
    OnClick="tbActions_Click" Locked="true" ClientSideOnItemSelect="ActionsToolBarItemSelect(this)"
    ClientObjectId="ActionsToolBar">
    <ItemLooks>
        <cc1:ToolBarItemLook ID="lookcommon" runat="server">
        <StateDataActive CSSClassSet-ItemCSSClass="Active_ItemCSS" CSSClassSet-ImageContainerCSSClass="Def_ImgCont"
                    CSSClassSet-ImageCSSClass="Def_Img" CSSClassSet-TextCSSClass="Def_TextCont" CSSClassSet-TextCellCSSClass="Def_TextCell">
        </StateDataActive>
        <StateDataPushed CSSClassSet-ItemCSSClass="Pushed_ItemCSS" CSSClassSet-ImageContainerCSSClass="Def_ImgCont"
                    CSSClassSet-ImageCSSClass="Def_Img" CSSClassSet-TextCSSClass="Def_TextCont" CSSClassSet-TextCellCSSClass="Def_TextCell">
        </StateDataPushed>
        <StateDataDefault CSSClassSet-ItemCSSClass="Def_ItemCSS" CSSClassSet-ImageContainerCSSClass="Def_ImgCont"
                    CSSClassSet-ImageCSSClass="Def_Img" CSSClassSet-TextCSSClass="Def_TextCont" CSSClassSet-TextCellCSSClass="Def_TextCell">
        </StateDataDefault>
        <StateDataHover CSSClassSet-ItemCSSClass="Hover_ItemCSS" CSSClassSet-ImageContainerCSSClass="Def_ImgCont"
                    CSSClassSet-ImageCSSClass="Def_Img" CSSClassSet-TextCSSClass="Def_TextCont" CSSClassSet-TextCellCSSClass="Def_TextCell">
        </StateDataHover>
        </cc1:ToolBarItemLook>
        <cc1:ToolBarItemLook ID="tb1svlookempty" runat="server"> 
            <StateDataActive CSSClassSet-ItemCSSClass="empty" CSSClassSet-ImageContainerCSSClass="empty"
                    CSSClassSet-ImageCSSClass="empty" CSSClassSet-TextCSSClass="empty" CSSClassSet-TextCellCSSClass="empty">
            </StateDataActive>
            <StateDataPushed CSSClassSet-ItemCSSClass="empty" CSSClassSet-ImageContainerCSSClass="empty"
                    CSSClassSet-ImageCSSClass="empty" CSSClassSet-TextCSSClass="empty" CSSClassSet-TextCellCSSClass="empty">
            </StateDataPushed>
            <StateDataDefault CSSClassSet-ItemCSSClass="empty" CSSClassSet-ImageContainerCSSClass="empty"
                    CSSClassSet-ImageCSSClass="empty" CSSClassSet-TextCSSClass="empty" CSSClassSet-TextCellCSSClass="empty">
            </StateDataDefault>
            <StateDataHover CSSClassSet-ItemCSSClass="empty" CSSClassSet-ImageContainerCSSClass="empty"
                    CSSClassSet-ImageCSSClass="empty" CSSClassSet-TextCSSClass="empty" CSSClassSet-TextCellCSSClass="empty">
            </StateDataHover>
         </cc1:ToolBarItemLook>
         <cc1:ToolBarItemLook ID="tb1svRightImagelook" runat="server"> 
            <StateDataActive CSSClassSet-ItemCSSClass="RightActive_ItemCSS" CSSClassSet-ImageContainerCSSClass="Right_Img"
                    CSSClassSet-ImageCSSClass="Right_Img" >
            </StateDataActive>
            <StateDataPushed CSSClassSet-ItemCSSClass="RightActive_ItemCSS" CSSClassSet-ImageContainerCSSClass="Right_Img"
                    CSSClassSet-ImageCSSClass="Right_Img">
            </StateDataPushed>
            <StateDataDefault CSSClassSet-ItemCSSClass="RightDef_ItemCSS" CSSClassSet-ImageContainerCSSClass="Right_Img"
                    CSSClassSet-ImageCSSClass="Right_Img">
            </StateDataDefault>
            <StateDataHover CSSClassSet-ItemCSSClass="RightHover_ItemCSS" CSSClassSet-ImageContainerCSSClass="Right_Img"
                    CSSClassSet-ImageCSSClass="Right_Img">
            </StateDataHover>
         </cc1:ToolBarItemLook>
        <cc1:ToolBarItemLook ID="tb1svTemplook" runat="server">
             <StateDataActive CSSClassSet-ItemCSSClass="Temp_ItemCSS" CSSClassSet-ImageContainerCSSClass="Def_ImgCont"
                    CSSClassSet-ImageCSSClass="Def_Img" CSSClassSet-TextCSSClass="Def_TextCont" CSSClassSet-TextCellCSSClass="Def_TextCell">
            </StateDataActive>
            <StateDataPushed CSSClassSet-ItemCSSClass="Temp_ItemCSS" CSSClassSet-ImageContainerCSSClass="Def_ImgCont"
                    CSSClassSet-ImageCSSClass="Def_Img" CSSClassSet-TextCSSClass="Def_TextCont" CSSClassSet-TextCellCSSClass="Def_TextCell">
            </StateDataPushed>
            <StateDataDefault CSSClassSet-ItemCSSClass="Temp_ItemCSS" CSSClassSet-ImageContainerCSSClass="Def_ImgCont"
                    CSSClassSet-ImageCSSClass="Def_Img" CSSClassSet-TextCSSClass="Def_TextCont" CSSClassSet-TextCellCSSClass="Def_TextCell">
            </StateDataDefault>
            <StateDataHover CSSClassSet-ItemCSSClass="Temp_ItemCSS" CSSClassSet-ImageContainerCSSClass="Def_ImgCont"
                    CSSClassSet-ImageCSSClass="Def_Img" CSSClassSet-TextCSSClass="Def_TextCont" CSSClassSet-TextCellCSSClass="Def_TextCell">
            </StateDataHover>
        </cc1:ToolBarItemLook>
    </ItemLooks>
    <DefaultItemLook>
        <StateDataActive CSSClassSet-ItemCSSClass="RightActive_ItemCSS" CSSClassSet-ImageContainerCSSClass="Right_Img"
            CSSClassSet-ImageCSSClass="Right_Img" CSSClassSet-TextCSSClass="empty" CSSClassSet-TextCellCSSClass="empty">
        </StateDataActive>
        <StateDataPushed CSSClassSet-ItemCSSClass="RightActive_ItemCSS" CSSClassSet-ImageContainerCSSClass="Right_Img"
            CSSClassSet-ImageCSSClass="Right_Img" CSSClassSet-TextCSSClass="empty" CSSClassSet-TextCellCSSClass="empty">
        </StateDataPushed>
        <StateDataDefault CSSClassSet-ItemCSSClass="RightDef_ItemCSS" CSSClassSet-ImageContainerCSSClass="Right_Img"
            CSSClassSet-ImageCSSClass="Right_Img" CSSClassSet-TextCSSClass="empty" CSSClassSet-TextCellCSSClass="empty">
        </StateDataDefault>
        <StateDataHover CSSClassSet-ItemCSSClass="RightHover_ItemCSS" CSSClassSet-ImageContainerCSSClass="Right_Img"
            CSSClassSet-ImageCSSClass="Right_Img" CSSClassSet-TextCSSClass="empty" CSSClassSet-TextCellCSSClass="empty">
        </StateDataHover>
    </DefaultItemLook>
</cc1:ToolBar>
