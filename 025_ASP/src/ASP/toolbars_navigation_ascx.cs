/*
 * Builds the navigation control's children in code: a locked toolbar with two item looks, stored
 * in the inherited Navigation fields, followed by a whitespace literal. FrameworkInitialize runs
 * the base setup and then BuildControlTree, so the toolbar exists and its Click is wired to
 * tbNavigation_Click before Navigation's Page_Load adds items to it. Items themselves are never
 * created here; the toolbar starts empty.
 */
#pragma warning disable 1591

using System.Web.UI;
using Syncfusion.Web.UI.WebControls.Tools;

namespace ASP {
    
    
    public class toolbars_navigation_ascx : Navigation {

        public toolbars_navigation_ascx()
        {
            this.AppRelativeVirtualPath = "~/Toolbars/Navigation.ascx";
        }

        protected override void FrameworkInitialize()
        {
            base.FrameworkInitialize();
            BuildControlTree();
        }

        private void BuildControlTree()
        {
            ToolBar toolBar = BuildNavigationToolBar();

            IParserAccessor parser = this;
            parser.AddParsedSubObject(toolBar);
            // The literal is added after the toolbar so the whitespace renders after it in the
            // control's output.
            parser.AddParsedSubObject(new LiteralControl("\r\n    \r\n    \r\n  \r\n"));
        }

        private ToolBar BuildNavigationToolBar()
        {
            ToolBar toolBar = new ToolBar();
            // Storing the instance in the inherited field is what lets Navigation find and add
            // items on this same toolbar.
            tbNavigation = toolBar;

            toolBar.ApplyStyleSheetSkin(this.Page);
            toolBar.ID = "tbNavigation";
            toolBar.Locked = true;
            // The handler name must match the function Navigation registers as a startup script,
            // which redirects on "Sign in" and "Sign Out".
            toolBar.ClientSideOnItemSelect = "NavigationToolBarItemSelect(this)";
            toolBar.CustomCSS = "../Style/Office2003WhiteToolBar.css";
            toolBar.ClientObjectId = "navToolBar";
            // With view state off, items are not kept across postbacks, so Navigation adds them
            // again on every load.
            toolBar.EnableCallbacks = false;
            toolBar.EnableViewState = false;
            toolBar.EnableTheming = false;

            // Items pick a look by its ID string through their Look property, so these IDs must
            // match what Navigation passes ("lookcommon" for text items).
            toolBar.ItemLooks.Add(BuildCommonLook());
            toolBar.ItemLooks.Add(BuildEmptyLook());

            // Server-side clicks go to tbNavigation_Click, which raises Navigation's
            // ToolbarItemClick event.
            toolBar.Click += tbNavigation_Click;

            return toolBar;
        }

        private ToolBarItemLook BuildCommonLook()
        {
            ToolBarItemLook look = new ToolBarItemLook();
            lookcommon = look;

            look.ID = "lookcommon";
            // Across the four states only the item class changes (Active, Pushed, Default, Hover);
            // image and text classes are shared.
            look.StateDataActive = CreateCssSet("White_Def_ImgCont", "White_Def_Img", "White_Active_ItemCSS", "White_Def_TextCell", "White_Def_TextCont");
            look.StateDataPushed = CreateCssSet("White_Def_ImgCont", "White_Def_Img", "White_Pushed_ItemCSS", "White_Def_TextCell", "White_Def_TextCont");
            look.StateDataDefault = CreateCssSet("White_Def_ImgCont", "White_Def_Img", "White_Def_ItemCSS", "White_Def_TextCell", "White_Def_TextCont");
            look.StateDataHover = CreateCssSet("White_Def_ImgCont", "White_Def_Img", "White_Hover_ItemCSS", "White_Def_TextCell", "White_Def_TextCont");

            return look;
        }

        private ToolBarItemLook BuildEmptyLook()
        {
            ToolBarItemLook look = new ToolBarItemLook();
            tb1svlookempty = look;

            look.ID = "tb1svlookempty";
            // Every class in every state is the literal name "empty".
            look.StateDataActive = CreateCssSet("empty", "empty", "empty", "empty", "empty");
            look.StateDataPushed = CreateCssSet("empty", "empty", "empty", "empty", "empty");
            look.StateDataDefault = CreateCssSet("empty", "empty", "empty", "empty", "empty");
            look.StateDataHover = CreateCssSet("empty", "empty", "empty", "empty", "empty");

            return look;
        }

        /// <summary>
        /// All five parameters are strings, so swapped arguments still compile and end up on the
        /// wrong element.
        /// </summary>
        private static ToolBarControl.ToolBarItemLookCSSSet CreateCssSet(string imageContainerCss, string imageCss,
            string itemCss, string textCellCss, string textCss)
        {
            ToolBarControl.ToolBarItemLookCSSSet cssSet = new ToolBarControl.ToolBarItemLookCSSSet();
            cssSet.ImageContainerCSSClass = imageContainerCss;
            cssSet.ImageCSSClass = imageCss;
            cssSet.ItemCSSClass = itemCss;
            cssSet.TextCellCSSClass = textCellCss;
            cssSet.TextCSSClass = textCss;
            return cssSet;
        }
    }
}
#pragma warning restore 1591
