using System.Drawing;
using System.Web;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using Shared = Syncfusion.Web.UI.WebControls.Shared;
using Tools = Syncfusion.Web.UI.WebControls.Tools;

namespace ASP {

    public class pages_main_aspx : Main, IHttpHandler {

        private static readonly string[] FileDependencyPaths = new string[] {
            "~/UserControls/ShiftAssignment.ascx.cs",
            "~/UserControls/Toolbars/GeneralInfo.ascx.cs",
            "~/UserControls/Toolbars/Navigation.ascx.cs",
            "~/UserControls/DutyManagement.ascx.cs",
            "~/UserControls/ShiftScheduling.ascx",
            "~/UserControls/SummaryDutyView.ascx.cs",
            "~/UserControls/UserDetails.ascx.cs",
            "~/UserControls/Grids/GridViewDuty.ascx",
            "~/UserControls/ShiftScheduling.ascx.cs",
            "~/UserControls/Toolbars/SchedulerTypes.ascx.cs",
            "~/UserControls/Grids/GridViewDuty.ascx.cs",
            "~/UserControls/UserDetails.ascx",
            "~/UserControls/Toolbars/Actions.ascx",
            "~/UserControls/Toolbars/SchedulerActions.ascx.cs",
            "~/Pages/Main.aspx",
            "~/UserControls/General/About.ascx",
            "~/UserControls/Toolbars/GeneralInfo.ascx",
            "~/UserControls/SummaryDutyView.ascx",
            "~/UserControls/ShiftAssignment.ascx",
            "~/UserControls/Toolbars/Actions.ascx.cs",
            "~/UserControls/DutyManagement.ascx",
            "~/UserControls/Toolbars/SchedulerTypes.ascx",
            "~/UserControls/Toolbars/SchedulerActions.ascx",
            "~/UserControls/AppointmetQuickEdit.ascx.cs",
            "~/Pages/Main.aspx.cs",
            "~/UserControls/AppointmetQuickEdit.ascx",
            "~/UserControls/Toolbars/Navigation.ascx",
            "~/UserControls/General/About.ascx.cs"
        };

        private static readonly string[] ServicePaths = new string[] {
            "~/Services/DutyManagementWebService.asmx",
            "~/Services/SchedulerWebService.asmx",
            "~/Services/UserWebService.asmx",
            "~/Services/ToolBarItemActionWebService.asmx",
            "~/Services/TimeZoneService.asmx",
            "~/Services/PageLoaderService.asmx"
        };

        private static readonly string[] ScriptPaths = new string[] {
            "~/Scripts/Session.js",
            "~/Scripts/jquery.nyroModal-1.3.1.pack.fix.js",
            "~/Scripts/Schedule.js"
        };

        private static readonly Color SplitterBarColor = Color.FromArgb(99, 136, 186);

        private static bool initialized;
        private static object stringResource;
        private static object fileDependencies;

        public pages_main_aspx() {
            AppRelativeVirtualPath = "~/Pages/Main.aspx";
            if (!initialized) {
                stringResource = ReadStringResource();
                fileDependencies = GetWrappedFileDependencies(FileDependencyPaths);
                initialized = true;
            }
        }

        private static void AddParsedObjects(Control parent, params object[] items) {
            IParserAccessor parser = parent;
            foreach (object item in items) {
                string text = item as string;
                parser.AddParsedSubObject(text != null ? new LiteralControl(text) : item);
            }
        }

        private T ApplySkin<T>(T control, string id) where T : Control {
            control.ApplyStyleSheetSkin(this);
            control.ID = id;
            return control;
        }

        private T InitializeUserControl<T>(T control, string id) where T : UserControl {
            control.InitializeAsUserControl(Page);
            control.ID = id;
            return control;
        }

        private static HtmlLink CreateLink(string href, string rel, string type) {
            HtmlLink link = new HtmlLink();
            link.Href = href;
            ((IAttributeAccessor)link).SetAttribute("rel", rel);
            if (type != null) {
                ((IAttributeAccessor)link).SetAttribute("type", type);
            }
            return link;
        }

        private HtmlHead BuildHead() {
            HtmlHead pageHead = new HtmlHead("head");
            AddParsedObjects(pageHead,
                new HtmlTitle(),
                CreateLink("../favicon.ico", "shortcut icon", null),
                CreateLink("../Style/Outlook2003.css", "Stylesheet", "text/css"),
                CreateLink("../Style/Grid.css", "Stylesheet", null),
                CreateLink("../Style/BlueTable.css", "Stylesheet", null),
                CreateLink("../Style/GrayTable.css", "Stylesheet", null),
                CreateLink("../Style/nyroModal.css", "Stylesheet", null),
                CreateLink("../Style/RadScheduler.css", "stylesheet", "text/css"),
                CreateLink("../Style/RadCalendar.css", "stylesheet", "text/css"),
                CreateResourceBasedLiteralControl(1965, 406, true));
            return pageHead;
        }

        private ScriptManager BuildScriptManager() {
            ScriptManager1 = new ScriptManager();
            ScriptManager1.ID = "ScriptManager1";
            foreach (string path in ServicePaths) {
                ScriptManager1.Services.Add(new ServiceReference { Path = path });
            }
            ScriptManager1.Scripts.Add(new ScriptReference { Assembly = "Telerik.Web.UI", Name = "Telerik.Web.UI.Common.Core.js" });
            ScriptManager1.Scripts.Add(new ScriptReference { Assembly = "Telerik.Web.UI", Name = "Telerik.Web.UI.Common.jQuery.js" });
            foreach (string path in ScriptPaths) {
                ScriptManager1.Scripts.Add(new ScriptReference { Path = path });
            }
            return ScriptManager1;
        }

        private Tools.SplitPane BuildTopPane() {
            TopPane = ApplySkin(new Tools.SplitPane(), "TopPane");
            TopPane.Height = Unit.Pixel(108);
            TopPane.ScrollMode = Tools.SplitterScrollingMode.None;
            TopPane.Width = Unit.Percentage(100);

            AddParsedObjects(TopPane,
                "\r\n                    <table cellpadding=\"0\" cellspacing=\"0\" border=\"0\" width=\"100%\">\r\n                        <tr>\r\n                            <td align=\"right\" colspan=\"3\" class=\"WhiteTopBarContainer\">\r\n                                ",
                tbNavigation = InitializeUserControl(new usercontrols_toolbars_navigation_ascx(), "tbNavigation"),
                CreateResourceBasedLiteralControl(2371, 698, true),
                tbActions = InitializeUserControl(new usercontrols_toolbars_actions_ascx(), "tbActions"),
                "</td>\r\n                            <td align=\"left\" style=\"padding-left:10px; text-align:right\">",
                BuildDutyNameLabel(),
                "</td>\r\n                            <td align=\"right\">",
                tbGeneralInfo = InitializeUserControl(new usercontrols_toolbars_generalinfo_ascx(), "tbGeneralInfo"),
                "\r\n                        </td>\r\n                            \r\n                        </tr>\r\n                    </table>\r\n                \r\n                ");
            return TopPane;
        }

        private Label BuildDutyNameLabel() {
            lblDutyName = ApplySkin(new Label(), "lblDutyName");
            lblDutyName.Font.Bold = true;
            lblDutyName.Font.Size = FontUnit.Smaller;
            return lblDutyName;
        }

        private static Tools.TreeViewNode CreateTreeNode(string id, string text) {
            Tools.TreeViewNode node = new Tools.TreeViewNode();
            node.ID = id;
            node.EditNode = Tools.TreeViewControl.InheritableBool.False;
            node.Expanded = false;
            node.Text = text;
            node.AutoPostBackOnNodeSelect = Tools.TreeViewControl.InheritableBool.True;
            return node;
        }

        private Tools.TreeView BuildTreeView1() {
            TreeView1 = ApplySkin(new Tools.TreeView(), "TreeView1");
            TreeView1.BorderWidth = Unit.Pixel(0);
            TreeView1.Height = Unit.Pixel(80);
            TreeView1.Width = Unit.Pixel(100);
            TreeView1.AutoFormat = "Help System";

            nUsers = CreateTreeNode("nUsers", "Users");
            TreeView1.Items.Add(nUsers);
            nDuties = CreateTreeNode("nDuties", "Duties");
            TreeView1.Items.Add(nDuties);

            TreeView1.NodeSelected += TreeView1_NodeSelected1;
            return TreeView1;
        }

        private Tools.SplitPane BuildSplitPane1() {
            SplitPane1 = ApplySkin(new Tools.SplitPane(), "SplitPane1");
            SplitPane1.Collapsed = false;
            SplitPane1.Height = Unit.Pixel(380);
            AddParsedObjects(SplitPane1,
                "\r\n                                ",
                BuildTreeView1(),
                "\r\n                            ");
            return SplitPane1;
        }

        private Tools.SplitterBar BuildSplitterBar1() {
            SplitterBar1 = ApplySkin(new Tools.SplitterBar(), "SplitterBar1");
            SplitterBar1.BackColor = SplitterBarColor;
            SplitterBar1.CollapseMode = Tools.SplitterBarCollapseMode.None;
            SplitterBar1.EnableResize = false;
            return SplitterBar1;
        }

        private static Tools.MenuItem CreateMenuItem(string id, string text, bool disabled) {
            Tools.MenuItem item = new Tools.MenuItem();
            item.ID = id;
            item.Text = text;
            if (disabled) {
                item.LookDisabled = "Disabled";
                item.Disabled = true;
            }
            else {
                item.Look = "office2003";
            }
            return item;
        }

        private static Tools.MenuControl.MenuItemLookStateData CreateLookState(string itemCss, string textCellCss, string textContainerCss) {
            Tools.MenuControl.MenuItemLookStateData state = new Tools.MenuControl.MenuItemLookStateData();
            state.ItemCSSClass = itemCss;
            state.TextCellCSSClass = textCellCss;
            state.TextContainerCSSClass = textContainerCss;
            return state;
        }

        private Tools.MenuItemLook BuildOffice2003Look() {
            office2003 = new Tools.MenuItemLook();
            office2003.ID = "office2003";
            office2003.StateDataExpanded = CreateLookState("PushedRoot_ItemCSS", "DefRoot_ItemCell", "DefRoot_ItemCont");
            office2003.StateDataHover = CreateLookState("HoverRoot_ItemCSS", "HoverRoot_ItemCell", "HoverRoot_ItemCont");
            office2003.StateDataDefault = CreateLookState("DefRoot_ItemCSS", "DefRoot_ItemCell", "DefRoot_ItemCont");
            return office2003;
        }

        private Tools.MenuItemLook BuildDisabledLook() {
            Disabled = new Tools.MenuItemLook();
            Disabled.ID = "Disabled";
            Disabled.StateDataDefault = CreateLookState("DefRoot_ItemCSS_Disabled", "DefRoot_ItemCell", "DefRoot_ItemCont");
            Disabled.StateDataHover = CreateLookState("DefRoot_ItemCSS_Disabled", "DefRoot_ItemCell", "DefRoot_ItemCont");
            Disabled.StateDataExpanded = CreateLookState("DefRoot_ItemCSS_Disabled", "DefRoot_ItemCell", "DefRoot_ItemCont");
            return Disabled;
        }

        private Tools.Menu BuildMenu() {
            Menu = ApplySkin(new Tools.Menu(), "Menu");
            Menu.Layout = Tools.MenuPanelLayout.Vertical;
            Menu.ControlRootCSSClass = "RootElementCSS";
            Menu.StaticPanelCSSClass = "RootPanelElementCSS";
            Menu.CollapseDelay = 100;
            Menu.Width = Unit.Percentage(100);
            Menu.Height = Unit.Percentage(100);
            Menu.BorderWidth = Unit.Pixel(0);

            miIncidents = CreateMenuItem("miIncidents", "Incidents", true);
            Menu.Items.Add(miIncidents);
            miResources = CreateMenuItem("miResources", "Resources", false);
            Menu.Items.Add(miResources);
            miAssets = CreateMenuItem("miAssets", "Assets", true);
            Menu.Items.Add(miAssets);
            miConfiguration = CreateMenuItem("miConfiguration", "Configuration", true);
            Menu.Items.Add(miConfiguration);

            Menu.ItemLooks.Add(BuildOffice2003Look());
            Menu.ItemLooks.Add(BuildDisabledLook());
            return Menu;
        }

        private Tools.SplitPane BuildSplitPane2() {
            SplitPane2 = ApplySkin(new Tools.SplitPane(), "SplitPane2");
            SplitPane2.ScrollMode = Tools.SplitterScrollingMode.None;
            SplitPane2.Visible = false;
            AddParsedObjects(SplitPane2,
                "\r\n                                ",
                BuildMenu(),
                "\r\n                            ");
            return SplitPane2;
        }

        private Tools.Splitter BuildSplitter2() {
            Splitter2 = ApplySkin(new Tools.Splitter(), "Splitter2");
            Splitter2.Layout = Tools.SplitterLayout.Vertical;
            Splitter2.BorderWidth = Unit.Pixel(0);
            AddParsedObjects(Splitter2,
                "\r\n                            ",
                BuildSplitPane1(),
                "\r\n                          ",
                BuildSplitterBar1(),
                "\r\n                            ",
                BuildSplitPane2(),
                "\r\n                        ");
            return Splitter2;
        }

        private Tools.SplitPane BuildLeftPane() {
            LeftPane = ApplySkin(new Tools.SplitPane(), "LeftPane");
            LeftPane.Width = Unit.Pixel(200);
            LeftPane.Visible = false;
            AddParsedObjects(LeftPane,
                "\r\n                        ",
                BuildSplitter2(),
                "\r\n                    ");
            return LeftPane;
        }

        private Tools.SplitterBar BuildSplitterBar2() {
            SplitterBar2 = ApplySkin(new Tools.SplitterBar(), "SplitterBar2");
            SplitterBar2.BackColor = SplitterBarColor;
            SplitterBar2.EnableResize = false;
            SplitterBar2.CollapseMode = Tools.SplitterBarCollapseMode.Previous;
            return SplitterBar2;
        }

        private Lorlano.Net.StateBag BuildStateBag() {
            sb2 = new Lorlano.Net.StateBag();
            sb2.ID = "sb2";
            sb2.StateID = "userState2";
            return sb2;
        }

        private Panel BuildScrollerPanel() {
            pnlScroller = new Panel();
            pnlScroller.TemplateControl = this;
            ApplySkin(pnlScroller, "pnlScroller");
            pnlScroller.ScrollBars = ScrollBars.Auto;
            pnlScroller.Height = Unit.Percentage(100);
            pnlScroller.Width = Unit.Percentage(100);

            AddParsedObjects(pnlScroller,
                "\r\n                            ",
                ucDutyGrid = InitializeUserControl(new usercontrols_grids_gridviewduty_ascx(), "ucDutyGrid"),
                "\r\n                            \r\n                            ",
                ucRadScheduler = InitializeUserControl(new usercontrols_shiftscheduling_ascx(), "ucRadScheduler"),
                "\r\n                            ",
                ucDutyManagement = InitializeUserControl(new usercontrols_dutymanagement_ascx(), "ucDutyManagement"),
                "\r\n                            ",
                ucAbout = InitializeUserControl(new usercontrols_general_about_ascx(), "ucAbout"),
                "\r\n                            ",
                ucUserDetails = InitializeUserControl(new usercontrols_userdetails_ascx(), "ucUserDetails"),
                "\r\n                            ",
                ucDutySummaryView = InitializeUserControl(new usercontrols_summarydutyview_ascx(), "ucDutySummaryView"),
                "\r\n                            ",
                ucShiftAssignment = InitializeUserControl(new usercontrols_shiftassignment_ascx(), "ucShiftAssignment"),
                "                             \r\n                        ");
            return pnlScroller;
        }

        private void BuildCentralPanelContent(Control container) {
            AddParsedObjects(container,
                "                                        \r\n                        ",
                BuildScrollerPanel(),
                "                         \r\n                   ");
        }

        private UpdatePanel BuildCentralPanel() {
            CentralPanel = new UpdatePanel();
            CentralPanel.ContentTemplate = new CompiledTemplateBuilder(BuildCentralPanelContent);
            CentralPanel.ID = "CentralPanel";
            CentralPanel.ChildrenAsTriggers = true;
            CentralPanel.Triggers.Add(new AsyncPostBackTrigger { ControlID = "TreeView1" });
            CentralPanel.Triggers.Add(new AsyncPostBackTrigger { ControlID = "tbNavigation" });
            CentralPanel.Triggers.Add(new AsyncPostBackTrigger { ControlID = "tbActions" });
            CentralPanel.Triggers.Add(new AsyncPostBackTrigger { ControlID = "tbGeneralInfo" });
            return CentralPanel;
        }

        private Shared.WaitingPopup BuildWaitingPopup() {
            WaitingPopup1 = new Shared.WaitingPopup();
            WaitingPopup1.ApplyStyleSheetSkin(this);
            WaitingPopup1.DisableOnShowElementID = "CentralPanel";
            WaitingPopup1.ID = "WaitingPopup1";
            WaitingPopup1.ClientObjectId = "Popup";
            WaitingPopup1.Alignment = Shared.PopupAlignType.Center;
            WaitingPopup1.AutoFormat = "BlueDots";
            WaitingPopup1.Height = Unit.Pixel(50);
            WaitingPopup1.Width = Unit.Pixel(125);
            WaitingPopup1.DisabledBackgroundColor = Color.FromArgb(221, 227, 238);
            AddParsedObjects(WaitingPopup1, "               \r\n                      ");
            return WaitingPopup1;
        }

        private Tools.SplitPane BuildRightPane() {
            RightPane = ApplySkin(new Tools.SplitPane(), "RightPane");
            RightPane.Width = Unit.Percentage(100);
            RightPane.ScrollMode = Tools.SplitterScrollingMode.Auto;
            AddParsedObjects(RightPane,
                "\r\n                    <div style=\"visibility:hidden \">\r\n                        ",
                BuildStateBag(),
                "\r\n                        \r\n                    </div>\r\n                    ",
                BuildCentralPanel(),
                "\r\n                    \r\n                     ",
                BuildWaitingPopup(),
                "                        \r\n                   ");
            return RightPane;
        }

        private Tools.Splitter BuildSplitter1() {
            Splitter1 = ApplySkin(new Tools.Splitter(), "Splitter1");
            AddParsedObjects(Splitter1,
                "\r\n                    \r\n                    ",
                BuildLeftPane(),
                "\r\n                    \r\n                    ",
                BuildSplitterBar2(),
                "\r\n                    \r\n                    ",
                BuildRightPane(),
                "\r\n                    ");
            return Splitter1;
        }

        private Tools.SplitPane BuildMainPane() {
            MainPane = ApplySkin(new Tools.SplitPane(), "MainPane");
            MainPane.Width = Unit.Percentage(100);
            MainPane.Height = Unit.Percentage(100);
            MainPane.ScrollMode = Tools.SplitterScrollingMode.None;
            AddParsedObjects(MainPane,
                "\r\n                    ",
                BuildSplitter1(),
                "\r\n      \r\n                ");
            return MainPane;
        }

        private Label BuildCopyrightLabel() {
            lblCopyright = ApplySkin(new Label(), "lblCopyright");
            ((IAttributeAccessor)lblCopyright).SetAttribute("style", "padding-left:5px");
            lblCopyright.Text = "Copyright © 2007, Fabrikam Systems Inc. All rights reserved";
            return lblCopyright;
        }

        private Tools.SplitPane BuildBottomPane() {
            bottomPane = ApplySkin(new Tools.SplitPane(), "bottomPane");
            bottomPane.CssClass = "BottomBarContainer";
            bottomPane.MaxHeight = 20;
            AddParsedObjects(bottomPane,
                CreateResourceBasedLiteralControl(3069, 337, true),
                BuildCopyrightLabel(),
                "                                               \r\n                        </td>\r\n                        <td align=\"right\" style=\"padding-right:5px\" >\r\n                        </td>\r\n                    </tr>\r\n                    </table>\r\n                ");
            return bottomPane;
        }

        private Tools.Splitter BuildMainSplitter() {
            MainSplitter = ApplySkin(new Tools.Splitter(), "MainSplitter");
            MainSplitter.FullScreenMode = true;
            MainSplitter.Layout = Tools.SplitterLayout.Vertical;
            AddParsedObjects(MainSplitter,
                "\r\n                \r\n                ",
                BuildTopPane(),
                "\r\n                \r\n                ",
                BuildMainPane(),
                "\r\n                 ",
                BuildBottomPane(),
                "      \r\n            ");
            return MainSplitter;
        }

        private HtmlInputHidden BuildHiddenIsChange() {
            hiddenIsChange = new HtmlInputHidden();
            ((IAttributeAccessor)hiddenIsChange).SetAttribute("type", "hidden");
            hiddenIsChange.ID = "hiddenIsChange";
            return hiddenIsChange;
        }

        private HtmlForm BuildForm() {
            form1 = new HtmlForm();
            form1.ID = "form1";
            AddParsedObjects(form1,
                "\r\n       \r\n    <div>\r\n        ",
                BuildScriptManager(),
                CreateResourceBasedLiteralControl(3406, 1046, true),
                BuildMainSplitter(),
                "\r\n        \r\n    </div>\r\n    ",
                BuildHiddenIsChange(),
                "\r\n    ");
            return form1;
        }

        private void BuildControlTree(pages_main_aspx page) {
            page.Culture = "en-US";
            page.UICulture = "en-US";
            page.EnableEventValidation = false;
            page.Theme = "default";
            InitializeCulture();
            AddParsedObjects(page,
                "\r\n<!DOCTYPE html PUBLIC \"-//W3C//DTD XHTML 1.0 Transitional//EN\" \"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd\">\r\n\r\n<html xmlns=\"http://www.w3.org/1999/xhtml\">\r\n",
                BuildHead(),
                "\r\n<body onload=\"DisableContextMenu('form1')\">\r\n    ",
                BuildForm(),
                "\r\n     \r\n    <div id=\"tt\"></div>\r\n</body>\r\n</html>\r\n");
        }

        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            SetStringResourcePointer(stringResource, 0);
            BuildControlTree(this);
            AddWrappedFileDependencies(fileDependencies);
            Request.ValidateInput();
        }

        public override int GetTypeHashCode() {
            return -223940760;
        }

        public override void ProcessRequest(HttpContext context) {
            base.ProcessRequest(context);
        }
    }
}
