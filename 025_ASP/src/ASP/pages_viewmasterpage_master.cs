/*
 * Builds the shared shell at ~/Pages/ViewMasterPage.master on top of Views_ViewMasterPage, whose
 * Page_Load creates a ConfigModule and calls DoInit and then CheckLicense. The constructor
 * registers the placeholder name and reads the string resource when the static flag is still
 * false. FrameworkInitialize then builds a head with an empty title and an inline style block,
 * plus a form. The form holds a ScriptManager with one script reference, the lblViewTitle label,
 * and ContentPlaceHolder1. A template supplied for that placeholder is instantiated into it;
 * otherwise it gets only whitespace.
 */
namespace ASP {
    using System;
    using System.Linq;
    using System.Web;
    using System.Web.Security;
    using System.Web.UI;
    using System.Web.UI.HtmlControls;
    using System.Web.UI.WebControls;
    using System.Web.UI.WebControls.WebParts;
    
    
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class pages_viewmasterpage_master : Views_ViewMasterPage {
        /// <summary>
        /// Content template for ContentPlaceHolder1. It is set through the public property or
        /// replaced from ContentTemplates when the placeholder is built.
        /// </summary>
        private System.Web.UI.ITemplate @__Template_ContentPlaceHolder1;

        /// <summary>
        /// While false, the constructor reads the string resource into the static field below for
        /// later instances to share.
        /// </summary>
        private static bool @__initialized;
        
        private static object @__stringResource;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public pages_viewmasterpage_master() {
            this.AppRelativeVirtualPath = "~/Pages/ViewMasterPage.master";
            if ((ASP.pages_viewmasterpage_master.@__initialized == false)) {
                ASP.pages_viewmasterpage_master.@__stringResource = this.ReadStringResource();
                ASP.pages_viewmasterpage_master.@__initialized = true;
            }
            // Registers the placeholder name so content can be mapped to it. This runs on every
            // instance, outside the guarded resource read.
            this.ContentPlaceHolders.Add("contentplaceholder1");
        }

        [System.Web.UI.TemplateContainer(typeof(System.Web.UI.MasterPage))]
        [System.Web.UI.TemplateInstanceAttribute(System.Web.UI.TemplateInstance.Single)]
        public virtual System.Web.UI.ITemplate Template_ContentPlaceHolder1 {
            get {
                return this.@__Template_ContentPlaceHolder1;
            }
            set {
                this.@__Template_ContentPlaceHolder1 = value;
            }
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlTitle @__BuildControl__control3() {
            // The title element is left empty here. Setting Page.Title fills it.
            System.Web.UI.HtmlControls.HtmlTitle @__ctrl = new System.Web.UI.HtmlControls.HtmlTitle();
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlHead @__BuildControl__control2() {
            System.Web.UI.HtmlControls.HtmlHead @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlHead("head");
            System.Web.UI.HtmlControls.HtmlTitle @__ctrl1 = this.@__BuildControl__control3();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(@__ctrl1);
            // Defines lblViewTitleStyle, the CssClass given to lblViewTitle. The !important on
            // color keeps the text white over other rules.
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("   \r\n    <style type=\"text/css\">\r\n    .lblViewTitleStyle\r\n    {\r\n    \tvertical" +
                        "-align:bottom;    \t\r\n    \tpadding-right:10px;\r\n    \tmargin-top:10px;\r\n    \tc" +
                        "olor: White !important;    \t\r\n    \tfont-family: Arial;\r\n    }\r\n    </style>\r\n" +
                        "  \r\n"));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.ScriptReference @__BuildControl__control5() {
            System.Web.UI.ScriptReference @__ctrl = new System.Web.UI.ScriptReference();
            // App-relative ~ path, which the ScriptManager resolves to a browser URL.
            @__ctrl.Path = "~/Scripts/jquery-1.2.6.min.js";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control4(System.Web.UI.ScriptReferenceCollection @__ctrl) {
            System.Web.UI.ScriptReference @__ctrl1 = this.@__BuildControl__control5();
            @__ctrl.Add(@__ctrl1);
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.ScriptManager @__BuildControlScriptManager1() {
            System.Web.UI.ScriptManager @__ctrl;
            @__ctrl = new System.Web.UI.ScriptManager();
            this.ScriptManager1 = @__ctrl;
            @__ctrl.ID = "ScriptManager1";
            // Script references are added to the manager's Scripts collection before the manager
            // is placed in the form.
            this.@__BuildControl__control4(@__ctrl.Scripts);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControllblViewTitle() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            this.lblViewTitle = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblViewTitle";
            // With theming disabled, theme skins do not restyle this label. Its look comes from
            // the lblViewTitleStyle class in the head.
            @__ctrl.EnableTheming = false;
            @__ctrl.CssClass = "lblViewTitleStyle";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ContentPlaceHolder @__BuildControlContentPlaceHolder1() {
            System.Web.UI.WebControls.ContentPlaceHolder @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ContentPlaceHolder();
            this.ContentPlaceHolder1 = @__ctrl;
            @__ctrl.ID = "ContentPlaceHolder1";
            // The field is only replaced when content templates exist. Otherwise, any template
            // already set through Template_ContentPlaceHolder1 is kept.
            if ((this.ContentTemplates != null)) {
                this.@__Template_ContentPlaceHolder1 = ((System.Web.UI.ITemplate)(this.ContentTemplates["ContentPlaceHolder1"]));
            }
            // With a template, its controls are instantiated inside the placeholder. Without one,
            // the placeholder receives only a whitespace literal as its default content.
            if ((this.@__Template_ContentPlaceHolder1 != null)) {
                this.@__Template_ContentPlaceHolder1.InstantiateIn(@__ctrl);
            }
            else {
                System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
                @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        \r\n        "));
            }
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlForm @__BuildControlform1() {
            System.Web.UI.HtmlControls.HtmlForm @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlForm();
            this.form1 = @__ctrl;
            @__ctrl.ID = "form1";
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    <div>\r\n        "));
            System.Web.UI.ScriptManager @__ctrl1 = this.@__BuildControlScriptManager1();
            @__parser.AddParsedSubObject(@__ctrl1);
            // Resource slice at offset 1311, length 403, ending at 1714. It sits between the
            // ScriptManager and the title label.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(1311, 403, true));
            System.Web.UI.WebControls.Label @__ctrl2 = this.@__BuildControllblViewTitle();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("</div>\r\n        \r\n        </div>        \r\n        "));
            // Built last inside the form, so content page output renders below the title area.
            System.Web.UI.WebControls.ContentPlaceHolder @__ctrl3 = this.@__BuildControlContentPlaceHolder1();
            @__parser.AddParsedSubObject(@__ctrl3);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("        \r\n    </div>\r\n    "));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(ASP.pages_viewmasterpage_master @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n\r\n<!DOCTYPE html PUBLIC \"-//W3C//DTD XHTML 1.0 Transitional//EN\" \"http://ww" +
                        "w.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd\">\r\n\r\n<html xmlns=\"http://www.w" +
                        "3.org/1999/xhtml\">\r\n"));
            System.Web.UI.HtmlControls.HtmlHead @__ctrl1 = this.@__BuildControl__control2();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n<body>\r\n  \r\n    "));
            System.Web.UI.HtmlControls.HtmlForm @__ctrl2 = this.@__BuildControlform1();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n</body>\r\n</html>\r\n"));
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            // Set before building the tree because the form's resource literal reads from this
            // resource. This class adds no file dependencies and makes no ValidateInput call,
            // unlike the two page classes.
            this.SetStringResourcePointer(ASP.pages_viewmasterpage_master.@__stringResource, 0);
            this.@__BuildControlTree(this);
        }
    }
}
