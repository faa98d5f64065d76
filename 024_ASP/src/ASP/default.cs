#pragma warning disable 1591

namespace ASP {
    
    
    /// <summary>
    ///Default class.
    ///</summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Web.Compilation.ThemeBuildProvider", "10.0.0.0")]
    public class @default : global::System.Web.UI.PageTheme {
        
        /// <summary>
        /// Maps each skin key to its ControlSkin. It is filled only in the constructor, and
        /// ControlSkins returns this same instance.
        /// </summary>
        private global::System.Collections.Specialized.HybridDictionary __controlSkins;
        
        /// <summary>
        /// App-relative paths returned by LinkedStyleSheets. The "~" prefix makes them resolve from
        /// the application root, not from the folder of the page that asks for them.
        /// </summary>
        private string[] __linkedStyleSheets;
        
        /// <summary>
        /// Shared by all instances. The constructor sets it to true the first time it runs.
        /// </summary>
        private static bool __initialized;

        /// <summary>
        /// Each key combines a control type with a SkinID. An empty SkinID, as here, makes this the
        /// default skin for Label, used by any Label that sets no SkinID. Each key must be
        /// registered with a build method that casts to the same type.
        /// </summary>
        private static object __BuildControl__control2_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.Label), "");
        /// <summary>
        /// A Label chooses this entry with SkinID "Header". The SkinID and the CSS class it
        /// receives ("LabelHeader") are different strings, so searching the stylesheets for the
        /// SkinID will not find the rule.
        /// </summary>
        private static object __BuildControl__control3_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.Label), "Header");
        private static object __BuildControl__control4_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.Label), "BoldLabel");
        private static object __BuildControl__control5_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.Label), "Note");
        private static object __BuildControl__control6_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.Label), "Notification");
        /// <summary>
        /// Default skin for TextBox. A TextBox without a SkinID gets the class LargeTextBox, while
        /// MediumTextBox and SmallTextBox must be requested by SkinID.
        /// </summary>
        private static object __BuildControl__control7_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.TextBox), "");
        private static object __BuildControl__control8_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.TextBox), "MediumTextBox");
        private static object __BuildControl__control9_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.TextBox), "SmallTextBox");
        /// <summary>
        /// Image has only this named skin and no default. An Image with an empty SkinID has no key
        /// here and gets no class from this theme.
        /// </summary>
        private static object __BuildControl__control10_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.Image), "ImageSkin");
        private static object __BuildControl__control11_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.DropDownList), "");
        private static object __BuildControl__control12_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.DropDownList), "LargeDropDown");
        private static object __BuildControl__control13_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.DropDownList), "SmallDropDown");
        private static object __BuildControl__control14_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.ListBox), "");
        /// <summary>
        /// The SkinID here is BlueButtonWithFixWidth, but the class set by its build method is
        /// BlueButtonFixWidth, without "With".
        /// </summary>
        private static object __BuildControl__control15_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.Button), "BlueButtonWithFixWidth");
        private static object __BuildControl__control16_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.Button), "");
        /// <summary>
        /// Together with the two keys above, this gives Button three skins. A Button's SkinID
        /// selects exactly one of them, because each key maps to a single entry and skins do not
        /// combine.
        /// </summary>
        private static object __BuildControl__control17_skinKey = global::System.Web.UI.PageTheme.CreateSkinKey(typeof(global::System.Web.UI.WebControls.Button), "HiddenControl");
        
        /// <summary>
        ///Default Constructor.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public @default() {
            // The initial size of 16 matches the sixteen entries added below. It is only a sizing
            // hint, and the dictionary grows if more skins are added.
            this.__controlSkins = new global::System.Collections.Specialized.HybridDictionary(16);
            // Both stylesheet paths point into the default theme folder, matching the folder
            // reported by AppRelativeTemplateSourceDirectory.
            this.__linkedStyleSheets = new string[] {
                    "~/App_Themes/default/Backgrounds.css",
                    "~/App_Themes/default/Controls.css"};
            // The key, the ControlSkin type and the cast inside the build method must all name the
            // same control type. If a Label key were paired with a method that casts to TextBox,
            // applying the skin would throw InvalidCastException. Writing through the indexer
            // means a repeated key silently replaces the earlier entry, where Add would throw.
            this.__controlSkins[__BuildControl__control2_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.Label), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control2));
            this.__controlSkins[__BuildControl__control3_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.Label), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control3));
            this.__controlSkins[__BuildControl__control4_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.Label), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control4));
            this.__controlSkins[__BuildControl__control5_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.Label), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control5));
            this.__controlSkins[__BuildControl__control6_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.Label), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control6));
            this.__controlSkins[__BuildControl__control7_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.TextBox), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control7));
            this.__controlSkins[__BuildControl__control8_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.TextBox), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control8));
            this.__controlSkins[__BuildControl__control9_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.TextBox), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control9));
            // ControlSkin records Image as its target type. The key decides which controls receive
            // the skin, and the delegate does the styling.
            this.__controlSkins[__BuildControl__control10_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.Image), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control10));
            this.__controlSkins[__BuildControl__control11_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.DropDownList), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control11));
            this.__controlSkins[__BuildControl__control12_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.DropDownList), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control12));
            this.__controlSkins[__BuildControl__control13_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.DropDownList), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control13));
            this.__controlSkins[__BuildControl__control14_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.ListBox), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control14));
            this.__controlSkins[__BuildControl__control15_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.Button), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control15));
            this.__controlSkins[__BuildControl__control16_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.Button), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control16));
            this.__controlSkins[__BuildControl__control17_skinKey] = new global::System.Web.UI.ControlSkin(typeof(global::System.Web.UI.WebControls.Button), new global::System.Web.UI.ControlSkinDelegate(__BuildControl__control17));
            // The flag only ever changes from false to true, so every construction after the first
            // skips the assignment.
            if ((ASP.@default.__initialized == false)) {
                ASP.@default.__initialized = true;
            }
        }
        
        /// <summary>
        /// Gives the theme's folder as a fixed string rather than computing it from the running
        /// application's virtual path.
        /// </summary>
        protected override string AppRelativeTemplateSourceDirectory {
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            get {
                return "/ralroVikWebsite/App_Themes/default/";
            }
        }
        
        /// <summary>
        ///Gets the ControlSkins of the Theme.
        ///</summary>
        protected override global::System.Collections.IDictionary ControlSkins {
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            get {
                // Returns the dictionary built in the constructor, not a copy, so the framework
                // looks up exactly those sixteen entries.
                return this.__controlSkins;
            }
        }
        
        /// <summary>
        ///Gets the LinkedStyleSheets of the Theme.
        ///</summary>
        protected override string[] LinkedStyleSheets {
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            get {
                // Returns the same array on every call, so any change a caller made to its
                // elements would be seen on later calls.
                return this.__linkedStyleSheets;
            }
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="Label"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control2(global::System.Web.UI.Control ctrl) {
            // The cast throws InvalidCastException if this method runs on anything other than a
            // Label. The constructor registers it only under a Label key with typeof(Label), which
            // keeps the types matched.
            global::System.Web.UI.WebControls.Label __ctrl = ((global::System.Web.UI.WebControls.Label)(ctrl));
            // Plain "Label" class for Labels without a SkinID. The Bold, Note and Notification
            // skins below repeat this class and add a second one.
            __ctrl.CssClass = "Label";
            // Returns the control it was given, now styled. No new control is created.
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="Label"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control3(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.Label __ctrl = ((global::System.Web.UI.WebControls.Label)(ctrl));
            // "LabelHeader" is a single class. Unlike the Bold, Note and Notification skins, it
            // does not include the base "Label" class.
            __ctrl.CssClass = "LabelHeader";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="Label"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control4(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.Label __ctrl = ((global::System.Web.UI.WebControls.Label)(ctrl));
            // The value holds two space-separated class names, so the rendered element carries
            // both Label and Bold, and rules for either class apply.
            __ctrl.CssClass = "Label Bold";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="Label"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control5(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.Label __ctrl = ((global::System.Web.UI.WebControls.Label)(ctrl));
            // Uses the same two-class pattern, Label plus Note, so the base Label rules still
            // apply.
            __ctrl.CssClass = "Label Note";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="Label"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control6(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.Label __ctrl = ((global::System.Web.UI.WebControls.Label)(ctrl));
            // Label plus Notification, again keeping the base Label class.
            __ctrl.CssClass = "Label Notification";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="TextBox"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control7(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.TextBox __ctrl = ((global::System.Web.UI.WebControls.TextBox)(ctrl));
            // Default TextBox class. Every TextBox without a SkinID is rendered with LargeTextBox.
            __ctrl.CssClass = "LargeTextBox";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="TextBox"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control8(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.TextBox __ctrl = ((global::System.Web.UI.WebControls.TextBox)(ctrl));
            // Here the CSS class matches the SkinID of the key it is registered under.
            __ctrl.CssClass = "MediumTextBox";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="TextBox"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control9(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.TextBox __ctrl = ((global::System.Web.UI.WebControls.TextBox)(ctrl));
            // SkinID and CSS class match here as well. This is the third of the three TextBox
            // skins.
            __ctrl.CssClass = "SmallTextBox";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="Image"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control10(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.Image __ctrl = ((global::System.Web.UI.WebControls.Image)(ctrl));
            // The class differs from the SkinID ImageSkin. Only Images that set that SkinID are
            // styled.
            __ctrl.CssClass = "Image";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="DropDownList"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control11(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.DropDownList __ctrl = ((global::System.Web.UI.WebControls.DropDownList)(ctrl));
            // Default DropDownList class, used when a DropDownList sets no SkinID.
            __ctrl.CssClass = "DropDown";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="DropDownList"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control12(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.DropDownList __ctrl = ((global::System.Web.UI.WebControls.DropDownList)(ctrl));
            // Class matches its SkinID, LargeDropDown.
            __ctrl.CssClass = "LargeDropDown";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="DropDownList"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control13(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.DropDownList __ctrl = ((global::System.Web.UI.WebControls.DropDownList)(ctrl));
            // Class matches its SkinID, SmallDropDown.
            __ctrl.CssClass = "SmallDropDown";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="ListBox"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control14(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.ListBox __ctrl = ((global::System.Web.UI.WebControls.ListBox)(ctrl));
            // ListBox has only this default skin. Every ListBox without a SkinID gets it, and a
            // ListBox with any other SkinID gets nothing from this theme.
            __ctrl.CssClass = "ListBox";
            return __ctrl;
        }

        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="Button"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control15(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.Button __ctrl = ((global::System.Web.UI.WebControls.Button)(ctrl));
            // The class drops "With" from the SkinID, so stylesheet rules must use
            // BlueButtonFixWidth.
            __ctrl.CssClass = "BlueButtonFixWidth";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="Button"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control16(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.Button __ctrl = ((global::System.Web.UI.WebControls.Button)(ctrl));
            // Default Button class, used by any Button without a SkinID.
            __ctrl.CssClass = "BlueButton";
            return __ctrl;
        }
        
        /// <summary>
        ///Builds the control tree for <input id="ctrl" type="Button"></input> control.
        ///</summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.Control __BuildControl__control17(global::System.Web.UI.Control ctrl) {
            global::System.Web.UI.WebControls.Button __ctrl = ((global::System.Web.UI.WebControls.Button)(ctrl));
            // Only sets a class, so the button is still rendered and posts back as usual. How it
            // looks, including whether it is hidden, depends entirely on the stylesheet rules for
            // HiddenControl. Setting Visible to false, by contrast, would stop it from rendering.
            __ctrl.CssClass = "HiddenControl";
            return __ctrl;
        }
    }
}
#pragma warning restore 1591
