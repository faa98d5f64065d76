/*
 * Loads the site list. GetSiteListItems fills the Sites table of a new dsSite from a parameterless
 * stored procedure, and the private constructor leaves the class usable only through that static
 * method.
 */
using System.Data.Common;
using Microsoft.Practices.EnterpriseLibrary.Data;

using eyeShareService.DataEntities;
using static eyeShareService.ConstantsEnums.eyeShareServiceConstants;

namespace eyeShareService.DataAccess
{
    public class GeneralDataDAL : BaseDAL
    {
        private GeneralDataDAL()
        {
        }

        public static dsSite GetSiteListItems()
        {
            dsSite retValue = new dsSite();

            Database database = BaseDAL.GetDatabase();
            DbCommand dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.GetAllSites);

            database.LoadDataSet(dbCommand, retValue, retValue.Sites.TableName);
            return retValue;
        }
    }
}
