using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using CommonInfrastructure;
using CommonUiInfrastructure.Helpers;
using CommonUiInfrastructure.Utilities;

namespace CommonUiInfrastructure.Helpers
{
    /// <summary>
    /// Thin wrapper over the page's ClientScriptManager; it adds only the key check before
    /// registering.
    /// </summary>
    public class ClientScriptHelper
    {
        /// <summary>
        /// Creates a  javascript block inside the HTML page root (inside the page form).
        /// this block is executed when the page is loaded. 
        /// </summary>
        /// <param name="page">The page object</param>
        /// <param name="type">The script owner type</param>
        /// <param name="key">The script key name</param>
        /// <param name="script">The JS script to execute when the page is loaded.</param>
        /// <param name="isAddScriptTag">If true,  javascript block (<script type="text/javascript">) will added to the page.
        /// <remarks>If false, you should provide the final result script include the tag ('<></>') </remarks></param>
        public static void RegisterStartupScript(Page page, System.Type type, string key, string script, bool isAddScriptTag)
        {
            // The duplicate check goes by key alone, so a second script under the same key is
            // dropped even when the type or the script text differs.
            if (!page.ClientScript.IsStartupScriptRegistered(key))
            {
                page.ClientScript.RegisterStartupScript(type, key,script, isAddScriptTag);
            }
        }
    }
}
