// Stand-in for the common web-control layer of Syncfusion.Shared.Web that the grid web control (052) derives
// from: the callback-enabled data-bound control, auto-format support, the script provider and the licence check.
using System;
using System.ComponentModel;
using System.Security;
using System.Security.Permissions;
using System.Web.UI;
using System.Web.UI.Design;
using System.Web.UI.WebControls;

[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("SyncfusionWebUIWebControlsGridGr.Tests")]

namespace Syncfusion.Web.UI.WebControls.Shared
{
    public static class Utilities
    {
        public static bool IsStringEmpty(string s) { return string.IsNullOrEmpty(s); }

        static bool partiallyTrusted;

        /// <summary>
        /// Runs the code of this application domain without the security permission, as a partially trusted
        /// host does. Mono does not enforce code access security, so a host that runs the code so says it here.
        /// Only the grid's test assembly sees it, so no page or site skips the licence check, which still refuses.
        /// </summary>
        internal static void RunPartiallyTrusted() { partiallyTrusted = true; }

        /// <summary>True where the code runs with the rights to read its licence.</summary>
        public static bool IsSecurityPermissionAvailable()
        {
            if (partiallyTrusted)
                return false;
            try
            {
                new SecurityPermission(PermissionState.Unrestricted).Demand();
                return true;
            }
            catch (SecurityException)
            {
                return false;
            }
        }

        /// <summary>
        /// The licence check of the library. No licence of the library can be had here, so this stand-in
        /// always refuses, as the check does without one.
        /// </summary>
        public static void ValidateLicense(Type type)
        {
            throw new LicenseException(type, null, "No licence for " + type.FullName + " is installed on this machine.");
        }
    }
}

namespace Syncfusion.Web.UI.WebControls.Shared.Common
{
    /// <summary>A control that offers named auto formats, each a stylesheet.</summary>
    public interface IAutoFormat
    {
        string AutoFormat { get; }
        string[] AutoFormats { get; }
        bool HasItems { get; }
        string GetAutoFormatCSSLink(string sAutoFormat);
        CommonAutoFormatBase GetCurrentAutoFormat();
    }

    /// <summary>The settings of one auto format, named after the control's format when it was made.</summary>
    public abstract class CommonAutoFormatBase
    {
        protected CommonAutoFormatBase(IAutoFormat host)
        {
            Host = host;
            Name = host.AutoFormat;
        }

        public IAutoFormat Host { get; }
        public string Name { get; }
    }

    /// <summary>Base of a control's auto-format helper.</summary>
    public abstract class AutoFormatImpl
    {
        protected AutoFormatImpl(IAutoFormat host) { AutoFormatControl = host; }

        public IAutoFormat AutoFormatControl { get; }

        protected string[] GetAutoFormats(IAutoFormat host) { return host.AutoFormats; }
    }

    /// <summary>Converts an auto-format name for the property grid, offering the control's formats.</summary>
    public class AutoFormatAsStringConverter : StringConverter
    {
        public override bool GetStandardValuesSupported(ITypeDescriptorContext context) { return context?.Instance is IAutoFormat; }

        public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            return new StandardValuesCollection(((IAutoFormat)context.Instance).AutoFormats);
        }
    }

    /// <summary>A control whose callback answer carries script that the page runs afterwards.</summary>
    public interface IScriptProviderService
    {
        bool RefreshNeedsScript { get; }
        string GetCallbackResultScript();
    }

    /// <summary>The callback settings of a control: whether callbacks are on and what the page shows meanwhile.</summary>
    public class CallbackEnabler
    {
        public bool EnableCallbacks { get; set; } = true;
        public bool ShowWaitingPopupOnCallback { get; set; }
        public string WaitingPopupText { get; set; }
        public string DisableOnCallbackElementID { get; set; }
        public string AfterCallbackResponseScriptInternal { get; set; }
    }

    /// <summary>
    /// A data-bound control that answers client callbacks: the callback argument goes to RaiseCallbackEvent and
    /// the answer is the control rendered again, followed by the script of its client object.
    /// </summary>
    public abstract class CallbackDataBoundControl : DataBoundControl, ICallbackEventHandler
    {
        readonly string clientObjectIdPrefix;

        protected CallbackDataBoundControl(string clientObjectIdPrefix, string waitingPopupText)
        {
            this.clientObjectIdPrefix = clientObjectIdPrefix;
            CallbackEnabler.WaitingPopupText = waitingPopupText;
        }

        public CallbackEnabler CallbackEnabler { get; } = new CallbackEnabler();

        /// <summary>The control's own script for a callback answer; its child controls give theirs.</summary>
        public virtual bool RefreshNeedsScript { get { return false; } }
        public virtual string GetCallbackResultScript() { return ""; }

        protected bool DesignTime { get { return Context == null || DesignMode; } }

        public string ClientObjectId { get { return clientObjectIdPrefix + ClientID; } }

        protected string GetActualClientObjectId() { return ClientObjectId; }

        public bool EnableCallbacks { get { return CallbackEnabler.EnableCallbacks; } set { CallbackEnabler.EnableCallbacks = value; } }

        /// <summary>Set while the control saves or loads its full state, which it keeps in its control state so
        /// that it survives a page with view state off.</summary>
        protected bool SavingViewState { get; private set; }
        protected bool LoadingViewState { get; private set; }

        protected override void OnInit(EventArgs e)
        {
            base.OnInit(e);
            if (Page != null) Page.RegisterRequiresControlState(this);
        }

        protected override object SaveControlState()
        {
            SavingViewState = true;
            try { return new Pair(base.SaveControlState(), SaveViewState()); }
            finally { SavingViewState = false; }
        }

        protected override void LoadControlState(object savedState)
        {
            Pair state = (Pair)savedState;
            base.LoadControlState(state.First);
            LoadingViewState = true;
            try { LoadViewState(state.Second); }
            finally { LoadingViewState = false; }
        }

        protected virtual void RaiseCallbackEvent(string eventArgument) { }

        /// <summary>The control rendered again, then the script of every control in it that provides one.</summary>
        protected virtual string GetCallbackResult()
        {
            using (System.IO.StringWriter sw = new System.IO.StringWriter())
            {
                RenderControl(new HtmlTextWriter(sw));
                System.Text.StringBuilder scripts = new System.Text.StringBuilder();
                AppendScripts(this, scripts);
                return sw.ToString() + (scripts.Length > 0 ? "<script type=\"text/javascript\">" + scripts + "</script>" : "");
            }
        }

        static void AppendScripts(Control control, System.Text.StringBuilder scripts)
        {
            IScriptProviderService provider = control as IScriptProviderService;
            if (provider != null && provider.RefreshNeedsScript)
                scripts.Append(provider.GetCallbackResultScript());
            foreach (Control child in control.Controls)
                AppendScripts(child, scripts);
        }

        protected virtual string GetClientInstanceTypeName() { return "Object"; }

        protected virtual string GetClientObjectPropertySettingScript() { return ""; }

        protected virtual void RegisterResourceFiles() { }

        protected override void OnPreRender(EventArgs e)
        {
            base.OnPreRender(e);
            if (Page == null)
                return;
            RegisterResourceFiles();
            string script = "window." + ClientObjectId + " = new " + GetClientInstanceTypeName() + "();" + GetClientObjectPropertySettingScript();
            Page.ClientScript.RegisterStartupScript(GetType(), ClientObjectId, script, true);
        }

        void ICallbackEventHandler.RaiseCallbackEvent(string eventArgument) { RaiseCallbackEvent(eventArgument); }

        string ICallbackEventHandler.GetCallbackResult() { return GetCallbackResult(); }
    }
}

namespace Syncfusion.Web.UI.WebControls.Shared.Common.Designers
{
    /// <summary>An auto format offered by the designer: applying it sets the control's format name.</summary>
    public class CommonDesignerAutoFormat : DesignerAutoFormat
    {
        public CommonDesignerAutoFormat(string name, string cssLinkUrl) : base(name) { CssLinkUrl = cssLinkUrl; }

        public string CssLinkUrl { get; }

        public override void Apply(Control control)
        {
            PropertyDescriptor autoFormat = TypeDescriptor.GetProperties(control)["AutoFormat"];
            if (autoFormat != null)
                autoFormat.SetValue(control, Name);
        }
    }
}

namespace Syncfusion.Web.UI.WebControls.Shared
{
    /// <summary>How many rows the user can select.</summary>
    public enum SelectionMode { None, One, MultiSimple, MultiExtended }

    /// <summary>How an image fills its cell.</summary>
    public enum ImageSizeMode { Normal, StretchImage, AutoSize, CenterImage, Zoom }
}
