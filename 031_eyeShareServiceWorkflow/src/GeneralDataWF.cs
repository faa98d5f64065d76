using System;
using eyeShareService.DataEntities;
using eyeShareService.BusinessLogic;


namespace eyeShareService.Workflow
{
    /// <summary>
    /// Static facade over GeneralDataBL; instances cannot be created.
    /// </summary>
    public class GeneralDataWF
    {
        // Prevents a default instance of the GeneralDataWF class from being created.
        private GeneralDataWF() {}

        /// <summary>
        /// Retrieves the Site List Data
        /// </summary>
        public static dsSite GetSiteListItems()
        {
            dsSite ds = null;
            
            try
            {
                // Reads through the business layer's cached variant, so the result may not reflect
                // the latest stored sites.
                ds = GeneralDataBL.GetSiteListItemsCache();
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return ds;
        }
    }
}
