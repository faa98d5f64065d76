/*
 * Builds the error page at ~/Pages/Error.aspx on top of Pages_Error. The constructor fills the
 * shared static fields when the flag is still false. FrameworkInitialize then points the page at
 * the shared string resource and calls __BuildControlTree, which nests a head (title plus resource
 * text) and a form between literal markup. The form has no child controls. Its render delegate
 * writes resource text, the HTML-encoded ErrorMessage that Pages_Error.Page_Load sets, and closing
 * markup.
 */
namespace ASP {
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
    public class pages_error_aspx : Pages_Error, System.Web.IHttpHandler {
        /// <summary>
        /// Guards the setup in the constructor. While it is false, the constructing instance reads
        /// the string resource and the file dependencies into the two static fields below, and
        /// later instances reuse them.
        /// </summary>
        private static bool @__initialized;
        
        private static object @__stringResource;
        
        private static object @__fileDependencies;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public pages_error_aspx() {
            string[] dependencies;
            this.AppRelativeVirtualPath = "~/Pages/Error.aspx";
            if ((ASP.pages_error_aspx.@__initialized == false)) {
                ASP.pages_error_aspx.@__stringResource = this.ReadStringResource();
                dependencies = new string[2];
                dependencies[0] = "~/Pages/Error.aspx";
                dependencies[1] = "~/Pages/Error.aspx.cs";
                // Wrapped list covering both the markup file and the code-behind file.
                // FrameworkInitialize attaches it to each instance.
                ASP.pages_error_aspx.@__fileDependencies = this.GetWrappedFileDependencies(dependencies);
                ASP.pages_error_aspx.@__initialized = true;
            }
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlTitle @__BuildControl__control3() {
            System.Web.UI.HtmlControls.HtmlTitle @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlTitle();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("eyeShare Reporting Services Error"));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlHead @__BuildControl__control2() {
            System.Web.UI.HtmlControls.HtmlHead @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlHead("head");
            System.Web.UI.HtmlControls.HtmlTitle @__ctrl1 = this.@__BuildControl__control3();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(@__ctrl1);
            // Offset 0, length 612 into the shared string resource. The form renderer continues at
            // offset 612, so the two slices lie back to back.
            @__parser.AddParsedSubObject(this.CreateResourceBasedLiteralControl(0, 612, true));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlForm @__BuildControlform1() {
            System.Web.UI.HtmlControls.HtmlForm @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlForm();
            this.form1 = @__ctrl;
            @__ctrl.ID = "form1";
            // The form is rendered by __Renderform1 rather than by child controls. This lets it
            // write ErrorMessage at render time, after Page_Load has set it.
            @__ctrl.SetRenderMethodDelegate(new System.Web.UI.RenderMethod(this.@__Renderform1));
            return @__ctrl;
        }
        
        private void @__Renderform1(System.Web.UI.HtmlTextWriter @__w, System.Web.UI.Control parameterContainer) {
            this.WriteUTF8ResourceString(@__w, 612, 699, true);
            // HtmlEncode stops characters such as < and & in an exception message from being
            // rendered as markup. Without it, raw message text would go into the page.
            @__w.Write(System.Web.HttpUtility.HtmlEncode(this.ErrorMessage));
            @__w.Write("</p>\r\n        <p>We are sorry for any inconvinience!</p>\r\n    </div>\r\n    ");
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(ASP.pages_error_aspx @__ctrl) {
            this.InitializeCulture();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n\r\n<!DOCTYPE html PUBLIC \"-//W3C//DTD XHTML 1.0 Transitional//EN\" \"http://ww" +
                        "w.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd\">\r\n<html xmlns=\"http://www.w" +
                        "3.org/1999/xhtml\">\r\n"));
            System.Web.UI.HtmlControls.HtmlHead @__ctrl1 = this.@__BuildControl__control2();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n<body>\r\n    "));
            System.Web.UI.HtmlControls.HtmlForm @__ctrl2 = this.@__BuildControlform1();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n</body>\r\n</html>\r\n"));
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            // Must come before __BuildControlTree, because the resource-based literal and
            // WriteUTF8ResourceString read slices of this resource by offset.
            this.SetStringResourcePointer(ASP.pages_error_aspx.@__stringResource, 0);
            this.@__BuildControlTree(this);
            this.AddWrappedFileDependencies(ASP.pages_error_aspx.@__fileDependencies);
            // Turns on request validation, so form, query string and cookie values are checked for
            // markup when they are next read.
            this.Request.ValidateInput();
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override int GetTypeHashCode() {
            // Fixed constant returned as this page type's hash. Nothing in this file computes it.
            return 958232325;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override void ProcessRequest(System.Web.HttpContext context) {
            base.ProcessRequest(context);
        }
    }
}
