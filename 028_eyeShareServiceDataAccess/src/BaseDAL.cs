using System;
using System.Data.Common;

using Microsoft.Practices.EnterpriseLibrary.Data;

using eyeShareService.DataEntities;
using static eyeShareService.ConstantsEnums.eyeShareServiceConstants;

namespace eyeShareService.DataAccess
{
    /// <summary>
    /// Data service class for all Data Acccess Layer classes
    /// Provides a Db Connection object based on the config connection 
    /// and provider name setting.
    /// </summary>
    public class BaseDAL
    {
        /// <summary>
        /// Builds a new GenericDatabase from the "ConnectionString" and "dbProvider" settings on
        /// every call. Nothing is cached, so a configuration change takes effect on the next call.
        /// </summary>
        public static Database GetDatabase()
        {
            // Read Configuration
            ConfigManager.ConfigCollection config = (ConfigManager.ConfigCollection)ConfigManager.ConfigCollection.Instance;

            // Any failure here, including a provider name that is not registered, is replaced by
            // one generic exception. The original exception is not attached as the inner
            // exception.
            try
            {
                string dbConnectionString = config["ConnectionString"];
                string dbProvider = config["dbProvider"];

                // Default to SQL Server when no provider is configured
                if (string.IsNullOrEmpty(dbProvider))
                {
                    // This invariant name must match a provider registered with
                    // DbProviderFactories, or GetFactory throws.
                    dbProvider = "System.Data.SqlClient";
                }

                // Create Database connection
                DbProviderFactory providerFactory = DbProviderFactories.GetFactory(dbProvider);
                return new GenericDatabase(dbConnectionString, providerFactory);
            }
            catch (Exception)
            {
                throw new Exception("Could not read configuration settings");
            }
        }
    }
}
