/*
 * Reads and writes entries in the current HTTP application state by string key, turning stored
 * values into the requested type through CommonUtilities.ConvertToTemplate with a caller default.
 * Every accessor loads HttpContext.Current.Application into the shared static field before using
 * it. The value InitApplication stores there is therefore replaced on the next call, and a current
 * HTTP context must exist.
 */
using System.Web;
using CommonInfrastructure.Utilities;

namespace CommonUiInfrastructure.Helpers
{
    public class ApplicationHelper
    {
        private static HttpApplicationState application;
        #region Public Methods

        public static T GetValueFromApplication<T>(string key)
        {
            T value = default(T);
            if (string.IsNullOrEmpty(key))
            {
                return default(T);
            }
            // Passes default(T) as the fallback, so a missing entry yields default(T), for example
            // 0 for int.
            value = GetValueFromApplication<T>(key, default(T));
            return value;

        }

        public static T GetValueFromApplication<T>(string key, T defaultValue)
        {
            T value = defaultValue;
            if (string.IsNullOrEmpty(key))
            {
                return defaultValue;
            }
            application = HttpContext.Current.Application;
            if (!IsApplicationValueNull(key))
            {   
                value = CommonUtilities.ConvertToTemplate<T>(application[key], defaultValue);
            }
            else
            {
                value = defaultValue;
            }
            return value;
        }

        public static void InitApplication(HttpApplicationState application)
        {
            ApplicationHelper.application = application;
        }

        public static bool IsApplicationValueNull(string key)
        {
            application = HttpContext.Current.Application;            
            return application[key] == null;
        }

        public static void SetValueToApplication(string key, object value)
        {
            // A null or empty key is ignored without an error.
            if (!string.IsNullOrEmpty(key))
            {
                application = HttpContext.Current.Application;                
                application[key] = value;
            }
        }
        #endregion Public Methods
    }
}
