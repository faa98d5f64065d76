using System;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Text;
using CommonDataEntities;
using CommonInfrastructure.Enums;
using CommonInfrastructure.Utilities;
using Microsoft.Practices.EnterpriseLibrary.Data;


namespace CommonInfrastructure.Helpers
{
    /// <summary>
    /// Data base helper object
    /// </summary>
    public class DataBaseHelper
    {
        #region Static variables

        /// <summary>
        /// Default db. Highly recommended that this should be so, 
        /// because a lot of uses rely on this as default db
        /// </summary>
        private static Database defaultDb;

        #endregion

        #region Public Methods

        /// <summary>
        /// This method will be used to save the changes of the given table to the default
        /// data base using the insert, update and delete stored procedures
        /// </summary>
        /// <param name="ds">dataset</param>
        /// <param name="tableName">table name</param>
        /// <param name="dsStoredProcedures">Stored procedure data</param>
        public static void UpdateDefaultDb(DataSet ds, string tableName, dsStoredProcedureList dsStoredProcedures)
        {
            DbType dbType;
            int i = 0;
            StoredProcedureType storedProcedureType = StoredProcedureType.None;
            DbCommand insertCommand = null;
            DbCommand updateCommand = null;
            DbCommand deleteCommand = null;
            Database database = null;
            DbDataAdapter customDataAdapter = null;
            // Returns without writing anything when the target table is empty, the table name is
            // null or empty, or no procedure definitions were loaded.
            if (CommonUtilities.IsDataSetEmpty(ds, tableName) ||
                String.IsNullOrEmpty(tableName) ||
                CommonUtilities.IsDataSetEmpty(dsStoredProcedures, "StoredProcedures"))
            {
                return;
            }
            database = DefaultDb;
            // A command is built only for the types that have a definition. Without an update
            // definition, the adapter has no update command for modified rows.
            deleteCommand = GetCommand(database, dsStoredProcedures, StoredProcedureType.Delete, UpdateRowSource.None);
            insertCommand = GetCommand(database, dsStoredProcedures, StoredProcedureType.Insert, UpdateRowSource.None);
            updateCommand = GetCommand(database, dsStoredProcedures, StoredProcedureType.Update, UpdateRowSource.None);
            // Each definition row adds one parameter to the command of its type; the row's order
            // sets the order in which parameters are added.
            for (i = 0; i < dsStoredProcedures.StoredProcedures.Rows.Count; i++)
            {
                if (dsStoredProcedures.StoredProcedures[i] != null)
                {
                    storedProcedureType = CommonUtilities.ParseEnum<StoredProcedureType>(dsStoredProcedures.StoredProcedures[i].StoredProcedureType.ToString(), true);
                    // ParameterType must name a DbType member, ignoring case, for example "Int32".
                    dbType = CommonUtilities.ParseEnum<DbType>(dsStoredProcedures.StoredProcedures[i].ParameterType, true);
                    switch (storedProcedureType)
                    {
                        case StoredProcedureType.Insert:
                            database.AddInParameter(insertCommand,
                                    dsStoredProcedures.StoredProcedures[i].ParameterName.ToString(),
                                    dbType,
                                    dsStoredProcedures.StoredProcedures[i].SourceColumn.ToString(),
                                    DataRowVersion.Current);
                            break;

                        case StoredProcedureType.Update:
                            database.AddInParameter(updateCommand,
                                    dsStoredProcedures.StoredProcedures[i].ParameterName.ToString(),
                                    dbType,
                                    dsStoredProcedures.StoredProcedures[i].SourceColumn.ToString(),
                                    DataRowVersion.Current);
                            break;

                        case StoredProcedureType.Delete:
                            database.AddInParameter(deleteCommand,
                                dsStoredProcedures.StoredProcedures[i].ParameterName.ToString(),
                                dbType,
                                dsStoredProcedures.StoredProcedures[i].SourceColumn.ToString(),
                                DataRowVersion.Current);
                            break;
                        default:
                            // Any type other than Insert, Update or Delete in the definitions,
                            // Select included, throws here, after earlier rows have already added
                            // their parameters.
                            throw new NotImplementedException("Stored procedure type does not exist");
                    }
                }
            }
            customDataAdapter = database.GetDataAdapter();
            customDataAdapter.DeleteCommand = deleteCommand;
            customDataAdapter.InsertCommand = insertCommand;
            customDataAdapter.UpdateCommand = updateCommand;
            // A batch size of 0 asks the adapter to send the rows in the largest batches the
            // provider supports.
            customDataAdapter.UpdateBatchSize = 0;
            // Rows are processed by their RowState, and accepted changes reset it on success.
            customDataAdapter.Update(ds, tableName);

        }
        /// <summary>
        /// Gets database information
        /// </summary>
        /// <param name="db">data base object</param>
        /// <returns>string data base information</returns>
        private static string GetDataBaseInfo(Database db)
        {
            return string.Format("\r\n\tData base information:\r\n\t\t{0}\r\n", db.ConnectionStringWithoutCredentials);
        }

        /// <summary>
        /// Gets the command information.
        /// </summary>
        /// <param name="dbCommand">db command object</param>
        /// <returns>string db command information (textt and parameters details)</returns>
        private static string GetCommandInfo(DbCommand dbCommand)
        {
            int count = 0;
            StringBuilder stBuilder = new StringBuilder("\r\n\tParameters:\r\n");
            DbParameter dbParameter = null;
            if (dbCommand == null)
            {
                return null;
            }
            count = dbCommand.Parameters.Count;
            for (int i = 0; i < count; i++)
            {
                dbParameter = dbCommand.Parameters[i];
                if (dbParameter != null)
                {
                    stBuilder.Append(String.Format("\t\t{0}({1})={2}\r\n", dbParameter.ParameterName, dbParameter.DbType.ToString(), dbParameter.Value));
                }
            }
            return string.Format("\r\n\tCommand information:\r\n\t\t{0}\r\n{1}", dbCommand.CommandText, stBuilder.ToString());
        }

        /// <summary>
        /// Sets data base objects. Data base, db command, command builder, data adapter
        /// </summary>
        /// <param name="db">data base object</param>
        /// <param name="dbCommand">db command object</param>
        /// <param name="dbCommandBuilder">db command builder object</param>
        /// <param name="dbDataAdapter">db data adapter object</param>
        private static void SetDataBaseObjects(Database db, DbCommand dbCommand, ref DbCommandBuilder dbCommandBuilder, ref DbDataAdapter dbDataAdapter)
        {
            // Creates the adapter and command builder from the database's provider factory, then
            // links the builder to the adapter.
            dbDataAdapter = db.DbProviderFactory.CreateDataAdapter();
            dbCommandBuilder = db.DbProviderFactory.CreateCommandBuilder();
            dbCommand.Connection = db.CreateConnection();
            // The connection string without credentials is used, so this connection relies on
            // authentication that string does not carry.
            dbCommand.Connection.ConnectionString = db.ConnectionStringWithoutCredentials;
            dbDataAdapter.SelectCommand = dbCommand;
            dbCommandBuilder.DataAdapter = dbDataAdapter;
        }

        /// <summary>
        /// This method will be used to get stored procedure data
        /// </summary>
        /// <param name="groupCode">group code</param>
        /// <returns>stored procedure data</returns>
        public static dsStoredProcedureList GetStoredProcedureData(int groupCode)
        {
            Database db = null;
            DbCommand dbCommand = null;
            dsStoredProcedureList dsStoredProcedure = null;
            db = DefaultDb;
            dbCommand = db.GetStoredProcCommand("dbo.Stp_StoredProcedure_Select");
            dsStoredProcedure = new dsStoredProcedureList();
            db.AddInParameter(dbCommand, "@GroupCode", DbType.Int32, groupCode);
            // Rows load into the StoredProcedures table, the one UpdateDefaultDb and GetCommand
            // read.
            db.LoadDataSet(dbCommand, dsStoredProcedure, dsStoredProcedure.StoredProcedures.TableName);
            return dsStoredProcedure;
        }

        /// <summary>
        /// This method will be used to get db command which should be used 
        /// for given purpose(stored procedure type)
        /// </summary>
        /// <param name="db">db object</param>
        /// <param name="dsStoredProcedure">Stored procedure dataset</param>
        /// <param name="storedProcedureType">stored procedure type</param>
        /// <param name="updateRowSource">update row source</param>
        /// <returns>db command, or null if no stored procedure is defined for the given type</returns>
        private static DbCommand GetCommand(Database db, dsStoredProcedureList dsStoredProcedure, StoredProcedureType storedProcedureType, UpdateRowSource updateRowSource)
        {

            string filterExpression = null;
            dsStoredProcedureList.StoredProceduresRow[] storedProcedureRows = null;
            DbCommand dbCommand = null;
            // Selects by the enum's numeric value; Delete gives "StoredProcedureType = 3".
            filterExpression = string.Format("StoredProcedureType = {0}", (int)storedProcedureType);
            storedProcedureRows = dsStoredProcedure.StoredProcedures.Select(filterExpression) as dsStoredProcedureList.StoredProceduresRow[];
            if (storedProcedureRows != null && storedProcedureRows.Length > 0)
            {
                // The command is created from the database's provider factory.
                dbCommand = db.DbProviderFactory.CreateCommand();
                dbCommand.Connection = db.CreateConnection();
                // Only the first matching row's procedure name is used; every row of that type
                // contributes parameters.
                dbCommand.CommandText = storedProcedureRows[0].StoredProcedureName;
                dbCommand.CommandType = CommandType.StoredProcedure;
                dbCommand.UpdatedRowSource = updateRowSource;
            }
            else
            {
                dbCommand = null;
            }
            return dbCommand;
        }

        /// <summary>
        /// Gets Default Database object.
        /// </summary>
        public static Database DefaultDb
        {
            get
            {
                // The built database is never stored in defaultDb, so each access reads
                // configuration and builds a new GenericDatabase.
                if (defaultDb == null)
                {
                    ConfigManager.ConfigCollection configCollection;

                    configCollection = ConfigManager.ConfigCollection.Instance;
                    try
                    {
                        string connectionString = null;
                        string dbProviderName = null;
                        DbProviderFactory providerFactory;
                        connectionString = configCollection["ConnectionString"];
                        dbProviderName = configCollection["dbProvider"];
                        if (string.IsNullOrEmpty(dbProviderName))
                        {
                            // When no provider is configured, the SQL Server client is used.
                            dbProviderName = "System.Data.SqlClient";
                        }
                        providerFactory = DbProviderFactories.GetFactory(dbProviderName);
                        return new GenericDatabase(connectionString, providerFactory);
                    }
                    catch (Exception)
                    {
                        // Any failure while reading settings or resolving the provider is replaced
                        // by this message, and the cause is dropped.
                        throw new Exception("Could not read configuration settings");
                    }
                }
                else
                {
                    return defaultDb;
                }
            }
        }

  

        #endregion
    }
}
