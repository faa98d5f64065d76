using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Security.Permissions;
using System.Web;
using System.Web.UI;
using System.Web.Script.Serialization;

namespace Lorlano.Net
{

    /// <summary>
    /// StateBag control stores javascript enabled state objects for an ASP.NET control.
    /// </summary>
    [DefaultProperty("StateID")]
    [AspNetHostingPermission(SecurityAction.LinkDemand, Level = AspNetHostingPermissionLevel.Minimal)]
    [AspNetHostingPermission(SecurityAction.InheritanceDemand, Level = AspNetHostingPermissionLevel.Minimal)]
    public class StateBag : Control, IScriptControl
    {
        /// <summary>
        /// Cached deserialized state. The first GetState&lt;T&gt; call fixes its type; a later call
        /// with an unrelated T gets null from the "as" cast.
        /// </summary>
        private object _state;
        /// <summary>
        /// When true, the state is serialized into the hidden field or the async data item. Only
        /// UpdateInternal and OnPreRender ever set it.
        /// </summary>
        private bool _stateDirty;
        private Page _page;
        private ScriptManager _scriptManager;

        #region Event Handlers

        protected override void OnInit(EventArgs e)
        {
            // The properties below live in ViewState. With it turned off, values set in code are
            // not carried across postbacks; only markup values are reapplied on each request.
            EnableViewState = false;
            base.OnInit(e);
        }

        protected override void OnPreRender(EventArgs e)
        {
            ScriptManager.RegisterScriptControl(this);
            String json;

            // During a partial update the hidden input may not be re-rendered. Changed state
            // therefore travels as a ScriptManager data item instead, and only when dirty. For
            // OnDemand that means only after Update() was called.
            if (ScriptManager.IsInAsyncPostBack)
            {
                // Must run before the _stateDirty check, because GetJsonState sets the flag in
                // Always mode.
                json = GetJsonState();

                if (_stateDirty)
                {
                    ScriptManager.RegisterDataItem(this, json, false);
                }                
            }
            else
            {
                // On a full postback the whole page is rendered again, so the state is always
                // written, whatever the UpdateMode.
                _stateDirty = true;
            }

            String onSubmitStatement = GetOnSubmitStatement();

            // The key is per StateID, so two bags on one page each get their own handler. A
            // repeated PreRender for the same StateID does not add a second handler.
            if (!ContainingPage.ClientScript.IsOnSubmitStatementRegistered(this.GetType(),
                                                                   String.Format("StateBag_{0}", StateID)))
            {

                ContainingPage.ClientScript.RegisterOnSubmitStatement(this.GetType(),
                                                      String.Format("StateBag_{0}", StateID),
                                                      onSubmitStatement);

            }
            

            base.OnPreRender(e);
        }

        protected override void Render(HtmlTextWriter writer)
        {
            if (!DesignMode)
            {
                // Required to handle nested controls inside of update panels.
                ContainingPage.VerifyRenderingInServerForm(this);

                // The client component is found by StateID ($find and the descriptor), while the
                // posted value comes back under UniqueID through the name attribute. Both
                // attributes are needed.
                writer.AddAttribute(HtmlTextWriterAttribute.Id, StateID);
                writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID);
                // GetJsonState gives an empty string when the state is not dirty. In OnDemand mode
                // without Update() this is never the case here, because OnPreRender already set
                // the flag on full postbacks.
                writer.AddAttribute(HtmlTextWriterAttribute.Value, GetJsonState());
                writer.AddAttribute(HtmlTextWriterAttribute.Type, "hidden");

                writer.RenderBeginTag(HtmlTextWriterTag.Input);
                writer.RenderEndTag();

                // Descriptors have to be registered during Render, after RegisterScriptControl in
                // OnPreRender; ScriptManager expects that order.
                ScriptManager.RegisterScriptDescriptors(this);
            }
            else
            {
                writer.AddStyleAttribute(HtmlTextWriterStyle.BorderColor, "black");
                writer.AddStyleAttribute(HtmlTextWriterStyle.BorderWidth, "2px");
                writer.AddStyleAttribute(HtmlTextWriterStyle.BorderStyle, "dashed");
                writer.AddStyleAttribute(HtmlTextWriterStyle.Padding, "5px");

                writer.RenderBeginTag(HtmlTextWriterTag.Div);
                writer.WriteEncodedText(String.Format("StateBag <{0}> | UpdateMode <{1}>", StateID, UpdateMode));
                writer.RenderEndTag();
            }
        }

        #endregion

        #region Properties

        /// <summary>
        /// State ID Unique Client Side Identifier for state bag. Defaults to ClientID
        /// </summary>
        [Browsable(true)]
        [DefaultValue("")]
        public String StateID
        {
            get
            {
                // Null and empty are treated alike, so setting StateID to "" falls back to
                // ClientID.
                String stateID = GetPropertyValue<String>("StateID", "");

                if (!String.IsNullOrEmpty(stateID))
                    return stateID;

                return ClientID;
            }
            set
            {
                SetPropertyValue<String>("StateID", value);
            }
        }

        /// <summary>
        /// Controls the behavior of how state bag handles updates. Can be either Always or OnDemand.
        /// <para>UpdateMode.Always - Update to JSON object in hidden field will occur everytime between post-backs</para>
        /// <para>UpdateMode.OnDemand - Update to JSON object is only when Update method is called</para>
        /// Defaults to UpdateMode.Always
        /// </summary>
        [Browsable(true)]
        [DefaultValue(StateBagUpdateMode.Always)]
        public StateBagUpdateMode UpdateMode
        {
            get
            {
                return GetPropertyValue<StateBagUpdateMode>("UpdateMode",
                    StateBagUpdateMode.Always);
            }
            set
            {
                SetPropertyValue("UpdateMode", value);
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Retrieves state bag object as .NET type. GetState will populate state bag with
        /// JSON object that is POSTed to server. If an error occurs during deserialization a
        /// .NET type will still be returned, but it's property values are not predictable. On
        /// deserialization errors the objects property will return either blank or null.
        /// 
        /// Note: due to the way GetState works it exspects a .NET type that is heirarchically identical as 
        /// on the client. 
        /// </summary>
        public T GetState<T>() where T : class,new()
        {
            // If state is null try to load from JSON post back object
            if (_state == null)
            {
                // Reads the value the hidden input posted under its name, UniqueID. On a first
                // request nothing is posted and a new T is created.
                String json = GetRequestParamString(UniqueID, "");

                // If state is null or blank return new .NET object
                if (String.IsNullOrEmpty(json))
                {
                    _state = new T();
                }
                else
                {
                    // Deserialize JSON object to .NET object
                    JavaScriptSerializer serializer = new JavaScriptSerializer();
                    // A JSON "null" value deserializes to null. _state then stays null, and the
                    // next call reads the request again.
                    _state = serializer.Deserialize<T>(json);
                }
            }

            return _state as T;
        }

        /// <summary>
        /// Forces control to update JSON state when state should be updated on demand
        /// </summary>
        public void Update()
        {
            // In Always mode the state is already marked dirty on every render, so an explicit
            // call is rejected.
            if (UpdateMode == StateBagUpdateMode.Always)
                throw new InvalidOperationException("Update can not be called for StateBag control with UpdateMode set to Always");

            // false marks the state dirty regardless of mode.
            UpdateInternal(false);
        }

        /// <summary>
        /// On submit statement for message forms on pre render
        /// </summary>
        internal String GetOnSubmitStatement()
        {
            String onSubmitStatement = String.Format("$find('{0}')._onSubmitHandler();", StateID);

            return onSubmitStatement;
        }

        /// <summary>
        /// Used internally to serialize state bag to JSON object which 
        /// will be used on client for various operations
        /// </summary>
        internal String GetJsonState()
        {
            String json = "";

            // Update internal call is used because developer should have
            // control on when state bag is updated when update mode is 
            // on demand. Which leads to observation that UpdateMode should
            // not effect GetState and GetJsonState

            // internal call will override OnDemand update mode
            UpdateInternal(true);

            if (_stateDirty)
            {
                // No GetState<T> call was made this request. The posted JSON, if any, is loaded as
                // a plain object graph so that it is echoed back unchanged; an empty post yields
                // new object(), which serializes to "{}".
                if (_state == null)
                    GetState<object>();

                // If state is null return blank
                String serState = "";

                // Serialize .NET state bag to JSON object
                if (_state != null)
                {
                    JavaScriptSerializer serializer = new JavaScriptSerializer();
                    serState = serializer.Serialize(_state);
                }

                json = serState;
            }

            return json;
        }

        /// <summary>
        /// Update state handler
        /// </summary>
        /// <param name="internalCall">True - if call is from internal control logic, False - if call is from exposed method</param>
        internal void UpdateInternal(bool internalCall)
        {
            // Same as: dirty unless this is an internal call in OnDemand mode.
            if ((internalCall && UpdateMode == StateBagUpdateMode.Always) ||
                (!internalCall))
                _stateDirty = true;
        }

        /// <summary>
        /// Common functionality for retrieving property state from ViewState
        /// </summary>
        /// <typeparam name="V">Type of object to return</typeparam>
        /// <param name="propertyName">Name of property associated with this value</param>
        /// <returns></returns>
        internal V GetPropertyValue<V>(string propertyName, V nullValue)
        {
            // A missing key and a stored null both return nullValue.
            if (ViewState[propertyName] == null)
            {
                return nullValue;
            }

            return (V)ViewState[propertyName];

        }

        /// <summary>
        /// Common functionality for setting property state in ViewState
        /// </summary>
        /// <typeparam name="V">Type of object to save</typeparam>
        /// <param name="propertyName">Name of property or key to save object to ViewState</param>
        /// <param name="value">Value to save</param>
        internal void SetPropertyValue<V>(string propertyName, V value)
        {
            ViewState[propertyName] = value;
        }

        /// <summary>
        /// Retrieves a string value from the HttpContext request collection
        /// and returns defaultValue if parameterName does not exist
        /// </summary>
        /// <param name="parameterName">Key name of item in collection</param>
        /// <param name="defaultValue">Value to return if not in collection</param>
        /// <returns></returns>
        internal String GetRequestParamString(String parameterName, String defaultValue)
        {
            System.Web.HttpContext context = System.Web.HttpContext.Current;

            String val = null;

            // Request[] searches the query string, form, cookies and server variables, so a query
            // string value with the same name is found before the form field.
            if (context.Request[parameterName] != null)
            {
                val = context.Request[parameterName];
            }
            else
            {
                val = defaultValue;
            }

            return val;
        }

        #endregion

        #region Properties

        internal ScriptManager ScriptManager
        {
            get
            {
                if (_scriptManager == null)
                {
                    Page containingPage = ContainingPage;

                    // Cached after the first lookup. Without a ScriptManager neither script
                    // registration nor async data items work, so this fails early.
                    _scriptManager = ScriptManager.GetCurrent(containingPage);

                    if (_scriptManager == null)
                        throw new InvalidOperationException("Script Manager Required On The Page For StateBag Control");
                }

                return _scriptManager;
            }
        }

        internal Page ContainingPage
        {
            get
            {
                if (_page == null)
                {
                    Page page = Page;

                    if (page == null)
                        throw new InvalidOperationException("Page Cannot Be Null");

                    _page = page;
                }

                return _page;
            }
        }

        #endregion

        #region IScriptControl Members

        IEnumerable<ScriptDescriptor> IScriptControl.GetScriptDescriptors()
        {
            ScriptComponentDescriptor desc = new ScriptControlDescriptor("Lorlano.Net.StateBag", StateID);
            // Sent as the enum's integer value, 1 or 2, which the client script compares against.
            desc.AddProperty("updateMode", (int)UpdateMode);
            desc.AddProperty("clientID", ClientID);

            yield return desc;
        }

        IEnumerable<ScriptReference> IScriptControl.GetScriptReferences()
        {
            // The script is an embedded resource of this assembly, looked up by its full name.
            yield return new ScriptReference("Lorlano.Net.StateBag.js", GetType().Assembly.FullName);
        }
        #endregion
    }

    public enum StateBagUpdateMode
    {
        Always = 1,
        OnDemand = 2
    }
}
