// Stand-in for Microsoft.Practices.EnterpriseLibrary.Data (Database, GenericDatabase): the members the
// project calls, carried out over ADO.NET's DbProviderFactory.
using System;
using System.Data;
using System.Data.Common;

namespace Microsoft.Practices.EnterpriseLibrary.Data
{
    public abstract class Database
    {
        private readonly string connectionString;
        private readonly DbProviderFactory dbProviderFactory;

        protected Database(string connectionString, DbProviderFactory dbProviderFactory)
        {
            if (string.IsNullOrEmpty(connectionString)) throw new ArgumentException("connectionString");
            if (dbProviderFactory == null) throw new ArgumentNullException("dbProviderFactory");
            this.connectionString = connectionString;
            this.dbProviderFactory = dbProviderFactory;
        }

        public DbProviderFactory DbProviderFactory { get { return dbProviderFactory; } }

        public string ConnectionString { get { return connectionString; } }

        public string ConnectionStringWithoutCredentials
        {
            get
            {
                DbConnectionStringBuilder builder = new DbConnectionStringBuilder();
                builder.ConnectionString = connectionString;
                foreach (string key in new[] { "password", "pwd", "user id", "uid" }) builder.Remove(key);
                return builder.ConnectionString;
            }
        }

        public DbConnection CreateConnection()
        {
            DbConnection connection = dbProviderFactory.CreateConnection();
            connection.ConnectionString = connectionString;
            return connection;
        }

        public DbCommand GetStoredProcCommand(string storedProcedureName)
        {
            return CreateCommand(CommandType.StoredProcedure, storedProcedureName);
        }

        public DbCommand GetSqlStringCommand(string query)
        {
            return CreateCommand(CommandType.Text, query);
        }

        private DbCommand CreateCommand(CommandType commandType, string commandText)
        {
            if (string.IsNullOrEmpty(commandText)) throw new ArgumentException("commandText");
            DbCommand command = dbProviderFactory.CreateCommand();
            command.CommandType = commandType;
            command.CommandText = commandText;
            return command;
        }

        public void AddInParameter(DbCommand command, string name, DbType dbType, object value)
        {
            DbParameter parameter = CreateParameter(command, name, dbType);
            parameter.Value = value ?? DBNull.Value;
        }

        public void AddInParameter(DbCommand command, string name, DbType dbType, string sourceColumn, DataRowVersion sourceVersion)
        {
            DbParameter parameter = CreateParameter(command, name, dbType);
            parameter.SourceColumn = sourceColumn;
            parameter.SourceVersion = sourceVersion;
        }

        private DbParameter CreateParameter(DbCommand command, string name, DbType dbType)
        {
            DbParameter parameter = command.CreateParameter();
            parameter.ParameterName = name;
            parameter.DbType = dbType;
            parameter.Direction = ParameterDirection.Input;
            command.Parameters.Add(parameter);
            return parameter;
        }

        public DbDataAdapter GetDataAdapter()
        {
            return dbProviderFactory.CreateDataAdapter();
        }

        public void LoadDataSet(DbCommand command, DataSet dataSet, string tableName)
        {
            LoadDataSet(command, dataSet, new[] { tableName });
        }

        /// <summary>Fills the tables in the order of the command's result sets.</summary>
        public void LoadDataSet(DbCommand command, DataSet dataSet, string[] tableNames)
        {
            if (tableNames == null || tableNames.Length == 0) throw new ArgumentException("tableNames");
            using (DbConnection connection = Open(command))
            using (DbDataAdapter adapter = dbProviderFactory.CreateDataAdapter())
            {
                adapter.SelectCommand = command;
                string systemName = "Table";
                for (int i = 0; i < tableNames.Length; i++)
                {
                    adapter.TableMappings.Add(i == 0 ? systemName : systemName + i, tableNames[i]);
                }
                adapter.Fill(dataSet);
                command.Connection = null;
            }
        }

        public object ExecuteScalar(DbCommand command)
        {
            using (DbConnection connection = Open(command))
            {
                object result = command.ExecuteScalar();
                command.Connection = null;
                return result;
            }
        }

        public int ExecuteNonQuery(DbCommand command)
        {
            using (DbConnection connection = Open(command))
            {
                int result = command.ExecuteNonQuery();
                command.Connection = null;
                return result;
            }
        }

        private DbConnection Open(DbCommand command)
        {
            DbConnection connection = CreateConnection();
            connection.Open();
            command.Connection = connection;
            return connection;
        }
    }

    public class GenericDatabase : Database
    {
        public GenericDatabase(string connectionString, DbProviderFactory dbProviderFactory)
            : base(connectionString, dbProviderFactory)
        {
        }
    }
}
