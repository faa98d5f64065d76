/*
 * Loads workflow rows and ad-hoc query results from SQL Server through the Enterprise Library data
 * block. Each call builds a new Database from the static ConnectionString via GetDataBase, so that
 * property must be set before any query runs. A changed value takes effect on the next call.
 */
using System;
using Microsoft.Practices.EnterpriseLibrary.Data;
using System.Data;
using System.Data.Common;

namespace WorkflowVerifier
{
    /// <summary>
    /// class to communicate with the database
    /// </summary>
    public static class DAL
    {
        public static string ConnectionString { get; set; }


        /// <summary>
        /// Getting all Workflows
        /// </summary>
        /// <returns></returns>
        public static dsWorkflow GetAllWorkflows()
        {
            dsWorkflow _res = new dsWorkflow();
            Database _db = GetDataBase();
            DbCommand _sqlCommand = _db.GetSqlStringCommand(Resources.Queries.GetXomls);
            _db.LoadDataSet(_sqlCommand, _res, _res.Workflow.TableName);
            return _res;
        }


        public static DataSet RunQuery(string query)
        {
            DataSet _res = new DataSet();
            // The new table gets a default name, so Tables[0] exists and its name can be passed as
            // the table that LoadDataSet fills.
            _res.Tables.Add();
            Database _db = GetDataBase();
            DbCommand _sqlCommand = _db.GetSqlStringCommand(query);
            _db.LoadDataSet(_sqlCommand, _res, _res.Tables[0].TableName);
            return _res;
        }


        /// <summary>
        /// Getting Database Object
        /// </summary>
        /// <returns></returns>
        private static Database GetDataBase()
        {
            try
            {
                DbProviderFactory factory = DbProviderFactories.GetFactory("System.Data.SqlClient");
                Database _db = new GenericDatabase(ConnectionString, factory);
                return _db;
            }
            catch (Exception)
            {
                // Any failure from the factory lookup or the Database constructor becomes this
                // message, and the caught exception is not attached.
                throw new Exception("Could not factor database");
            }

        }

    }
}
