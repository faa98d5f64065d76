/*
 * Stores, reads and removes values in the current user's ASP.NET session by string key. Reads go
 * through IsSessionValueNull first and convert a present value with
 * CommonUtilities.ConvertToTemplate, falling back to a caller default, and the one-argument
 * overloads pass default(T). Each method takes the session from HttpContext.Current at call time.
 * Only RemoveAllValuesFromSession checks that the context and session exist, so the others need
 * both. The GetValueFromSessionOrNavigateToUrl overloads are marked obsolete with the error flag,
 * so any call to them fails to compile.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using CommonInfrastructure.Utilities;

namespace CommonUiInfrastructure.Helpers
{
    public class SessionHelper
    {
        /// <summary>
        /// Not read by the accessors, which take the session from HttpContext.Current, so the value
        /// set by InitSession does not affect them.
        /// </summary>
        private static HttpSessionState session;
        #region Public Methods

        public static T GetValueFromSession<T>(string key)
        {
            T value = default(T);
            if (string.IsNullOrEmpty(key))
            {
                return default(T);
            }
            value = GetValueFromSession<T>(key,default(T));
            return value;

        }

        /// <summary>
        /// A null or empty key returns defaultValue before the session is touched; otherwise the
        /// key is looked up twice, once in IsSessionValueNull and once for the conversion.
        /// </summary>
        public static T GetValueFromSession<T>(string key, T defaultValue)
        {
            T value = defaultValue;
            if (string.IsNullOrEmpty(key))
            {
                return defaultValue;
            }
            // This local hides the static field of the same name.
            HttpSessionState session = HttpContext.Current.Session;
            if (!IsSessionValueNull(key))
            {
                value = CommonUtilities.ConvertToTemplate<T>(session[key], defaultValue);
            }
            else
            {
                value = defaultValue;
            }               
            return value;
        }

        /// <summary>
        /// The three-argument form forwards isEndResponse as true, and the forms without a default
        /// pass default(T); all of them reach the five-argument form.
        /// </summary>
        [Obsolete("This method is not in use anymore",true)]
        public static T GetValueFromSessionOrNavigateToUrl<T>(string key, HttpResponse httpResponse, string url)
        {
            T value = default(T);
            if (string.IsNullOrEmpty(key))
            {
                return default(T);
            }
            value = GetValueFromSessionOrNavigateToUrl<T>(key, httpResponse, url, true);
            return value;
        }

        [Obsolete("This method is not in use anymore", true)]
        public static T GetValueFromSessionOrNavigateToUrl<T>(string key,HttpResponse httpResponse, string url,T defaultValue)
        {
            T value = default(T);
            if (string.IsNullOrEmpty(key))
            {
                return defaultValue;
            }
            value = GetValueFromSessionOrNavigateToUrl<T>(key, httpResponse, url, true, defaultValue);
            return value;
        }

        [Obsolete("This method is not in use anymore", true)]
        public static T GetValueFromSessionOrNavigateToUrl<T>(string key,HttpResponse httpResponse, string url,bool isEndResponse)
        {
            T value = default(T);
            if (string.IsNullOrEmpty(key))
            {
                return default(T);
            }
            value = GetValueFromSessionOrNavigateToUrl<T>(key, httpResponse, url, isEndResponse,default(T));
            return value;
        }

        [Obsolete("This method is not in use anymore", true)]
        public static T GetValueFromSessionOrNavigateToUrl<T>(string key, HttpResponse httpResponse, string url,bool isEndResponse,T defaultValue)
        {
            T value = default(T);
            if (string.IsNullOrEmpty(key))
            {
                return defaultValue;
            }
            // When the key is missing, the response is redirected to url; exceptions from Redirect
            // are caught here, and the session is then read as in GetValueFromSession<T>(key).
            if (IsSessionValueNull(key))
            {
                try
                {
                    httpResponse.Redirect(url, isEndResponse);
                }
                catch { }
            }
            value = GetValueFromSession<T>(key);
            return value;
        }

        public static void InitSession(HttpSessionState session)
        {
            SessionHelper.session = session;
        }

        public static bool IsSessionValueNull(string key)
        {
            HttpSessionState session = HttpContext.Current.Session;            
            // Contents refers to the same session collection, so this matches session[key]; a
            // stored null counts as missing.
            return session.Contents[key] == null;
        }

        public static void RemoveValueFromSession(string key)
        {
            // Checking first skips Remove for keys that are absent or hold null.
            if (!IsSessionValueNull(key))
            {
                HttpSessionState session = HttpContext.Current.Session;                
                session.Remove(key);
            }
        }

        public static void RemoveAllValuesFromSession()
        {
            if (HttpContext.Current != null && HttpContext.Current.Session != null)
            {
                HttpSessionState session = HttpContext.Current.Session;
                session.RemoveAll();
            }
        }
        public static void SetValueToSession(string key, object value)
        {
            if (!string.IsNullOrEmpty(key))
            {
                HttpSessionState session = HttpContext.Current.Session;                
                session[key] = value;
            }
        }
        /// <summary>
        /// With a non-null request and a non-empty key, the request parameter of the same name is
        /// copied into the session. When that parameter is missing or empty, val is null and null
        /// is stored under key.
        /// </summary>
        public static void SetValueToSessionFromRequestParams(HttpRequest request, string key)
        {
            string val = null;
            if (request != null && !string.IsNullOrEmpty(key))
            {
                val = ParametersHelper.GetParamaterValueFromRequest<string>(request, key);
                if (!string.IsNullOrEmpty(key))
                {
                    SetValueToSession(key, val);
                }                
            }
        }
        #endregion Public Methods
    }
}
