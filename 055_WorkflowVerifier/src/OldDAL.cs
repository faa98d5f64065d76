/*
 * Runs SQL text over one SqlConnection that each instance creates in its constructor and reuses
 * for every call. Each public method opens the connection, does its work and closes it again, so
 * calls on one instance must not overlap. TestConnection reports failure as false, RunNonQuery
 * rethrows after closing, and RunQuery returns null on any failure, which the verifier's callers
 * check for.
 */
using System;
using System.Data.SqlClient;
using System.Data;

namespace WorkflowVerifier
{
    class OldDAL
    {
        #region Ctor

        /// <summary>
        /// With no argument, the connection uses a fixed connection string.
        /// </summary>
        public OldDAL()
        {
            _connectionString = @"data source = 127.0.0.1; User ID = sa; Password = <password>; initial catalog = BrilaVik;";
            _sqlConnection = new SqlConnection(_connectionString);
        }

        public OldDAL(string connectionString)
        {
            _connectionString = connectionString;
            _sqlConnection = new SqlConnection(_connectionString);
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Any failure to open is wrapped, and the inner exception's full text goes into the
        /// message.
        /// </summary>
        private void OpenConnection()
        {
            try
            {
                _sqlConnection.Open();
            }
            catch (Exception ex)
            {
                throw new Exception("Error openint db (" + ex.ToString() + ")");
            }
        }

        private void CloseConnection()
        {
            try
            {
                _sqlConnection.Close();
            }
            catch (Exception ex)
            {
                throw new Exception("Error closeing db (" + ex.ToString() + ")");
            }
        }

        #endregion

        #region Public Methods
        /// <summary>
        /// Opening and then closing shows the server can be reached, and an exception from either
        /// step gives false.
        /// </summary>
        public bool TestConnection()
        {
            try
            {
                OpenConnection();
                CloseConnection();
            }
            catch (Exception)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Any failure is rethrown after closing, so callers can tell whether the statement
        /// ran.
        /// </summary>
        public void RunNonQuery(string sqlQuery)
        {
            try
            {
                OpenConnection();
                // _sqlCommand and _dataAdapter are replaced on each call and are only used inside
                // that call.
                _sqlCommand = new SqlCommand(sqlQuery, _sqlConnection);
                _sqlCommand.ExecuteNonQuery();
                CloseConnection();
            }
            catch (Exception)
            {
                CloseConnection();
                throw;
            }
        }

        public DataTable RunQuery(string sqlQuery)
        {
            try
            {
                OpenConnection();
                _sqlCommand = new SqlCommand(sqlQuery, _sqlConnection);
                _dataAdapter = new SqlDataAdapter(_sqlCommand);
                DataTable dtb = new DataTable();
                _dataAdapter.Fill(dtb);
                CloseConnection();
                return dtb;
            }
            catch (Exception)
            {
                CloseConnection();
                // Null rather than an empty table marks a failure, so callers must check for it
                // before reading rows.
                return null;
            }
        }

        #endregion


        #region privates

        private SqlConnection _sqlConnection;
        private SqlCommand _sqlCommand;
        private SqlDataAdapter _dataAdapter;
        private string _connectionString = "";

        #endregion
    }
}
