using System;
using System.Web;
using CommonInfrastructure;
using CommonInfrastructure.Utilities;

namespace CommonUiInfrastructure.Helpers
{
    /// <summary>
    /// A class that contain static methods for pages navigation.
    /// </summary>
    public class NavigationHelper
    {
        #region Fields
        /// <summary>
        /// A single static prefix shared by all requests; the last InitUrlPrefix call wins.
        /// </summary>
        private static string absoluteUrlPrefix;
        #endregion

        #region Public Methods
        /// <summary>
        /// Gets the absolute Url of the specified Url
        /// </summary>
        /// <param name="constantUiKey">The relative url</param>        
        /// <returns></returns>
        public static string GetAbsoluteUrl(string constantUiKey)
        {
            string absUrl = null;
            if (string.IsNullOrEmpty(constantUiKey))
            {
                return null;
            }
            // The relative URL is appended as given, so it should start with "/" because the
            // prefix has no trailing slash.
            absUrl = string.Format("{0}{1}" , absoluteUrlPrefix , constantUiKey);
            return absUrl;
        }

        /// <summary>
        /// Initialize the URL pref
        /// </summary>
        /// <param name="baseUrl"></param>
        public static void InitUrlPrefix(string baseUrl)
        {
            baseUrl = baseUrl.Trim();
            if (baseUrl.EndsWith("/"))
            {
                baseUrl = baseUrl.Substring(0, baseUrl.LastIndexOf('/'));
            }
            absoluteUrlPrefix = baseUrl;
        }

        /// <summary>
        /// Initialize the URL pref
        /// </summary>
        /// <param name="request"></param>
        public static void InitUrlPrefix(HttpRequest request)
        {
            string appPath = null;
            string absoluteUrl = null;
            if (request == null)
            {
                return;
            }

            appPath = request.ApplicationPath;
            absoluteUrl = request.Url.AbsoluteUri;            
            // Scheme, host and port, then the application's path without a closing '/', so an
            // application at "/" gives "http://host:port".
            absoluteUrlPrefix = request.Url.GetLeftPart(UriPartial.Authority) + appPath.TrimEnd('/');
        }

        /// <summary>
        /// create a redirec to another page defined in the provided url parameter.
        /// </summary>
        /// <param name="httpResponse">The HttpResponse object that the function should use in
        /// order to redirect to the url page</param>         
        /// <param name="url">The url of the page that should be redirect to</param>               
        /// <param name="isEndResponse">Indicates if to end the current response</param>
        public static void RedirectToUrl(HttpResponse httpResponse, string url, bool isEndResponse)
        {
            // All exceptions from the redirect are caught and discarded, including the
            // ThreadAbortException raised when isEndResponse is true, so the caller carries on
            // with no error either way.
            try
            {
                httpResponse.Redirect(url, isEndResponse);
            }
            catch (System.Threading.ThreadAbortException ex)
            {
                string tmp = ex.Message;
            }
            catch (Exception ex)
            {
                string tmp = ex.Message;
            }
        }

        /// <summary>
        /// Transfer control to another page toe the specified Url
        /// </summary>
        /// <param name="httpServerUtility">The HttpServerUtility object that the function should use</param>
        /// <param name="url">The url of the page that should be redirect to</param>        
        /// <param name="isPreserveForm">Indicates whether to clear the ViewState and Request collection</param>
        public static void TransferToUrl(HttpServerUtility httpServerUtility, string url,bool isPreserveForm)
        {
            // With isPreserveForm true, the QueryString and Form collections stay available to the
            // target page.
            httpServerUtility.Transfer(url, isPreserveForm);
        }
        #endregion
    }
}
