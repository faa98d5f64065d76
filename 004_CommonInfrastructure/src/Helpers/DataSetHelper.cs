using System.Linq;
using System.Data;
using CommonDataEntities;
using CommonInfrastructure.Enums;
using CommonInfrastructure.Utilities;
using Microsoft.Practices.EnterpriseLibrary.Logging;

namespace CommonInfrastructure.Helpers
{
    /// <summary>
    /// Data set helper. Use to save data set changes to default data base
    /// </summary>
    public class DataSetHelper
    {
        #region Methods

        /// <summary>
        /// This method will be used to save the data set table to data base
        /// </summary>
        /// <param name="ds">dataset</param>
        /// <param name="tableName">table name</param>
        /// <param name="groupCode">group code</param>
        public static void SaveDataSetToDefaultDb(DataSet ds, string tableName, GroupCode groupCode)
        {
            dsStoredProcedureList dsStoredProcedureData = null;
            // Procedure definitions come from the cache, keyed by group, and are loaded only on a
            // miss.
            dsStoredProcedureData = GetDataSetFromCache(groupCode);
            DataBaseHelper.UpdateDefaultDb(ds, tableName, dsStoredProcedureData);
        }

        /// <summary>
        /// This method will be used to get data set from cache
        /// </summary>
        /// <param name="enumGroupCode">group code</param>
        /// <returns>stored procedure data set</returns>
        private static dsStoredProcedureList GetDataSetFromCache(GroupCode enumGroupCode)
        {
            dsStoredProcedureList dsStoredProcedureData = null;
            int intGroupCode = (int)enumGroupCode;
            string strKey = null;
            CacheHelper.CacheMethodDelegate<dsStoredProcedureList> cacheMethod = null;

            // The group number keeps each group's definitions separate; DutyUsers gives
            // "StoredProcedureList_4", which is then hashed.
            strKey = "StoredProcedureList_" + intGroupCode;
            cacheMethod = GetStoredProcedureData;
            dsStoredProcedureData = CacheHelper.CallCacheMethod(strKey, cacheMethod, true, intGroupCode);
            return dsStoredProcedureData;
        }

        /// <summary>
        /// This method will be used to get stored procedure data
        /// </summary>
        /// <returns>stored procedure data</returns>
        private static dsStoredProcedureList GetStoredProcedureData(params object[] parameters)
        {

            int groupCode = 0;
            // parameters[0] must hold the group code; the delegate gets exactly the arguments
            // passed to CallCacheMethod.
            groupCode = CommonUtilities.ParseInt32(parameters[0]);
            return DataBaseHelper.GetStoredProcedureData(groupCode);
        }

        #endregion
    }
}
