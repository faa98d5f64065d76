/*
 * Reads settings through two parameterless stored procedures: one fills the Settings table of a
 * dsSettings, and the other returns the license key as a string.
 */
using System.Data.Common;
using Microsoft.Practices.EnterpriseLibrary.Data;

using eyeShareService.DataEntities;
using static eyeShareService.ConstantsEnums.eyeShareServiceConstants;

namespace eyeShareService.DataAccess
{
    public class SettingDAL : BaseDAL
    {
        private SettingDAL()
        {
        }

        public static dsSettings FillSettingsData()
        {
            dsSettings myDataset = new dsSettings();

            Database database = BaseDAL.GetDatabase();
            DbCommand dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.FillSettingsData);

            database.LoadDataSet(dbCommand, myDataset, myDataset.Settings.TableName);

            return myDataset;
        }

        public static string GetLicenseKey()
        {
            string retValue = string.Empty;

            Database database = BaseDAL.GetDatabase();
            DbCommand dbCommand = database.GetStoredProcCommand(StoreProcedure.Name.GetLicenseKey);

            // ExecuteScalar yields the first column of the first row, or null when no row comes
            // back; in that case the method returns string.Empty.
            object result = database.ExecuteScalar(dbCommand);

            if (result != null) retValue = result.ToString();

            return retValue;
        }
    }
}
