/*
 * Builds the sign-in page at ~/Pages/Login.aspx on top of the Login class. FrameworkInitialize
 * sets the string resource pointer and calls __BuildControlTree. That method fixes the culture to
 * en-US, then adds a head with a title and two stylesheet links, and a form. __BuildControlform1
 * calls one builder per control in document order and interleaves them with literal markup and
 * resource slices, so the order of its calls is the order of the rendered HTML. The builders also
 * store each control in its field, wire btnLogin to btnLogin_Click, and pair each required-field
 * validator with a callout extender by ID.
 */
namespace ASP {
    using System;
    using System.Drawing;
    using System.Web;
    using System.Web.Caching;
    using System.Web.Profile;
    using System.Web.Security;
    using System.Web.SessionState;
    using System.Web.UI;
    using System.Web.UI.HtmlControls;
    using System.Web.UI.WebControls;
    using System.Web.UI.WebControls.WebParts;
    
    
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class pages_login_aspx : global::Login, System.Web.IHttpHandler {
        
        /// <summary>
        /// While false, the constructor reads the string resource and dependency list into the
        /// static fields below. Every later instance reuses those values.
        /// </summary>
        private static bool @__initialized;
        
        private static object @__stringResource;
        
        private static object @__fileDependencies;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public pages_login_aspx() {
            string[] dependencies;
            this.AppRelativeVirtualPath = "~/Pages/Login.aspx";
            if ((ASP.pages_login_aspx.@__initialized == false)) {
                ASP.pages_login_aspx.@__stringResource = this.ReadStringResource();
                dependencies = new string[2];
                dependencies[0] = "~/Pages/Login.aspx";
                dependencies[1] = "~/Pages/Login.aspx.cs";
                // Covers the markup file and its code-behind file. FrameworkInitialize attaches
                // the list to every instance.
                ASP.pages_login_aspx.@__fileDependencies = this.GetWrappedFileDependencies(dependencies);
                ASP.pages_login_aspx.@__initialized = true;
            }
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlTitle @__BuildControl__control3() {
            System.Web.UI.HtmlControls.HtmlTitle @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlTitle();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("eyeShare Reporting Services Sign in"));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlLink @__BuildControl__control4() {
            System.Web.UI.HtmlControls.HtmlLink @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlLink();
            // Relative href resolved against the page's folder, so it reaches the Style folder
            // beside Pages. Moving the page changes what it points to.
            @__ctrl.Href = "../Style/MainCSS.css";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("rel", "stylesheet");
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("type", "text/css");
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlLink @__BuildControl__control5() {
            System.Web.UI.HtmlControls.HtmlLink @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlLink();
            @__ctrl.Href = "../Style/BlueTable.css";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("rel", "Stylesheet");
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("type", "text/css");
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlHead @__BuildControl__control2() {
            System.Web.UI.HtmlControls.HtmlHead @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlHead("head");
            System.Web.UI.HtmlControls.HtmlTitle @__ctrl1 = this.@__BuildControl__control3();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(@__ctrl1);
            System.Web.UI.HtmlControls.HtmlLink @__ctrl2 = this.@__BuildControl__control4();
            @__parser.AddParsedSubObject(@__ctrl2);
            System.Web.UI.HtmlControls.HtmlLink @__ctrl3 = this.@__BuildControl__control5();
            @__parser.AddParsedSubObject(@__ctrl3);
            // Slice at offset 3049, length 294, ending at 3343, which is where the form's first
            // slice starts. The slices in this file run back to back up to 8065 (7000 + 1065).
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(3049, 294, true));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.ScriptManager @__BuildControlScriptManager1() {
            System.Web.UI.ScriptManager @__ctrl;
            @__ctrl = new System.Web.UI.ScriptManager();
            // The ScriptManager is added to the form ahead of both callout extenders, because they
            // need one on the page to register their client scripts.
            this.ScriptManager1 = @__ctrl;
            @__ctrl.ID = "ScriptManager1";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Panel @__BuildControlpnlSessionTimeout() {
            System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Panel();
            this.pnlSessionTimeout = @__ctrl;
            // Applies the page's stylesheet theme skin first, so the properties set on the
            // following lines take precedence over the skin.
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "pnlSessionTimeout";
            @__ctrl.CssClass = "error_label";
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));

            // Visible is left at its default here, so this timeout message renders unless other
            // code hides the panel.
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                 <div>You have been logged out because your session has timed out! Please log" +
                        " in again</div>\r\n                 "));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControllblUSerName() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            this.lblUSerName = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblUSerName";
            @__ctrl.Text = "Username";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TextBox @__BuildControltxtUsername() {
            System.Web.UI.WebControls.TextBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TextBox();
            this.txtUsername = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "txtUsername";
            // Fixed width of 150 pixels, the same as txtPassword, so the two inputs line up.
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.RequiredFieldValidator @__BuildControlrfvUsername() {
            System.Web.UI.WebControls.RequiredFieldValidator @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.RequiredFieldValidator();
            this.rfvUsername = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "rfvUsername";
            // With Display set to None, the validator renders no inline text. This ErrorMessage,
            // including its bold and line-break markup, is shown only through the callout extender
            // that targets this validator.
            @__ctrl.ErrorMessage = "<b>Required field</b><br />Username is required.";
            // Refers to the text box by its ID string, so it must stay equal to the ID set in
            // __BuildControltxtUsername. Renaming one without the other breaks validation.
            @__ctrl.ControlToValidate = "txtUsername";
            @__ctrl.Display = System.Web.UI.WebControls.ValidatorDisplay.None;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private AjaxControlToolkit.ValidatorCalloutExtender @__BuildControlrfvUsernameE() {
            AjaxControlToolkit.ValidatorCalloutExtender @__ctrl;
            @__ctrl = new AjaxControlToolkit.ValidatorCalloutExtender();
            this.rfvUsernameE = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "rfvUsernameE";
            // Linked by validator ID string, not by reference. Renaming rfvUsername means changing
            // this value too.
            @__ctrl.TargetControlID = "rfvUsername";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControllblPassword() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            this.lblPassword = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblPassword";
            @__ctrl.Text = "Password";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TextBox @__BuildControltxtPassword() {
            System.Web.UI.WebControls.TextBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TextBox();
            this.txtPassword = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "txtPassword";
            // Password mode renders an input of type password, and the typed value is not written
            // back into the page after a postback.
            @__ctrl.TextMode = System.Web.UI.WebControls.TextBoxMode.Password;
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(150D, System.Web.UI.WebControls.UnitType.Pixel);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.RequiredFieldValidator @__BuildControlrfvPassword() {
            System.Web.UI.WebControls.RequiredFieldValidator @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.RequiredFieldValidator();
            this.rfvPassword = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "rfvPassword";
            @__ctrl.ErrorMessage = "<b>Required field</b><br />Password is required.";
            // Must match the ID set in __BuildControltxtPassword. Otherwise this validator points
            // at a control that does not exist.
            @__ctrl.ControlToValidate = "txtPassword";
            @__ctrl.Display = System.Web.UI.WebControls.ValidatorDisplay.None;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private AjaxControlToolkit.ValidatorCalloutExtender @__BuildControlrfvPassowrdE() {
            AjaxControlToolkit.ValidatorCalloutExtender @__ctrl;
            @__ctrl = new AjaxControlToolkit.ValidatorCalloutExtender();
            this.rfvPassowrdE = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "rfvPassowrdE";
            // Targets rfvPassword by ID, so the password callout shows the ErrorMessage set in
            // __BuildControlrfvPassword.
            @__ctrl.TargetControlID = "rfvPassword";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControllblLoginError() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            this.lblLoginError = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblLoginError";
            // Starts hidden with a fixed message, so nothing shows unless Visible is set to true
            // later in the request.
            @__ctrl.Text = "Unable to login. Error in username or password.";
            @__ctrl.ForeColor = System.Drawing.Color.Red;
            @__ctrl.Visible = false;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Button @__BuildControlbtnLogin() {
            System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Button();
            this.btnLogin = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnLogin";
            @__ctrl.Text = "Login";
            // btnLogin_Click comes from the Login base class. Because a Button causes validation
            // by default, the page's validators run before this handler is raised on postback.
            @__ctrl.Click += new System.EventHandler(this.btnLogin_Click);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControllblCopyright() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            this.lblCopyright = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblCopyright";
            // The text is assigned here on every request, so keeping it in view state would add
            // nothing.
            @__ctrl.EnableViewState = false;
            @__ctrl.Text = "Copyright © 2007, Renvelin software technologies Ltd. All rights reserved.";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TextBox @__BuildControltbDateFormat() {
            System.Web.UI.WebControls.TextBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TextBox();
            this.tbDateFormat = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "tbDateFormat";
            // A control with Visible set to false is not rendered to the browser. Its default text
            // auto stays available to server code through tbDateFormat.Text.
            @__ctrl.Visible = false;
            @__ctrl.Text = "auto";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlForm @__BuildControlform1() {
            System.Web.UI.HtmlControls.HtmlForm @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlForm();
            this.form1 = @__ctrl;
            @__ctrl.ID = "form1";
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));

            // Children are added in markup order, so inserting a control means placing its builder
            // call between the right literals.
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            System.Web.UI.ScriptManager @__ctrl1 = this.@__BuildControlScriptManager1();
            @__parser.AddParsedSubObject(@__ctrl1);
            // Each resource slice begins where the previous one ended. For example, 3343 + 585 =
            // 3928, the offset of the next slice.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(3343, 585, true));
            System.Web.UI.WebControls.Panel @__ctrl2 = this.@__BuildControlpnlSessionTimeout();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(3928, 1120, true));
            System.Web.UI.WebControls.Label @__ctrl3 = this.@__BuildControllblUSerName();
            @__parser.AddParsedSubObject(@__ctrl3);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                                    \r\n                                </td>\r\n " +
                        "                               <td style=\"text-align: left;\">\r\n       " +
                        "                             "));
            System.Web.UI.WebControls.TextBox @__ctrl4 = this.@__BuildControltxtUsername();
            @__parser.AddParsedSubObject(@__ctrl4);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("<br />\r\n                                    "));
            System.Web.UI.WebControls.RequiredFieldValidator @__ctrl5 = this.@__BuildControlrfvUsername();
            @__parser.AddParsedSubObject(@__ctrl5);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                                    "));
            AjaxControlToolkit.ValidatorCalloutExtender @__ctrl6 = this.@__BuildControlrfvUsernameE();
            @__parser.AddParsedSubObject(@__ctrl6);
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(5048, 511, true));
            System.Web.UI.WebControls.Label @__ctrl7 = this.@__BuildControllblPassword();
            @__parser.AddParsedSubObject(@__ctrl7);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                                </td>\r\n                                <td styl" +
                        "e=\"text-align: left;\">\r\n                                    "));
            System.Web.UI.WebControls.TextBox @__ctrl8 = this.@__BuildControltxtPassword();
            @__parser.AddParsedSubObject(@__ctrl8);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("<br />\r\n                                    "));
            System.Web.UI.WebControls.RequiredFieldValidator @__ctrl9 = this.@__BuildControlrfvPassword();
            @__parser.AddParsedSubObject(@__ctrl9);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                                    "));
            AjaxControlToolkit.ValidatorCalloutExtender @__ctrl10 = this.@__BuildControlrfvPassowrdE();
            @__parser.AddParsedSubObject(@__ctrl10);
            // Slice 5559 to 6496, between the password callout and lblLoginError. Its end is the
            // next slice's start.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(5559, 937, true));
            System.Web.UI.WebControls.Label @__ctrl11 = this.@__BuildControllblLoginError();
            @__parser.AddParsedSubObject(@__ctrl11);
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(6496, 504, true));
            System.Web.UI.WebControls.Button @__ctrl12 = this.@__BuildControlbtnLogin();
            @__parser.AddParsedSubObject(@__ctrl12);
            // Slice 7000 to 8065, the last resource slice here, followed by lblCopyright.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(7000, 1065, true));
            System.Web.UI.WebControls.Label @__ctrl13 = this.@__BuildControllblCopyright();
            @__parser.AddParsedSubObject(@__ctrl13);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl(" \r\n            </p>\r\n            "));
            System.Web.UI.WebControls.TextBox @__ctrl14 = this.@__BuildControltbDateFormat();
            @__parser.AddParsedSubObject(@__ctrl14);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(ASP.pages_login_aspx @__ctrl) {
            // Fixes this page's culture to en-US before InitializeCulture runs. That method is
            // virtual and can be overridden in the class hierarchy.
            @__ctrl.Culture = "en-US";
            this.InitializeCulture();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n\r\n<!DOCTYPE html PUBLIC \"-//W3C//DTD XHTML 1.0 Transitional//EN\" \"http://ww" +
                        "w.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd\">\r\n\r\n<html xmlns=\"http://www.w" +
                        "3.org/1999/xhtml\">\r\n"));
            System.Web.UI.HtmlControls.HtmlHead @__ctrl1 = this.@__BuildControl__control2();
            @__parser.AddParsedSubObject(@__ctrl1);
            // Passes 'form1', which matches the ID assigned to the form in __BuildControlform1.
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n<body onload=\"DisableContextMenu(\'form1\')\" >\r\n    "));
            System.Web.UI.HtmlControls.HtmlForm @__ctrl2 = this.@__BuildControlform1();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n</body>\r\n</html>\r\n"));
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            // Must be set before the tree is built, because every
            // CreateResourceBasedLiteralControl call reads from this resource by offset.
            this.SetStringResourcePointer(ASP.pages_login_aspx.@__stringResource, 0);
            this.@__BuildControlTree(this);
            this.AddWrappedFileDependencies(ASP.pages_login_aspx.@__fileDependencies);
            // Enables request validation, so the username, password and other posted values are
            // checked for markup when read.
            this.Request.ValidateInput();
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override int GetTypeHashCode() {
            // Fixed constant returned as the hash for this page type, not derived from anything in
            // this file.
            return 1356157833;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override void ProcessRequest(System.Web.HttpContext context) {
            // Delegates directly to the base page pipeline with no extra handling.
            base.ProcessRequest(context);
        }
    }
}
