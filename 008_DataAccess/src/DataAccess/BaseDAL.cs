/*
 * Builds an Enterprise Library database from the connection string and provider name in the shared
 * configuration collection, and each caller gets a new instance.
 */
using System;
using Microsoft.Practices.EnterpriseLibrary.Data;
using System.Data.Common;

namespace DataAccess
{
    public class BaseDAL
    {
        public static Microsoft.Practices.EnterpriseLibrary.Data.Database GetDatabase()
        {
            ConfigManager.ConfigCollection appSettings = ConfigManager.ConfigCollection.Instance;

            try
            {
                string connectionString = appSettings["ConnectionString"];
                string provider = appSettings["dbProvider"];
                // A null or empty provider setting falls back to the SQL Server client provider.
                if (string.IsNullOrEmpty(provider))
                    provider = "System.Data.SqlClient";
                DbProviderFactory factory = System.Data.Common.DbProviderFactories.GetFactory(provider);
                return new GenericDatabase(connectionString, factory);
            }
            catch (Exception)
            {
                // Any failure here, from reading settings, resolving the factory or building the
                // database, is reported with this one message.
                throw new Exception("Could not read configuration settings");
            }
        }

    }
}
