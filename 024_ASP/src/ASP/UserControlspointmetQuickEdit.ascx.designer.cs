#pragma warning disable 1591

namespace ASP {
    
    
    /// <summary>
    /// usercontrols_appointmetquickedit_ascx class.
    /// </summary>
    /// <remarks>
    /// Auto-generated class.
    /// </remarks>
    public class usercontrols_appointmetquickedit_ascx : global::UserControls_AppointmetQuickEdit {
        private static bool __initialized;
        
        private static object __stringResource;
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public usercontrols_appointmetquickedit_ascx() {
            this.AppRelativeVirtualPath = "~/UserControls/AppointmetQuickEdit.ascx";
            if ((global::ASP.usercontrols_appointmetquickedit_ascx.__initialized == false)) {
                global::ASP.usercontrols_appointmetquickedit_ascx.__stringResource = this.ReadStringResource();
                global::ASP.usercontrols_appointmetquickedit_ascx.__initialized = true;
            }
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Telerik.Web.UI.RadDateInput __BuildControldtStart() {
            global::Telerik.Web.UI.RadDateInput @__ctrl;
            @__ctrl = new global::Telerik.Web.UI.RadDateInput();
            this.dtStart = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "dtStart";
            
            @__ctrl.DateFormat = "dd/MM/yyyy HH:mm";
            
            @__ctrl.DisplayDateFormat = "dd/MM/yyyy HH:mm";
            
            @__ctrl.Culture = new global::System.Globalization.CultureInfo("he-IL");
            
            @__ctrl.Skin = "Web20";
            
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.RequiredFieldValidator __BuildControldtStartValidator() {
            global::System.Web.UI.WebControls.RequiredFieldValidator @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.RequiredFieldValidator();
            this.dtStartValidator = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "dtStartValidator";
            
            @__ctrl.ControlToValidate = "dtStart";
            
            @__ctrl.ErrorMessage = "Start time missing";
            
            @__ctrl.Display = global::System.Web.UI.WebControls.ValidatorDisplay.Dynamic;
            
            @__ctrl.ValidationGroup = "quickEdit";
            
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.CustomValidator __BuildControlstartRoundHourValidator() {
            global::System.Web.UI.WebControls.CustomValidator @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CustomValidator();
            this.startRoundHourValidator = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "startRoundHourValidator";
            
            @__ctrl.ControlToValidate = "dtStart";
            
            @__ctrl.ValidationGroup = "quickEdit";
            
            @__ctrl.ClientValidationFunction = "validateAppTimes";
            
            @__ctrl.Display = global::System.Web.UI.WebControls.ValidatorDisplay.Dynamic;
            
            @__ctrl.ErrorMessage = "Start time must be in 30 minutes interval (00 or 30)";
            
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Telerik.Web.UI.RadDateInput __BuildControldtEnd() {
            global::Telerik.Web.UI.RadDateInput @__ctrl;
            @__ctrl = new global::Telerik.Web.UI.RadDateInput();
            this.dtEnd = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "dtEnd";
            
            @__ctrl.DateFormat = "dd/MM/yyyy HH:mm";
            
            @__ctrl.DisplayDateFormat = "dd/MM/yyyy HH:mm";
            
            @__ctrl.Culture = new global::System.Globalization.CultureInfo("he-IL");
            
            @__ctrl.Skin = "Web20";
            
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.RequiredFieldValidator __BuildControldtEndValidator() {
            global::System.Web.UI.WebControls.RequiredFieldValidator @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.RequiredFieldValidator();
            this.dtEndValidator = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "dtEndValidator";
            
            @__ctrl.ControlToValidate = "dtEnd";
            
            @__ctrl.ErrorMessage = "End time missing";
            
            @__ctrl.Display = global::System.Web.UI.WebControls.ValidatorDisplay.Dynamic;
            
            @__ctrl.ValidationGroup = "quickEdit";
            
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.CustomValidator __BuildControlendRoundHourValidator() {
            global::System.Web.UI.WebControls.CustomValidator @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CustomValidator();
            this.endRoundHourValidator = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "endRoundHourValidator";
            
            @__ctrl.ControlToValidate = "dtEnd";
            
            @__ctrl.ValidationGroup = "quickEdit";
            
            @__ctrl.ClientValidationFunction = "validateAppTimes";
            
            @__ctrl.Display = global::System.Web.UI.WebControls.ValidatorDisplay.Dynamic;
            
            @__ctrl.ErrorMessage = "End time must be in 30 minutes interval (00 or 30)";
            
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.CustomValidator __BuildControl__control2() {
            global::System.Web.UI.WebControls.CustomValidator @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CustomValidator();
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ValidationGroup = "quickEdit";
            
            @__ctrl.ClientValidationFunction = "validateAppDates";
            
            @__ctrl.ErrorMessage = "Start time is earlier than end time";
            
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Button __BuildControlbtnDoQuickEdit() {
            global::System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Button();
            this.btnDoQuickEdit = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnDoQuickEdit";
            
            @__ctrl.Text = "Update";
            
            @__ctrl.Width = new global::System.Web.UI.WebControls.Unit(100, global::System.Web.UI.WebControls.UnitType.Percentage);
            
            @__ctrl.OnClientClick = "QuickEditShift();return false;";
            
            @__ctrl.UseSubmitBehavior = false;
            
            @__ctrl.CausesValidation = true;
            
            @__ctrl.ValidationGroup = "quickEdit";
            
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControlTree(global::ASP.usercontrols_appointmetquickedit_ascx __ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n<div id=\"pnlQuickEdit\" style=\"display: none;\">\r\n    <fieldset>\r\n        " +
                        "<legend>Edit shift time and date</legend>\r\n        <fieldset>\r\n            <legen" +
                        "d>New start date and time</legend>\r\n            "));
            global::Telerik.Web.UI.RadDateInput @__ctrl1 = this.__BuildControldtStart();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n            <div>\r\n                "));
            global::System.Web.UI.WebControls.RequiredFieldValidator @__ctrl2 = this.__BuildControldtStartValidator();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                "));
            global::System.Web.UI.WebControls.CustomValidator @__ctrl3 = this.__BuildControlstartRoundHourValidator();
            @__parser.AddParsedSubObject(@__ctrl3);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n            </div>\r\n            \r\n        </fieldset>\r\n        <fieldset>\r\n        " +
                        "    <legend>New end date and time</legend>\r\n            "));
            global::Telerik.Web.UI.RadDateInput @__ctrl4 = this.__BuildControldtEnd();
            @__parser.AddParsedSubObject(@__ctrl4);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n            <div>\r\n                "));
            global::System.Web.UI.WebControls.RequiredFieldValidator @__ctrl5 = this.__BuildControldtEndValidator();
            @__parser.AddParsedSubObject(@__ctrl5);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                "));
            global::System.Web.UI.WebControls.CustomValidator @__ctrl6 = this.__BuildControlendRoundHourValidator();
            @__parser.AddParsedSubObject(@__ctrl6);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n            </div>\r\n            \r\n        </fieldset>\r\n        "));
            global::System.Web.UI.WebControls.CustomValidator @__ctrl7 = this.__BuildControl__control2();
            @__parser.AddParsedSubObject(@__ctrl7);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        \r\n        "));
            global::System.Web.UI.WebControls.Button @__ctrl8 = this.__BuildControlbtnDoQuickEdit();
            @__parser.AddParsedSubObject(@__ctrl8);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    </fieldset>\r\n</div>\r\n"));
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(global::ASP.usercontrols_appointmetquickedit_ascx.__stringResource, 0);
            this.__BuildControlTree(this);
        }
    }
}

#pragma warning restore 1591
