/*
 * Builds the control tree of a shift assignment form: a registered client script, note and header
 * labels, an add/remove choice, user and level dropdowns, start and end date pickers, a repeater
 * of shift rows, a day-of-week checklist, several validators and two buttons, with static markup
 * between them. The first constructor reads a string resource into static fields.
 * FrameworkInitialize then points the instance at that resource and calls __BuildControlTree,
 * which calls each builder method in render order and adds its result as a child. Each builder
 * creates one control, stores it in the matching inherited field, applies the stylesheet skin and
 * sets its properties. Validators share the assignmentValidation group, and repeater rows come
 * from a template method whose labels fill themselves during data binding.
 */
#pragma warning disable 1591

namespace ASP {
    
    
    /// <summary>
    /// usercontrols_shiftassignment_ascx class.
    /// </summary>
    /// <remarks>
    /// Auto-generated class.
    /// </remarks>
    public class usercontrols_shiftassignment_ascx : global::ShiftAssignment {
        
        /// <summary>
        /// Static, so every instance of this control type shares it; it turns true once a
        /// constructor has read the string resource, and later constructors then skip the read.
        /// </summary>
        private static bool @__initialized;
        
        /// <summary>
        /// Holds the string resource read by the first constructor. It is shared by all instances,
        /// and FrameworkInitialize hands it to each one so the resource-based literals in
        /// __BuildControlTree can take their markup from it.
        /// </summary>
        private static object @__stringResource;
        
        /// <summary>
        /// Sets the control's app-relative path and, on the first construction of this type, loads
        /// the string resource into the static field. A constructor finishes before any instance
        /// method runs, so __stringResource is filled before FrameworkInitialize reads it.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        public usercontrols_shiftassignment_ascx() {
            // The app-relative path ties this control to its own folder, so server-side URL
            // resolution on the control works from that folder rather than from the hosting
            // page's.
            this.AppRelativeVirtualPath = "~/UserControls/ShiftAssignment.ascx";
            // Only a construction that finds the flag false enters the body; every later one
            // reuses the resource already held in the static field.
            if ((global::ASP.usercontrols_shiftassignment_ascx.@__initialized == false)) {
                global::ASP.usercontrols_shiftassignment_ascx.@__stringResource = this.ReadStringResource();
                // The flag is set after the read, so if ReadStringResource throws, the flag stays
                // false and the next construction tries the read again.
                global::ASP.usercontrols_shiftassignment_ascx.@__initialized = true;
            }
        }
        
        /// <summary>
        /// Builds the single script reference that the proxy registers. The path starts with a
        /// tilde, so it is resolved against the application root and does not depend on where the
        /// hosting page sits.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.ScriptReference @__BuildControl__control4() {
            global::System.Web.UI.ScriptReference @__ctrl;
            @__ctrl = new global::System.Web.UI.ScriptReference();
            
            #line 39 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Path = "~/Scripts/ShiftAssignment.js";
            
            #line default
            #line hidden
            // The returned reference is not yet in any collection; __BuildControl__control3 adds
            // it to the proxy's Scripts list.
            return @__ctrl;
        }
        
        /// <summary>
        /// Fills the proxy's Scripts collection with the reference from __BuildControl__control4.
        /// It receives the collection instead of creating one because the proxy owns its Scripts
        /// list, and anything added there is registered through the page's ScriptManager.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control3(global::System.Web.UI.ScriptReferenceCollection @__ctrl) {
            global::System.Web.UI.ScriptReference @__ctrl1 = this.@__BuildControl__control4();
            @__ctrl.Add(@__ctrl1);
        }
        
        /// <summary>
        /// Creates the ScriptManagerProxy that lets this control add its own script to the page's
        /// ScriptManager. ASP.NET AJAX requires a ScriptManager on the hosting page for a proxy to
        /// work; without one the proxy raises an error when the page runs.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.ScriptManagerProxy @__BuildControl__control2() {
            global::System.Web.UI.ScriptManagerProxy @__ctrl;
            @__ctrl = new global::System.Web.UI.ScriptManagerProxy();
            // The script list is filled before the proxy is returned, so it is complete when
            // __BuildControlTree adds the proxy to this control.
            this.@__BuildControl__control3(@__ctrl.Scripts);
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the note label, stores it in lblNote and gives it the fixed instruction text
        /// that appears above the form.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.Label @__BuildControllblNote() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            // Assigning the field here is what makes lblNote refer to the label that is placed in
            // the tree; before FrameworkInitialize runs, the field is still empty.
            this.lblNote = @__ctrl;
            
            #line 46 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // SkinID must be set before ApplyStyleSheetSkin, because the skin is looked up by it;
            // setting it afterwards would leave the label with the default Label skin.
            @__ctrl.SkinID = "Note";
            
            #line default
            #line hidden
            
            #line 46 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The stylesheet skin is applied before the remaining properties, so each value set
            // afterwards overrides the skin's value for that property, which is how
            // stylesheet-theme precedence works.
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 46 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "lblNote";
            
            #line default
            #line hidden
            
            #line 46 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // With view state off, the text is not carried across postbacks; it is set again on
            // every request by the assignment below, so text changed from code lasts only for the
            // current request.
            @__ctrl.EnableViewState = false;
            
            #line default
            #line hidden
            
            #line 46 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Select a user and the required time frame for bulk assignment/removal.";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the header label the same way as lblNote, with the Header skin and view state
        /// turned off, so its caption is restored from the assignment below on each request.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.Label @__BuildControllblHeader() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            this.lblHeader = @__ctrl;
            
            #line 48 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.SkinID = "Header";
            
            #line default
            #line hidden
            
            #line 48 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 48 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "lblHeader";
            
            #line default
            #line hidden
            
            #line 48 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.EnableViewState = false;
            
            #line default
            #line hidden
            
            #line 48 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Fixed caption; because view state is off, it comes back on every postback even if
            // code changed it during an earlier request.
            @__ctrl.Text = "Range Assignment / Removal";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// First option of the action choice. Selected is true, so on a fresh load
        /// rblActionType.SelectedValue is "add" until the user picks the other option.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control6() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 234 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Selected = true;
            
            #line default
            #line hidden
            
            #line 234 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Add Assignments";
            
            #line default
            #line hidden
            
            #line 234 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The value, not the caption, is what SelectedValue returns, so code testing the
            // action compares against "add" and "del".
            @__ctrl.Value = "add";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Second option with value "del". It starts unselected, so only the add option is selected
        /// when the form first loads.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control7() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 236 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Selected = false;
            
            #line default
            #line hidden
            
            #line 236 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Remove Assignments";
            
            #line default
            #line hidden
            
            #line 236 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "del";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Adds the two action options in order, so index 0 is add and index 1 is del.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control5(global::System.Web.UI.WebControls.ListItemCollection @__ctrl) {
            global::System.Web.UI.WebControls.ListItem @__ctrl1 = this.@__BuildControl__control6();
            @__ctrl.Add(@__ctrl1);
            global::System.Web.UI.WebControls.ListItem @__ctrl2 = this.@__BuildControl__control7();
            @__ctrl.Add(@__ctrl2);
        }
        
        /// <summary>
        /// Creates the action radio list. No SkinID is set, so ApplyStyleSheetSkin applies the
        /// stylesheet theme's default RadioButtonList skin, if the theme has one.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.RadioButtonList @__BuildControlrblActionType() {
            global::System.Web.UI.WebControls.RadioButtonList @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.RadioButtonList();
            this.rblActionType = @__ctrl;
            
            #line 232 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 232 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "rblActionType";
            
            #line default
            #line hidden
            // The options are added on every request, before posted data is read, so the posted
            // choice is matched against these two items each time.
            this.@__BuildControl__control5(@__ctrl.Items);
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the user dropdown with no items of its own; this class adds none, so its entries
        /// come from code outside these builders.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.DropDownList @__BuildControlddlUsers() {
            global::System.Web.UI.WebControls.DropDownList @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.DropDownList();
            this.ddlUsers = @__ctrl;
            
            #line 53 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 53 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // This ID must match ddlUserValidator's ControlToValidate string exactly; a validator
            // whose target ID cannot be found throws when it looks up the control.
            @__ctrl.ID = "ddlUsers";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Requires a user choice. The validator finds ddlUsers by ID among the controls of this
        /// user control, which is the naming container both share.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.RequiredFieldValidator @__BuildControlddlUserValidator() {
            global::System.Web.UI.WebControls.RequiredFieldValidator @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.RequiredFieldValidator();
            this.ddlUserValidator = @__ctrl;
            
            #line 59 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 59 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "ddlUserValidator";
            
            #line default
            #line hidden
            
            #line 59 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ControlToValidate = "ddlUsers";
            
            #line default
            #line hidden
            
            #line 59 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ErrorMessage = "Please select a user";
            
            #line default
            #line hidden
            
            #line 59 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Dynamic display reserves no space for the message until the check fails, so the
            // 100-pixel div around this validator only shows text when needed.
            @__ctrl.Display = global::System.Web.UI.WebControls.ValidatorDisplay.Dynamic;
            
            #line default
            #line hidden
            
            #line 59 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The validator fails when the selected value, trimmed, equals "-1". Example: an entry
            // with value "-1" fails with "Please select a user", while an entry with value "7"
            // passes.
            @__ctrl.InitialValue = "-1";
            
            #line default
            #line hidden
            
            #line 59 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Every validator here shares this group, so all of them run when the
            // assignmentValidation group is validated; a postback that validates only the empty
            // group leaves them out.
            @__ctrl.ValidationGroup = "assignmentValidation";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Each level option pairs the text "Level n" with the value n as a string; twenty builders
        /// cover 1 to 20, and this one gives level 1.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control9() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 70 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 1";
            
            #line default
            #line hidden
            
            #line 70 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "1";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control10() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 71 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 2";
            
            #line default
            #line hidden
            
            #line 71 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "2";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control11() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 72 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 3";
            
            #line default
            #line hidden
            
            #line 72 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "3";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control12() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 73 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 4";
            
            #line default
            #line hidden
            
            #line 73 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "4";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control13() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 74 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 5";
            
            #line default
            #line hidden
            
            #line 74 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "5";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control14() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 75 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 6";
            
            #line default
            #line hidden
            
            #line 75 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "6";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control15() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 76 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 7";
            
            #line default
            #line hidden
            
            #line 76 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "7";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control16() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 77 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 8";
            
            #line default
            #line hidden
            
            #line 77 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "8";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control17() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 78 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 9";
            
            #line default
            #line hidden
            
            #line 78 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "9";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control18() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 79 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 10";
            
            #line default
            #line hidden
            
            #line 79 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "10";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control19() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 80 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 11";
            
            #line default
            #line hidden
            
            #line 80 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "11";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control20() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 81 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 12";
            
            #line default
            #line hidden
            
            #line 81 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "12";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control21() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 82 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 13";
            
            #line default
            #line hidden
            
            #line 82 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "13";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control22() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 83 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 14";
            
            #line default
            #line hidden
            
            #line 83 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "14";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control23() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 84 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 15";
            
            #line default
            #line hidden
            
            #line 84 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "15";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control24() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 85 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 16";
            
            #line default
            #line hidden
            
            #line 85 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "16";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control25() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 86 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 17";
            
            #line default
            #line hidden
            
            #line 86 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "17";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control26() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 87 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 18";
            
            #line default
            #line hidden
            
            #line 87 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "18";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control27() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 88 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 19";
            
            #line default
            #line hidden
            
            #line 88 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "19";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// The last level option; value "20" is the top of the range, so a level read from this
        /// list lies between 1 and 20.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control28() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 89 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Level 20";
            
            #line default
            #line hidden
            
            #line 89 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "20";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Adds the twenty level options in ascending order, so index i holds the value i + 1; for
        /// example index 4 is "Level 5" with value "5". None is marked Selected, and a DropDownList
        /// with no selection reports its first item, so the default level is "1".
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control8(global::System.Web.UI.WebControls.ListItemCollection @__ctrl) {
            global::System.Web.UI.WebControls.ListItem @__ctrl1 = this.@__BuildControl__control9();
            @__ctrl.Add(@__ctrl1);
            global::System.Web.UI.WebControls.ListItem @__ctrl2 = this.@__BuildControl__control10();
            @__ctrl.Add(@__ctrl2);
            global::System.Web.UI.WebControls.ListItem @__ctrl3 = this.@__BuildControl__control11();
            @__ctrl.Add(@__ctrl3);
            global::System.Web.UI.WebControls.ListItem @__ctrl4 = this.@__BuildControl__control12();
            @__ctrl.Add(@__ctrl4);
            global::System.Web.UI.WebControls.ListItem @__ctrl5 = this.@__BuildControl__control13();
            @__ctrl.Add(@__ctrl5);
            global::System.Web.UI.WebControls.ListItem @__ctrl6 = this.@__BuildControl__control14();
            @__ctrl.Add(@__ctrl6);
            global::System.Web.UI.WebControls.ListItem @__ctrl7 = this.@__BuildControl__control15();
            @__ctrl.Add(@__ctrl7);
            global::System.Web.UI.WebControls.ListItem @__ctrl8 = this.@__BuildControl__control16();
            @__ctrl.Add(@__ctrl8);
            global::System.Web.UI.WebControls.ListItem @__ctrl9 = this.@__BuildControl__control17();
            @__ctrl.Add(@__ctrl9);
            global::System.Web.UI.WebControls.ListItem @__ctrl10 = this.@__BuildControl__control18();
            @__ctrl.Add(@__ctrl10);
            global::System.Web.UI.WebControls.ListItem @__ctrl11 = this.@__BuildControl__control19();
            @__ctrl.Add(@__ctrl11);
            global::System.Web.UI.WebControls.ListItem @__ctrl12 = this.@__BuildControl__control20();
            @__ctrl.Add(@__ctrl12);
            global::System.Web.UI.WebControls.ListItem @__ctrl13 = this.@__BuildControl__control21();
            @__ctrl.Add(@__ctrl13);
            global::System.Web.UI.WebControls.ListItem @__ctrl14 = this.@__BuildControl__control22();
            @__ctrl.Add(@__ctrl14);
            global::System.Web.UI.WebControls.ListItem @__ctrl15 = this.@__BuildControl__control23();
            @__ctrl.Add(@__ctrl15);
            global::System.Web.UI.WebControls.ListItem @__ctrl16 = this.@__BuildControl__control24();
            @__ctrl.Add(@__ctrl16);
            global::System.Web.UI.WebControls.ListItem @__ctrl17 = this.@__BuildControl__control25();
            @__ctrl.Add(@__ctrl17);
            global::System.Web.UI.WebControls.ListItem @__ctrl18 = this.@__BuildControl__control26();
            @__ctrl.Add(@__ctrl18);
            global::System.Web.UI.WebControls.ListItem @__ctrl19 = this.@__BuildControl__control27();
            @__ctrl.Add(@__ctrl19);
            global::System.Web.UI.WebControls.ListItem @__ctrl20 = this.@__BuildControl__control28();
            @__ctrl.Add(@__ctrl20);
        }
        
        /// <summary>
        /// Creates the level dropdown. Both custom validators name it as ControlToValidate, and
        /// since a dropdown with items always has a selected value, those validators are never
        /// skipped for empty input.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.DropDownList @__BuildControlddlUserLevel() {
            global::System.Web.UI.WebControls.DropDownList @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.DropDownList();
            this.ddlUserLevel = @__ctrl;
            
            #line 69 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 69 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Three names depend on this ID: ddlUserLevel here, and the ControlToValidate of
            // shiftsSelectionValidator and daysSelectionValidator, which must all stay in step.
            @__ctrl.ID = "ddlUserLevel";
            
            #line default
            #line hidden
            // The level items are added after the ID and skin; like the action list, they are
            // rebuilt on each request before posted values are applied.
            this.@__BuildControl__control8(@__ctrl.Items);
            return @__ctrl;
        }
        
        /// <summary>
        /// Configures the popup calendar of the start picker; it receives the picker's existing
        /// Calendar object instead of creating one.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control29(global::Telerik.Web.UI.RadCalendar @__ctrl) {
            
            #line 102 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "Calendar1";
            
            #line default
            #line hidden
            
            #line 102 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Weeks start on Sunday, matching the day checklist where Sunday carries value "0".
            @__ctrl.FirstDayOfWeek = System.Web.UI.WebControls.FirstDayOfWeek.Sunday;
            
            #line default
            #line hidden
            
            #line 102 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ShowRowHeaders = false;
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Configures the typed part of the start picker; it also works on an object the picker
        /// already owns.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control30(global::Telerik.Web.UI.RadDateInput @__ctrl) {
            
            #line 108 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "DateInput1";
            
            #line default
            #line hidden
            
            #line 108 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Both parse and display formats put the day first, so an entry such as 03/04 followed
            // by a year is read as the third day of the fourth month, not the fourth day of the
            // third.
            @__ctrl.DateFormat = "dd/MM/yyyy";
            
            #line default
            #line hidden
            
            #line 108 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.DisplayDateFormat = "dd/MM/yyyy";
            
            #line default
            #line hidden
            
            #line 108 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The border colour is built from separate red, green and blue components; the byte
            // casts keep each value within 0 to 255.
            @__ctrl.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(123)))), ((int)(((byte)(158)))), ((int)(((byte)(189)))));
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Creates the start date picker, stores it in txtStartDate, then configures its calendar
        /// and date input through two helper methods that receive the picker's own sub-objects.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::Telerik.Web.UI.RadDatePicker @__BuildControltxtStartDate() {
            global::Telerik.Web.UI.RadDatePicker @__ctrl;
            @__ctrl = new global::Telerik.Web.UI.RadDatePicker();
            this.txtStartDate = @__ctrl;
            
            #line 101 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.SkinID = "Web20";
            
            #line default
            #line hidden
            
            #line 101 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 101 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Two validators depend on this ID: txtStartDateValidator checks it directly and
            // CompareDatesValidator uses it as ControlToCompare.
            @__ctrl.ID = "txtStartDate";
            
            #line default
            #line hidden
            
            #line 101 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // A fixed 105-pixel width keeps the picker the same size as the end picker built
            // below.
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(105D, System.Web.UI.WebControls.UnitType.Pixel);
            
            #line default
            #line hidden
            
            #line 101 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // These class names are the only styling hooks left, since the embedded skins and base
            // stylesheet are switched off below.
            @__ctrl.CssClass = "RadCalendar_Office2007 RadPicker_Office2007";
            
            #line default
            #line hidden
            
            #line 101 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // With embedded skins, the base stylesheet and AJAX skin rendering all off, the
            // picker's look depends only on the CssClass names above and on stylesheets the page
            // loads, such as the RadCalendar.css link in this control's markup.
            @__ctrl.EnableEmbeddedBaseStylesheet = false;
            
            #line default
            #line hidden
            
            #line 101 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.EnableAjaxSkinRendering = false;
            
            #line default
            #line hidden
            
            #line 101 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.EnableEmbeddedSkins = false;
            
            #line default
            #line hidden
            
            #line 101 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // A list of font names acts as a fallback chain: the browser uses the first one it
            // has.
            @__ctrl.Font.Names = new string[] {
                    "Arial",
                    "Verdana",
                    "Tahoma"};
            
            #line default
            #line hidden
            // The calendar and date input are configured after the picker's own properties; they
            // are objects owned by the picker, so the helpers set values on them and add nothing
            // to the control tree.
            this.@__BuildControl__control29(@__ctrl.Calendar);
            this.@__BuildControl__control30(@__ctrl.DateInput);
            return @__ctrl;
        }
        
        /// <summary>
        /// Requires a start date. The validator reaches the picker by the ID in ControlToValidate,
        /// and an empty value fails with "Please select a start date".
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.RequiredFieldValidator @__BuildControltxtStartDateValidator() {
            global::System.Web.UI.WebControls.RequiredFieldValidator @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.RequiredFieldValidator();
            this.txtStartDateValidator = @__ctrl;
            
            #line 114 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 114 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "txtStartDateValidator";
            
            #line default
            #line hidden
            
            #line 114 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ControlToValidate = "txtStartDate";
            
            #line default
            #line hidden
            
            #line 114 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ErrorMessage = "Please select a start date";
            
            #line default
            #line hidden
            
            #line 114 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Display = global::System.Web.UI.WebControls.ValidatorDisplay.Dynamic;
            
            #line default
            #line hidden
            
            #line 114 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Same group as the other validators, so a missing start date blocks the assignment
            // check together with the rest.
            @__ctrl.ValidationGroup = "assignmentValidation";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Configures the end picker's calendar exactly as the start picker's, with Sunday first
        /// and no row headers, under its own ID.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control31(global::Telerik.Web.UI.RadCalendar @__ctrl) {
            
            #line 137 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "Calendar2";
            
            #line default
            #line hidden
            
            #line 137 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.FirstDayOfWeek = System.Web.UI.WebControls.FirstDayOfWeek.Sunday;
            
            #line default
            #line hidden
            
            #line 137 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ShowRowHeaders = false;
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Configures the end picker's date input with the same day-first formats as the start
        /// picker; CompareDatesValidator compares the two values, so reading both in the same way
        /// keeps the comparison meaningful.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control32(global::Telerik.Web.UI.RadDateInput @__ctrl) {
            
            #line 143 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "DateInput2";
            
            #line default
            #line hidden
            
            #line 143 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.DateFormat = "dd/MM/yyyy";
            
            #line default
            #line hidden
            
            #line 143 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.DisplayDateFormat = "dd/MM/yyyy";
            
            #line default
            #line hidden
            
            #line 143 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(123)))), ((int)(((byte)(158)))), ((int)(((byte)(189)))));
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Builds the end date picker like the start picker, storing it in txtEndDate with its own
        /// Calendar2 and DateInput2 sub-object IDs.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::Telerik.Web.UI.RadDatePicker @__BuildControltxtEndDate() {
            global::Telerik.Web.UI.RadDatePicker @__ctrl;
            @__ctrl = new global::Telerik.Web.UI.RadDatePicker();
            this.txtEndDate = @__ctrl;
            
            #line 136 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.SkinID = "Web20";
            
            #line default
            #line hidden
            
            #line 136 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 136 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Two validators depend on this ID: txtEndDateValidator checks it and
            // CompareDatesValidator uses it as ControlToValidate.
            @__ctrl.ID = "txtEndDate";
            
            #line default
            #line hidden
            
            #line 136 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(105D, System.Web.UI.WebControls.UnitType.Pixel);
            
            #line default
            #line hidden
            
            #line 136 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.CssClass = "RadCalendar_Office2007 RadPicker_Office2007";
            
            #line default
            #line hidden
            
            #line 136 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.EnableEmbeddedBaseStylesheet = false;
            
            #line default
            #line hidden
            
            #line 136 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.EnableAjaxSkinRendering = false;
            
            #line default
            #line hidden
            
            #line 136 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.EnableEmbeddedSkins = false;
            
            #line default
            #line hidden
            
            #line 136 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Font.Names = new string[] {
                    "Arial",
                    "Verdana",
                    "Tahoma"};
            
            #line default
            #line hidden
            // The helpers run last, after the picker's own settings, as with the start picker.
            this.@__BuildControl__control31(@__ctrl.Calendar);
            this.@__BuildControl__control32(@__ctrl.DateInput);
            return @__ctrl;
        }
        
        /// <summary>
        /// Requires an end date; an empty end picker fails with "Please select an end date".
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.RequiredFieldValidator @__BuildControltxtEndDateValidator() {
            global::System.Web.UI.WebControls.RequiredFieldValidator @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.RequiredFieldValidator();
            this.txtEndDateValidator = @__ctrl;
            
            #line 149 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 149 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "txtEndDateValidator";
            
            #line default
            #line hidden
            
            #line 149 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ControlToValidate = "txtEndDate";
            
            #line default
            #line hidden
            
            #line 149 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ErrorMessage = "Please select an end date";
            
            #line default
            #line hidden
            
            #line 149 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Display = global::System.Web.UI.WebControls.ValidatorDisplay.Dynamic;
            
            #line default
            #line hidden
            
            #line 149 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Same group again, so all date checks run with the user, shift and day checks.
            @__ctrl.ValidationGroup = "assignmentValidation";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the include checkbox for one repeater row. It runs once per row, so each row gets
        /// its own checkbox with the same ID, kept unique by the row's naming container.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.CheckBox @__BuildControl__control34() {
            global::System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CheckBox();
            
            #line 161 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The checkbox lives inside a template, so TemplateControl is set to this user control
            // to tie it to this control rather than to the repeater row.
            @__ctrl.TemplateControl = this;
            
            #line default
            #line hidden
            
            #line 161 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 161 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // To read a row's checkbox, look it up by this ID inside that row's RepeaterItem,
            // since every row repeats it.
            @__ctrl.ID = "chkShiftInclude";
            
            #line default
            #line hidden
            
            #line 161 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Starts checked, so every listed shift counts as included until the user clears it.
            @__ctrl.Checked = true;
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the start-time label of one row. Its text is not set here; it subscribes to
        /// DataBinding so the text is filled when the row is data-bound.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.Label @__BuildControl__control35() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            
            #line 164 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.TemplateControl = this;
            
            #line default
            #line hidden
            
            #line 164 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 164 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "lblShiftStart";
            
            #line default
            #line hidden
            
            #line 164 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The handler is attached per label, so each row's label fills from its own row's data
            // item.
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control35);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Fills a row's start label when the row is data-bound. The label's binding container is
        /// the RepeaterItem, whose DataItem is that row's source object; DataBinder.Eval reads its
        /// StartTime member by reflection, and the result is turned into text with the current
        /// culture. A null StartTime gives an empty string, and a source object with no StartTime
        /// makes Eval throw.
        /// </summary>
        public void @__DataBinding__control35(object sender, System.EventArgs e) {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = ((global::System.Web.UI.WebControls.Label)(sender));
            global::System.Web.UI.WebControls.RepeaterItem Container;
            // The cast requires the label to sit in a repeater row; in any other binding container
            // it throws InvalidCastException.
            Container = ((global::System.Web.UI.WebControls.RepeaterItem)(@__ctrl.BindingContainer));
            
            #line 164 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Example: a StartTime holding the string "08:00" shows as 08:00 unchanged, while a
            // number or date value is formatted with the current culture's rules.
            @__ctrl.Text = System.Convert.ToString(System.Web.UI.DataBinder.Eval(Container.DataItem, "StartTime"), System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Builds the end-time label of one row, bound the same way as the start label but to
        /// EndTime.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.Label @__BuildControl__control36() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            
            #line 165 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.TemplateControl = this;
            
            #line default
            #line hidden
            
            #line 165 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 165 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "lblShiftEnd";
            
            #line default
            #line hidden
            
            #line 165 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control36);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Fills a row's end label from EndTime by the same steps as the start handler; the two
        /// labels show each shift as start, then the literal dash added between them, then end.
        /// </summary>
        public void @__DataBinding__control36(object sender, System.EventArgs e) {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = ((global::System.Web.UI.WebControls.Label)(sender));
            global::System.Web.UI.WebControls.RepeaterItem Container;
            // Same cast as the start handler, so this label also has to stay directly inside a
            // repeater row.
            Container = ((global::System.Web.UI.WebControls.RepeaterItem)(@__ctrl.BindingContainer));
            
            #line 165 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = System.Convert.ToString(System.Web.UI.DataBinder.Eval(Container.DataItem, "EndTime"), System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Template method for repShifts rows. The repeater calls it once per item with that item
        /// as the container, and each call adds new controls in the order literal, checkbox, start
        /// label, dash literal, end label, closing literal, so every row renders in that order
        /// inside its own div.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control33(System.Web.UI.Control @__ctrl) {
            // Children go through IParserAccessor.AddParsedSubObject, the route parsed markup
            // uses, so literals and controls keep the order in which they are added.
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 159 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The opening div is added per row, so each row gets its own div, closed by the last
            // literal of this method.
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                                        <div>\r\n                                            "));
            
            #line default
            #line hidden
            global::System.Web.UI.WebControls.CheckBox @__ctrl1 = this.@__BuildControl__control34();
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line 163 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                                            "));
            
            #line default
            #line hidden
            global::System.Web.UI.WebControls.Label @__ctrl2 = this.@__BuildControl__control35();
            @__parser.AddParsedSubObject(@__ctrl2);
            
            #line 167 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The dash between the two labels is static text, so a row with empty start and end
            // values still shows a lone dash.
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                                            -\r\n                                            "));
            
            #line default
            #line hidden
            global::System.Web.UI.WebControls.Label @__ctrl3 = this.@__BuildControl__control36();
            @__parser.AddParsedSubObject(@__ctrl3);
            
            #line 169 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                                        </div>\r\n                                    "));
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Creates the shifts repeater with a compiled item template. Nothing in this class sets a
        /// data source or calls DataBind, so no rows appear until code elsewhere binds it.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.Repeater @__BuildControlrepShifts() {
            global::System.Web.UI.WebControls.Repeater @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Repeater();
            this.repShifts = @__ctrl;
            
            #line 155 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // CompiledTemplateBuilder wraps the template method as an ITemplate, so the repeater
            // can lay out each row by calling __BuildControl__control33 with the new RepeaterItem.
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control33));
            
            #line default
            #line hidden
            
            #line 155 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "repShifts";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Custom validator for the shift choice, run in the browser by validateShifts. It targets
        /// ddlUserLevel, whose value is never empty, so that function is always called rather than
        /// being skipped as empty input. No ServerValidate handler is attached here, and a
        /// CustomValidator with none reports valid on the server.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.CustomValidator @__BuildControlshiftsSelectionValidator() {
            global::System.Web.UI.WebControls.CustomValidator @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CustomValidator();
            this.shiftsSelectionValidator = @__ctrl;
            
            #line 176 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 176 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "shiftsSelectionValidator";
            
            #line default
            #line hidden
            
            #line 176 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ControlToValidate = "ddlUserLevel";
            
            #line default
            #line hidden
            
            #line 176 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ErrorMessage = "Please select at least one shift";
            
            #line default
            #line hidden
            
            #line 176 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Display = global::System.Web.UI.WebControls.ValidatorDisplay.Dynamic;
            
            #line default
            #line hidden
            
            #line 176 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // A client validation function receives the validator and an arguments object, and
            // reports the outcome by setting IsValid on that object.
            @__ctrl.ClientValidationFunction = "validateShifts";
            
            #line default
            #line hidden
            
            #line 176 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ValidationGroup = "assignmentValidation";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Day options all start selected, so by default every day is included; values follow
        /// System.DayOfWeek numbering, Monday "1" through Saturday "6".
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control38() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 188 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Selected = true;
            
            #line default
            #line hidden
            
            #line 188 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Monday";
            
            #line default
            #line hidden
            
            #line 188 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "1";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control39() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 189 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Selected = true;
            
            #line default
            #line hidden
            
            #line 189 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Tuesday";
            
            #line default
            #line hidden
            
            #line 189 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "2";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control40() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 190 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Selected = true;
            
            #line default
            #line hidden
            
            #line 190 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Wednesday";
            
            #line default
            #line hidden
            
            #line 190 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "3";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control41() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 191 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Selected = true;
            
            #line default
            #line hidden
            
            #line 191 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Thursday";
            
            #line default
            #line hidden
            
            #line 191 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "4";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control42() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 192 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Selected = true;
            
            #line default
            #line hidden
            
            #line 192 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Friday";
            
            #line default
            #line hidden
            
            #line 192 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "5";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control43() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 193 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Selected = true;
            
            #line default
            #line hidden
            
            #line 193 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Saturday";
            
            #line default
            #line hidden
            
            #line 193 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "6";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Sunday comes last in the list but carries value "0", matching DayOfWeek.Sunday, so
        /// (DayOfWeek)int.Parse(value) maps every option to its day despite the Monday-first order.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control44() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            
            #line 194 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Selected = true;
            
            #line default
            #line hidden
            
            #line 194 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Sunday";
            
            #line default
            #line hidden
            
            #line 194 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Value = "0";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Adds the seven day options Monday to Sunday. Index and value differ, for example index 0
        /// is Monday with value "1" and index 6 is Sunday with value "0", so code must read Value,
        /// not the index, to get the day number.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control37(global::System.Web.UI.WebControls.ListItemCollection @__ctrl) {
            global::System.Web.UI.WebControls.ListItem @__ctrl1 = this.@__BuildControl__control38();
            @__ctrl.Add(@__ctrl1);
            global::System.Web.UI.WebControls.ListItem @__ctrl2 = this.@__BuildControl__control39();
            @__ctrl.Add(@__ctrl2);
            global::System.Web.UI.WebControls.ListItem @__ctrl3 = this.@__BuildControl__control40();
            @__ctrl.Add(@__ctrl3);
            global::System.Web.UI.WebControls.ListItem @__ctrl4 = this.@__BuildControl__control41();
            @__ctrl.Add(@__ctrl4);
            global::System.Web.UI.WebControls.ListItem @__ctrl5 = this.@__BuildControl__control42();
            @__ctrl.Add(@__ctrl5);
            global::System.Web.UI.WebControls.ListItem @__ctrl6 = this.@__BuildControl__control43();
            @__ctrl.Add(@__ctrl6);
            global::System.Web.UI.WebControls.ListItem @__ctrl7 = this.@__BuildControl__control44();
            @__ctrl.Add(@__ctrl7);
        }
        
        /// <summary>
        /// Creates the days checklist at a fixed width. It can hold several selected items at once,
        /// so code reading it walks Items and checks Selected on each.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.CheckBoxList @__BuildControlcblDaysOfWeek() {
            global::System.Web.UI.WebControls.CheckBoxList @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CheckBoxList();
            this.cblDaysOfWeek = @__ctrl;
            
            #line 184 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 184 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "cblDaysOfWeek";
            
            #line default
            #line hidden
            
            #line 184 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(100D, System.Web.UI.WebControls.UnitType.Pixel);
            
            #line default
            #line hidden
            // The days are added on every request, before posted data is applied, so the user's
            // ticks are matched against these seven items.
            this.@__BuildControl__control37(@__ctrl.Items);
            return @__ctrl;
        }
        
        /// <summary>
        /// Custom validator for the day choice, run in the browser by validateDays. Like the shift
        /// validator it targets ddlUserLevel, whose value is never empty, so the function always
        /// runs. It attaches no ServerValidate handler either.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.CustomValidator @__BuildControldaysSelectionValidator() {
            global::System.Web.UI.WebControls.CustomValidator @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CustomValidator();
            this.daysSelectionValidator = @__ctrl;
            
            #line 199 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 199 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "daysSelectionValidator";
            
            #line default
            #line hidden
            
            #line 199 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ControlToValidate = "ddlUserLevel";
            
            #line default
            #line hidden
            
            #line 199 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ErrorMessage = "Please select at least one day";
            
            #line default
            #line hidden
            
            #line 199 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Display = global::System.Web.UI.WebControls.ValidatorDisplay.Dynamic;
            
            #line default
            #line hidden
            
            #line 199 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ClientValidationFunction = "validateDays";
            
            #line default
            #line hidden
            
            #line 199 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ValidationGroup = "assignmentValidation";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Checks that the end date is on or after the start date, compared as dates rather than
        /// text. Example: a start on the 10th and an end on the 9th of the same month fail with its
        /// message, and equal dates pass. If either picker is empty the comparison is skipped and
        /// reports valid, so a missing date is caught only by the RequiredFieldValidators.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.CompareValidator @__BuildControlCompareDatesValidator() {
            global::System.Web.UI.WebControls.CompareValidator @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CompareValidator();
            this.CompareDatesValidator = @__ctrl;
            
            #line 206 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 206 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "CompareDatesValidator";
            
            #line default
            #line hidden
            
            #line 206 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ControlToValidate = "txtEndDate";
            
            #line default
            #line hidden
            
            #line 206 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ControlToCompare = "txtStartDate";
            
            #line default
            #line hidden
            
            #line 206 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Operator = System.Web.UI.WebControls.ValidationCompareOperator.GreaterThanEqual;
            
            #line default
            #line hidden
            
            #line 206 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // With Type set to Date both values are parsed before comparing, and an end value that
            // cannot be read as a date fails the check.
            @__ctrl.Type = System.Web.UI.WebControls.ValidationDataType.Date;
            
            #line default
            #line hidden
            
            #line 206 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ErrorMessage = "End time cannot be earlier than start time";
            
            #line default
            #line hidden
            
            #line 206 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Display = global::System.Web.UI.WebControls.ValidatorDisplay.Dynamic;
            
            #line default
            #line hidden
            
            #line 206 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ValidationGroup = "assignmentValidation";
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the HTML Cancel button. Its type attribute is button, so it does not submit the
        /// form by itself; because ServerClick has a handler, the control renders postback script
        /// that raises btnCancel_Click on the server.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.HtmlControls.HtmlInputButton @__BuildControlbtnCancel() {
            global::System.Web.UI.HtmlControls.HtmlInputButton @__ctrl;
            @__ctrl = new global::System.Web.UI.HtmlControls.HtmlInputButton();
            this.btnCancel = @__ctrl;
            
            #line 209 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "btnCancel";
            
            #line default
            #line hidden
            
            #line 209 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("type", "button");
            
            #line 209 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // For an HTML input button, Value is the caption the user sees.
            @__ctrl.Value = "Cancel";
            
            #line default
            #line hidden
            
            #line 209 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("class", "BlueButtonFixWidth");
            
            #line default
            #line hidden
            
            #line 209 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Validation is off for this button, so cancelling works even when the form fails
            // every validator.
            @__ctrl.CausesValidation = false;
            
            #line default
            #line hidden
            
            #line 209 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ServerClick += new System.EventHandler(this.btnCancel_Click);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the Ok button. SkinID comes before ApplyStyleSheetSkin so the skin lookup uses
        /// it, and the later settings override what the skin sets.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.Button @__BuildControlbtnOk() {
            global::System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Button();
            this.btnOk = @__ctrl;
            
            #line 218 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.SkinID = "BlueButtonWithFixWidth";
            
            #line default
            #line hidden
            
            #line 218 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            
            #line 218 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.ID = "btnOk";
            
            #line default
            #line hidden
            
            #line 218 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__ctrl.Text = "Ok";
            
            #line default
            #line hidden
            
            #line 218 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("class", "BlueButton");
            
            #line default
            #line hidden
            
            #line 218 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Without submit behavior the button renders as a plain button whose onclick runs
            // OnClientClick and then the postback script.
            @__ctrl.UseSubmitBehavior = false;
            
            #line default
            #line hidden
            
            #line 218 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The client code ends with return false, so the postback script placed after it never
            // runs on a click; ShiftAssignmentSubmit in the browser handles the click instead.
            @__ctrl.OnClientClick = "ShiftAssignmentSubmit();return false;";
            
            #line default
            #line hidden
            
            #line 218 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // btnOk_Click runs only on a postback whose event target is this button. The button
            // sets no ValidationGroup, so such a postback validates the empty group, not
            // assignmentValidation.
            @__ctrl.Click += new System.EventHandler(this.btnOk_Click);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds this control's children in render order, alternating static markup with controls
        /// from the builder methods; reordering these calls reorders the rendered output.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControlTree(usercontrols_shiftassignment_ascx @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 38 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The stylesheet links are plain literal text, so the browser resolves their relative
            // paths against the requesting page's URL, not this control's folder.
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n<link rel=\"Stylesheet\" href=\"../Style/BlueTable.css\" />\r\n<link rel=\"Stylesheet\" h" +
                        "ref=\"../Style/RadCalendar.css\" />\r\n\r\n"));
            
            #line default
            #line hidden
            
            #line 41 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The proxy renders no visible markup; it only carries the script reference to the
            // page's ScriptManager.
            global::System.Web.UI.ScriptManagerProxy @__ctrl1 = this.@__BuildControl__control2();
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line 43 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Literal markup opens the main container div that the later literals and controls sit
            // inside.
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n<div style=\"padding-top: 5px; font-family: Tahoma; font-size: 11px;\" align=\"c" +
                        "enter\"\r\n    id=\"mainShiftAssignment\">\r\n    "));
            
            #line default
            #line hidden
            
            #line 46 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            global::System.Web.UI.WebControls.Label @__ctrl2 = this.@__BuildControllblNote();
            @__parser.AddParsedSubObject(@__ctrl2);
            
            #line 46 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // CreateResourceBasedLiteralControl takes an offset, a length and an ASCII-only flag
            // for the shared string resource. Here 16104 plus 608 ends at 16712, exactly where the
            // next slice starts, so the slices run back to back through the resource.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(16104, 608, true));
            
            #line default
            #line hidden
            
            #line 47 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            global::System.Web.UI.WebControls.Label @__ctrl3 = this.@__BuildControllblHeader();
            @__parser.AddParsedSubObject(@__ctrl3);
            
            #line 47 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Next slice: 16712 plus 1855 gives 18567, the offset used after the action list.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(16712, 1855, true));
            
            #line default
            #line hidden
            
            #line 49 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            global::System.Web.UI.WebControls.RadioButtonList @__ctrl4 = this.@__BuildControlrblActionType();
            @__parser.AddParsedSubObject(@__ctrl4);
            
            #line 49 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // 18567 plus 1476 gives 20043, the offset of the slice after the user validator.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(18567, 1476, true));
            
            #line default
            #line hidden
            
            #line 51 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            global::System.Web.UI.WebControls.DropDownList @__ctrl5 = this.@__BuildControlddlUsers();
            @__parser.AddParsedSubObject(@__ctrl5);
            
            #line 53 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                            <div style=\"width: 100px;\">\r\n                               " +
                        " "));
            
            #line default
            #line hidden
            
            #line 57 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The user validator follows the dropdown in its own 100-pixel div, so its dynamic
            // message appears next to the field it checks.
            global::System.Web.UI.WebControls.RequiredFieldValidator @__ctrl6 = this.@__BuildControlddlUserValidator();
            @__parser.AddParsedSubObject(@__ctrl6);
            
            #line 57 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // 20043 plus 1033 gives 21076, the offset of the slice after the level dropdown.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(20043, 1033, true));
            
            #line default
            #line hidden
            
            #line 60 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            global::System.Web.UI.WebControls.DropDownList @__ctrl7 = this.@__BuildControlddlUserLevel();
            @__parser.AddParsedSubObject(@__ctrl7);
            
            #line 63 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // 21076 plus 1021 gives 22097, the offset of the slice after the start date validator.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(21076, 1021, true));
            
            #line default
            #line hidden
            
            #line 87 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The start picker is added before its validator, and the validator resolves it by ID
            // when validation runs.
            global::Telerik.Web.UI.RadDatePicker @__ctrl8 = this.@__BuildControltxtStartDate();
            @__parser.AddParsedSubObject(@__ctrl8);
            
            #line 120 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                            <div style=\"width: 100px;\">\r\n                               " +
                        " "));
            
            #line default
            #line hidden
            
            #line 123 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            global::System.Web.UI.WebControls.RequiredFieldValidator @__ctrl9 = this.@__BuildControltxtStartDateValidator();
            @__parser.AddParsedSubObject(@__ctrl9);
            
            #line 123 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // 22097 plus 1089 gives 23186, the offset of the slice after the end date validator.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(22097, 1089, true));
            
            #line default
            #line hidden
            
            #line 122 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The end picker follows the start picker's markup, with its own validator in a
            // 100-pixel div after it.
            global::Telerik.Web.UI.RadDatePicker @__ctrl10 = this.@__BuildControltxtEndDate();
            @__parser.AddParsedSubObject(@__ctrl10);
            
            #line 127 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                            <div style=\"width: 100px;\">\r\n                               " +
                        " "));
            
            #line default
            #line hidden
            
            #line 130 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            global::System.Web.UI.WebControls.RequiredFieldValidator @__ctrl11 = this.@__BuildControltxtEndDateValidator();
            @__parser.AddParsedSubObject(@__ctrl11);
            
            #line 130 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // 23186 plus 1449 gives 24635, the offset of the slice after the shifts validator.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(23186, 1449, true));
            
            #line default
            #line hidden
            
            #line 131 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The repeater is placed inside a fieldset that the next literal closes, so all shift
            // rows render within that frame.
            global::System.Web.UI.WebControls.Repeater @__ctrl12 = this.@__BuildControlrepShifts();
            @__parser.AddParsedSubObject(@__ctrl12);
            
            #line 173 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                            </fieldset>\r\n                            <div style=" +
                        "\"width: 90px;\">\r\n                                "));
            
            #line default
            #line hidden
            
            #line 176 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            global::System.Web.UI.WebControls.CustomValidator @__ctrl13 = this.@__BuildControlshiftsSelectionValidator();
            @__parser.AddParsedSubObject(@__ctrl13);
            
            #line 176 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // 24635 plus 1421 gives 26056, the offset of the slice after the days validator.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(24635, 1421, true));
            
            #line default
            #line hidden
            
            #line 181 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The days checklist also sits in a fieldset, closed by the literal that follows it.
            global::System.Web.UI.WebControls.CheckBoxList @__ctrl14 = this.@__BuildControlcblDaysOfWeek();
            @__parser.AddParsedSubObject(@__ctrl14);
            
            #line 195 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                            </fieldset>\r\n                            <div style=" +
                        "\"width: 100px;\">\r\n                    "));
            
            #line default
            #line hidden
            
            #line 199 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            global::System.Web.UI.WebControls.CustomValidator @__ctrl15 = this.@__BuildControldaysSelectionValidator();
            @__parser.AddParsedSubObject(@__ctrl15);
            
            #line 202 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // 26056 plus 615 gives 26671, the offset of the last slice, used after the Ok button.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(26056, 615, true));
            
            #line default
            #line hidden
            
            #line 208 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // CompareDatesValidator comes after both pickers and their validators; it finds both
            // pickers by ID within this control when validation runs.
            global::System.Web.UI.WebControls.CompareValidator @__ctrl16 = this.@__BuildControlCompareDatesValidator();
            @__parser.AddParsedSubObject(@__ctrl16);
            
            #line 208 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                </div>\r\n                \r\n                <div>\r\n                    "));
            
            #line default
            #line hidden
            
            #line 210 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // The two buttons are separated by a spacer image in the literal that follows Cancel.
            global::System.Web.UI.HtmlControls.HtmlInputButton @__ctrl17 = this.@__BuildControlbtnCancel();
            @__parser.AddParsedSubObject(@__ctrl17);
            
            #line 213 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    <img src=\"../Images/General/spacer.gif\" alt=\"\" width=\"" +
                        "5px\" />\r\n                    "));
            
            #line default
            #line hidden
            
            #line 218 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            global::System.Web.UI.WebControls.Button @__ctrl18 = this.@__BuildControlbtnOk();
            @__parser.AddParsedSubObject(@__ctrl18);
            
            #line 219 "D:\Project7.2.0\eyeShare\ralroVik\UserControls\ShiftAssignment.ascx"
            // Final slice: 26671 plus 1343 ends at 28014, the highest offset this control reads
            // from the resource.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(26671, 1343, true));
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Runs before the control's life cycle begins. The base goes first, then the instance is
        /// pointed at the shared resource at offset 0, and only then is the tree built, because
        /// every resource-based literal in __BuildControlTree reads through that pointer and
        /// building earlier would leave them without their markup.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(global::ASP.usercontrols_shiftassignment_ascx.@__stringResource, 0);
            // Passing this builds the children straight onto the user control itself, so every
            // field set by the builders refers to a control in this instance's tree.
            this.@__BuildControlTree(this);
        }
    }
}

#pragma warning restore 1591
