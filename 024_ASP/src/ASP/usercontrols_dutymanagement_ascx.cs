/*
 * Builds the fixed control tree for the duty management user control, whose fields and click
 * handlers come from the DutyManagement base class. Each private builder creates one control,
 * stores it in its inherited field, then sets its ID, skin, styles and browser-script hooks.
 * __BuildControlTree calls the builders in render order and places static markup between them,
 * some inline and some read from a string resource shared by every instance. The constructor loads
 * that resource once per type, and FrameworkInitialize must register it before the tree is built.
 * Most interaction goes through browser functions named in onclick and onchange attributes; only
 * Cancel and Ok also wire server-side handlers.
 */
namespace ASP {
    using System;
    using System.Web;
    using System.Web.Caching;
    using System.Web.DynamicData;
    using System.Web.Profile;
    using System.Web.Security;
    using System.Web.SessionState;
    using System.Web.UI;
    using System.Web.UI.HtmlControls;
    using System.Web.UI.WebControls;
    using System.Web.UI.WebControls.WebParts;
    
    
    /// <summary>
    /// Inherits its control fields (lblNote, ddlSite, lbfoundUsers and the rest) and the
    /// btnOk_Click and btnCancel_Click handlers from DutyManagement; the builders here only create
    /// and configure those controls, so base-class code sees the same objects once the tree is
    /// built.
    /// </summary>
    public class usercontrols_dutymanagement_ascx : DutyManagement {
        
        /// <summary>
        /// Static flag, so it is shared by all instances; it stays false until the first
        /// constructor call has loaded __stringResource, and later instances skip the load.
        /// </summary>
        private static bool __initialized;
        
        /// <summary>
        /// Holds the object returned by ReadStringResource; every instance hands this same object
        /// to SetStringResourcePointer in FrameworkInitialize, so the resource-based literals read
        /// from one shared copy.
        /// </summary>
        private static object __stringResource;

        [System.Diagnostics.DebuggerNonUserCode()]
        public usercontrols_dutymanagement_ascx() {
            // Records the app-relative location of the markup this control tree reproduces, which
            // the framework uses when it resolves paths relative to the control.
            this.AppRelativeVirtualPath = "~/UserControls/DutyManagement.ascx";
            // Only the first construction reads the resource; once __initialized is true every
            // later instance reuses the static value.
            if ((global::ASP.usercontrols_dutymanagement_ascx.__initialized == false)) {
                global::ASP.usercontrols_dutymanagement_ascx.__stringResource = this.ReadStringResource();
                global::ASP.usercontrols_dutymanagement_ascx.__initialized = true;
            }
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Label __BuildControllblNote() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            // The inherited field is assigned before any property is set, so it points to the same
            // object that is configured below and then added to the tree.
            lblNote = @__ctrl;
            @__ctrl.SkinID = "Note";
            // ApplyStyleSheetSkin applies the page theme's stylesheet skin chosen by SkinID, so
            // SkinID has to be set first; properties assigned after this call override values that
            // come from the skin.
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblNote";
            // With view state off the text is not carried across postbacks; because the builder
            // sets it again on every request, any runtime change to it reverts to this fixed
            // sentence on the next postback.
            @__ctrl.EnableViewState = false;
            @__ctrl.Text = "Define the number of shifts per day for this duty and the users that can be a" +
                "ssigned";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.HtmlControls.HtmlGenericControl __BuildControllblDutyName() {
            System.Web.UI.HtmlControls.HtmlGenericControl @__ctrl;
            // HtmlGenericControl renders whatever tag name it is given, here a <label> element;
            // the server ID lets base-class code reach it through lblDutyName.
            @__ctrl = new System.Web.UI.HtmlControls.HtmlGenericControl("label");
            lblDutyName = @__ctrl;
            @__ctrl.ID = "lblDutyName";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("class", "Label");
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.HtmlControls.HtmlGenericControl __BuildControllblDescription() {
            System.Web.UI.HtmlControls.HtmlGenericControl @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlGenericControl("label");
            lblDescription = @__ctrl;
            @__ctrl.ID = "lblDescription";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("class", "Label");
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.DropDownList __BuildControlddlSite() {
            System.Web.UI.WebControls.DropDownList @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.DropDownList();
            ddlSite = @__ctrl;
            @__ctrl.SkinID = "LargeDropDown";
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "ddlSite";
            // The selected site is kept in view state across postbacks, and with AutoPostBack off,
            // choosing a site does not post the form; the value reaches the server only with the
            // next postback.
            @__ctrl.EnableViewState = true;
            @__ctrl.AutoPostBack = false;
            // Fixed width of 280 pixels, wider than the 150-pixel list boxes further down.
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(280D, System.Web.UI.WebControls.UnitType.Pixel);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.CheckBox __BuildControlchkSunFollower() {
            System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.CheckBox();
            chkSunFollower = @__ctrl;
            // No SkinID is set, so ApplyStyleSheetSkin can only apply the theme's default CheckBox
            // skin, if the theme has one.
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "chkSunFollower";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListItem __BuildControl__control2() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            // Placeholder option with value "0": it starts selected and carries the disabled
            // attribute, so the browser shows it first but does not let the user pick it again
            // after choosing a number.
            @__ctrl.Value = "0";
            @__ctrl.Selected = true;
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("disabled", "disabled");
            @__ctrl.Text = "Select TimeFrame Number";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListItem __BuildControl__control3() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            // Each numbered option has the same value and text, for example value "3" and text
            // "3", so the selected value can be read directly as the count.
            @__ctrl.Value = "1";
            @__ctrl.Text = "1";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListItem __BuildControl__control4() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "2";
            @__ctrl.Text = "2";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListItem __BuildControl__control5() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "3";
            @__ctrl.Text = "3";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListItem __BuildControl__control6() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "4";
            @__ctrl.Text = "4";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListItem __BuildControl__control7() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "5";
            @__ctrl.Text = "5";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.HtmlControls.HtmlSelect __BuildControlddlTimeFrames() {
            System.Web.UI.HtmlControls.HtmlSelect @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlSelect();
            ddlTimeFrames = @__ctrl;
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("class", "LargeDropDown");
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("onchange", "GenerateTimeFrameRows()");
            @__ctrl.ID = "ddlTimeFrames";
            @__ctrl.EnableViewState = true;
            // Sub-objects are added in option order: the placeholder first, then 1 through 5, so
            // the list always offers exactly five numeric choices.
            System.Web.UI.WebControls.ListItem __ctrl1 = this.__BuildControl__control2();
            System.Web.UI.IParserAccessor __parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            __parser.AddParsedSubObject(__ctrl1);
            System.Web.UI.WebControls.ListItem __ctrl2 = this.__BuildControl__control3();
            __parser.AddParsedSubObject(__ctrl2);
            System.Web.UI.WebControls.ListItem __ctrl3 = this.__BuildControl__control4();
            __parser.AddParsedSubObject(__ctrl3);
            System.Web.UI.WebControls.ListItem __ctrl4 = this.__BuildControl__control5();
            __parser.AddParsedSubObject(__ctrl4);
            System.Web.UI.WebControls.ListItem __ctrl5 = this.__BuildControl__control6();
            __parser.AddParsedSubObject(__ctrl5);
            System.Web.UI.WebControls.ListItem __ctrl6 = this.__BuildControl__control7();
            __parser.AddParsedSubObject(__ctrl6);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Panel __BuildControlpnlTimeFrames() {
            System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Panel();
            pnlTimeFrames = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "pnlTimeFrames";
            System.Web.UI.IParserAccessor __parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            // The panel's only content here is a whitespace literal.
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n     \r\n    "));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Label __BuildControllblErrorTimeFrames() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            lblErrorTimeFrames = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblErrorTimeFrames";
            // Red text, set after the skin is applied, so it takes precedence over any ForeColor
            // that comes from the theme.
            @__ctrl.ForeColor = System.Drawing.Color.Red;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Panel __BuildControlpnlErrorTimeFrames() {
            System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Panel();
            pnlErrorTimeFrames = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "pnlErrorTimeFrames";
            System.Web.UI.IParserAccessor __parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            // The error label sits inside pnlErrorTimeFrames, between two whitespace literals, so
            // hiding the panel also hides the label.
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            System.Web.UI.WebControls.Label __ctrl1 = this.__BuildControllblErrorTimeFrames();
            __parser.AddParsedSubObject(__ctrl1);
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    \r\n    "));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.HtmlControls.HtmlInputText __BuildControltxtUserName() {
            System.Web.UI.HtmlControls.HtmlInputText @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlInputText();
            txtUserName = @__ctrl;
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("type", "text");
            @__ctrl.ID = "txtUserName";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("class", "LargeTextBox");
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListBox __BuildControllbDutySupervisors() {
            System.Web.UI.WebControls.ListBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListBox();
            lbDutySupervisors = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lbDutySupervisors";
            // The three list boxes share a width of 150 pixels so they line up in the table
            // columns.
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel);
            @__ctrl.EnableViewState = true;
            // Rendered disabled; browsers do not submit the values of disabled form fields, so a
            // selection in this list does not post back.
            @__ctrl.Enabled = false;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.HtmlControls.HtmlInputButton __BuildControlbtnCheckName() {
            System.Web.UI.HtmlControls.HtmlInputButton @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlInputButton();
            btnCheckName = @__ctrl;
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("type", "button");
            @__ctrl.ID = "btnCheckName";
            @__ctrl.Value = "Check Name";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("class", "BlueButton");
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("onclick", "GetUsersList()");
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Label __BuildControllblSearchStatus() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            lblSearchStatus = @__ctrl;
            // The Notification skin is applied to the label that shows the status of the Check
            // Name search.
            @__ctrl.SkinID = "Notification";
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblSearchStatus";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Label __BuildControllblSuggestedUserListBox() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            lblSuggestedUserListBox = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblSuggestedUserListBox";
            @__ctrl.Text = "Possible Users";
            // Caption above lbfoundUsers; view state is off because the text is fixed and is set
            // again on every request.
            @__ctrl.EnableViewState = false;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Label __BuildControllblExistedUserListBox() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            lblExistedUserListBox = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblExistedUserListBox";
            @__ctrl.EnableViewState = false;
            @__ctrl.Text = "Users in Duty";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListBox __BuildControllbfoundUsers() {
            System.Web.UI.WebControls.ListBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListBox();
            lbfoundUsers = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lbfoundUsers";
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel);
            // Keeps its server-side items across postbacks through view state.
            @__ctrl.EnableViewState = true;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.HtmlControls.HtmlInputButton __BuildControlbtnAddUser() {
            System.Web.UI.HtmlControls.HtmlInputButton @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlInputButton();
            btnAddUser = @__ctrl;
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("type", "button");
            @__ctrl.ID = "btnAddUser";
            // The ">" button runs AddUserToDuty in the browser, moving users from the found list
            // toward the duty list without a postback.
            @__ctrl.Value = ">";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("class", "BlueButton");
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("onclick", "AddUserToDuty()");
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListBox __BuildControllbExistedUsers() {
            System.Web.UI.WebControls.ListBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListBox();
            lbExistedUsers = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lbExistedUsers";
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel);
            // Target list for users assigned to the duty, paired with btnAddUser on its left and
            // btnRemoveUser below it.
            @__ctrl.EnableViewState = true;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.HtmlControls.HtmlInputButton __BuildControlbtnRemoveUser() {
            System.Web.UI.HtmlControls.HtmlInputButton @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlInputButton();
            btnRemoveUser = @__ctrl;
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("type", "button");
            @__ctrl.ID = "btnRemoveUser";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("class", "BlueButton");
            @__ctrl.Value = "Remove";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("onclick", "RemoveUserFromDuty()");
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.HtmlControls.HtmlInputButton __BuildControlbtnCancel() {
            System.Web.UI.HtmlControls.HtmlInputButton @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlInputButton();
            btnCancel = @__ctrl;
            @__ctrl.ID = "btnCancel";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("type", "button");
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("class", "BlueButtonFixWidth");
            @__ctrl.Value = "Cancel";
            // The server-side handler runs only when a postback raised by this button reaches the
            // server.
            @__ctrl.ServerClick += new System.EventHandler(this.btnCancel_Click);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Button __BuildControlbtnOk() {
            System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Button();
            btnOk = @__ctrl;
            @__ctrl.SkinID = "BlueButtonWithFixWidth";
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            // The script runs UpdateDutyData and then returns false, which stops the browser's
            // default action for the click.
            @__ctrl.OnClientClick = "UpdateDutyData();return false;";
            @__ctrl.ID = "btnOk";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("value", "Ok");
            // With UseSubmitBehavior off the button renders as type button, and the framework adds
            // its postback script after OnClientClick, so the earlier "return false" runs first
            // and the postback script is not reached.
            @__ctrl.UseSubmitBehavior = false;
            @__ctrl.Text = "Ok";
            // The server Click handler runs only when a postback for this button reaches the
            // server.
            @__ctrl.Click += new System.EventHandler(this.btnOk_Click);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.HtmlControls.HtmlInputHidden __BuildControlhiddenSearchValue() {
            System.Web.UI.HtmlControls.HtmlInputHidden @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlInputHidden();
            hiddenSearchValue = @__ctrl;
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("type", "hidden");
            @__ctrl.ID = "hiddenSearchValue";
            // Starts empty on each build; the browser can set it, and its value is posted back
            // with the form.
            @__ctrl.Value = "";
            @__ctrl.EnableViewState = true;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ValidationSummary __BuildControlvalidationSummary() {
            System.Web.UI.WebControls.ValidationSummary @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ValidationSummary();
            validationSummary = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "validationSummary";
            // The summary is not shown inline; with client script on, the browser shows the
            // messages in an alert box as a bullet list under the header text.
            @__ctrl.ShowSummary = false;
            @__ctrl.EnableClientScript = true;
            @__ctrl.ShowMessageBox = true;
            @__ctrl.DisplayMode = System.Web.UI.WebControls.ValidationSummaryDisplayMode.BulletList;
            @__ctrl.HeaderText = "The following fields need attention:";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void __BuildControlTree(global::ASP.usercontrols_dutymanagement_ascx __ctrl) {
            System.Web.UI.IParserAccessor __parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            // Opening markup: the BlueTable stylesheet link and a centred div that wraps the whole
            // form.
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n\r\n<link href=\"../Style/BlueTable.css\" rel=\"Stylesheet\" />\r\n\r\n<div style=\"p" +
                        "adding-top:5px\" align=\"center\">\r\n"));
            System.Web.UI.WebControls.Label __ctrl1 = this.__BuildControllblNote();
            __parser.AddParsedSubObject(__ctrl1);
            // Creates a literal from part of the shared string resource registered in
            // FrameworkInitialize; the numeric arguments must stay consistent with that resource's
            // content, or the wrong markup is rendered.
            __parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(39895, 708, true));
            System.Web.UI.HtmlControls.HtmlGenericControl __ctrl2 = this.__BuildControllblDutyName();
            __parser.AddParsedSubObject(__ctrl2);
            __parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(40603, 555, true));
            System.Web.UI.HtmlControls.HtmlGenericControl __ctrl3 = this.__BuildControllblDescription();
            __parser.AddParsedSubObject(__ctrl3);
            __parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(41158, 548, true));
            System.Web.UI.WebControls.DropDownList __ctrl4 = this.__BuildControlddlSite();
            __parser.AddParsedSubObject(__ctrl4);
            __parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(41706, 409, true));
            System.Web.UI.WebControls.CheckBox __ctrl5 = this.__BuildControlchkSunFollower();
            __parser.AddParsedSubObject(__ctrl5);
            __parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(42115, 674, true));
            System.Web.UI.HtmlControls.HtmlSelect __ctrl6 = this.__BuildControlddlTimeFrames();
            // The time-frame select sits between two resource-based literals that hold the
            // surrounding table markup.
            __parser.AddParsedSubObject(__ctrl6);
            __parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(42789, 451, true));
            System.Web.UI.WebControls.Panel __ctrl7 = this.__BuildControlpnlTimeFrames();
            __parser.AddParsedSubObject(__ctrl7);
            // pnlTimeFrames and pnlErrorTimeFrames are siblings separated only by whitespace, not
            // nested.
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("  \r\n    "));
            System.Web.UI.WebControls.Panel __ctrl8 = this.__BuildControlpnlErrorTimeFrames();
            __parser.AddParsedSubObject(__ctrl8);
            __parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(43240, 838, true));
            System.Web.UI.HtmlControls.HtmlInputText __ctrl9 = this.__BuildControltxtUserName();
            __parser.AddParsedSubObject(__ctrl9);
            // Closes the cell of the user-name box and opens a cell spanning three rows for the
            // supervisors list.
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("</td>\r\n            <td rowspan=\"3\">"));
            System.Web.UI.WebControls.ListBox __ctrl10 = this.__BuildControllbDutySupervisors();
            __parser.AddParsedSubObject(__ctrl10);
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("            \r\n            </td>\r\n        </tr>\r\n        <tr>\r\n            <t" +
                        "d colspan=\"3\" align=\"left\">"));
            System.Web.UI.HtmlControls.HtmlInputButton __ctrl11 = this.__BuildControlbtnCheckName();
            __parser.AddParsedSubObject(__ctrl11);
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("</td>\r\n        </tr>\r\n        <tr>\r\n            <td colspan=\"2\" align=\"left\"" +
                        ">"));
            System.Web.UI.WebControls.Label __ctrl12 = this.__BuildControllblSearchStatus();
            __parser.AddParsedSubObject(__ctrl12);
            // Verbatim string: doubled quotes stand for single quote marks in the HTML, and the
            // spacer image adds 8 pixels of vertical space between the search controls and the two
            // list captions.
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"</td>
        </tr>
        <tr>
            <td colspan=""3"" >
                <img src =""../Images/General/spacer.gif"" alt="""" height=""8px"" /></td>
        </tr> 
        <tr>
            <td align=""left"">"));
            System.Web.UI.WebControls.Label __ctrl13 = this.__BuildControllblSuggestedUserListBox();
            __parser.AddParsedSubObject(__ctrl13);
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"</td>
            <td><img alt="""" src=""../Images/General/spacer.gif"" width=""5px"" /></td>
            <td align=""left"" style=""padding-left:5px"">"));
            System.Web.UI.WebControls.Label __ctrl14 = this.__BuildControllblExistedUserListBox();
            __parser.AddParsedSubObject(__ctrl14);
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"</td>
        </tr>
        <tr>
            <td align=""left"">"));
            System.Web.UI.WebControls.ListBox __ctrl15 = this.__BuildControllbfoundUsers();
            __parser.AddParsedSubObject(__ctrl15);
            // Small spacer images keep gaps of a few pixels between the found list, the ">" button
            // and the duty list.
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"
                <img alt="""" src=""../Images/General/spacer.gif"" width=""3px"" />
            </td>
            <td align=""left"">"));
            System.Web.UI.HtmlControls.HtmlInputButton __ctrl16 = this.__BuildControlbtnAddUser();
            __parser.AddParsedSubObject(__ctrl16);
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("</td>\r\n            <td align=\"left\"><img alt=\"\" src=\"../Images/General/spac" +
                        "er.gif\" width=\"3px\" />\r\n            "));
            System.Web.UI.WebControls.ListBox __ctrl17 = this.__BuildControllbExistedUsers();
            __parser.AddParsedSubObject(__ctrl17);
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("</td>\r\n        </tr>\r\n        <tr>\r\n            <td colspan=\"2\"><img src =\"." +
                        "./Images/General/spacer.gif\" alt=\"\" width=\"5px\" /></td>\r\n            <td" +
                        "  align=\"left\" style=\"padding-left:8px\">"));
            System.Web.UI.HtmlControls.HtmlInputButton __ctrl18 = this.__BuildControlbtnRemoveUser();
            __parser.AddParsedSubObject(__ctrl18);
            // Markup read from the resource closes the remove-user row and opens the area that
            // holds the Cancel and Ok buttons.
            __parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(44078, 468, true));
            System.Web.UI.HtmlControls.HtmlInputButton __ctrl19 = this.__BuildControlbtnCancel();
            __parser.AddParsedSubObject(__ctrl19);
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        <img src=\"../Images/General/spacer.gif\" alt=\"\" width=\"5px\" />" +
                        "\r\n        "));
            System.Web.UI.WebControls.Button __ctrl20 = this.__BuildControlbtnOk();
            __parser.AddParsedSubObject(__ctrl20);
            // Markup read from the resource follows the Ok button; after it come the hidden field
            // and the validation summary, the last children added.
            __parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(44546, 327, true));
            System.Web.UI.HtmlControls.HtmlInputHidden __ctrl21 = this.__BuildControlhiddenSearchValue();
            __parser.AddParsedSubObject(__ctrl21);
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n"));
            System.Web.UI.WebControls.ValidationSummary __ctrl22 = this.__BuildControlvalidationSummary();
            __parser.AddParsedSubObject(__ctrl22);
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(global::ASP.usercontrols_dutymanagement_ascx.__stringResource, 0);
            this.__BuildControlTree(this);
        }
    }
}
