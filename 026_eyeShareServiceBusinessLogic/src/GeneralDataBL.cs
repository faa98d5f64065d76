/*
 * Site list loading through a cache. The public method asks CacheHelper for the entry under the
 * "Sites" key and hands it the private loader. The loader reads the site list from GeneralDataDAL
 * whenever CacheHelper calls it.
 */
using CommonInfrastructure.Helpers;
using eyeShareService.DataAccess;
using eyeShareService.DataEntities;

namespace eyeShareService.BusinessLogic
{
    public class GeneralDataBL
    {
        private GeneralDataBL()
        {
        }
        public static dsSite GetSiteListItemsCache()
        {
            dsSite dsSiteList = null;
            string cacheKey = "Sites";

            // The loader is passed as a delegate with an empty argument array; CacheHelper decides
            // when it is called.
            dsSiteList =
                CacheHelper.CallCacheMethod<dsSite>(cacheKey,
                                                             GetSiteListItems, false,
                                                             new object[] { });

            return dsSiteList;
        }

        /// <summary>
        /// The parameters are ignored, and each call reads the full site list.
        /// </summary>
        private static dsSite GetSiteListItems(params object[] parameters)
        {
            dsSite dsSiteList = null;
            dsSiteList = GeneralDataDAL.GetSiteListItems();
            return dsSiteList;
        }
    }
}
