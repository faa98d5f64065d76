/*
 * Wraps one SQL Server connection that is opened in the constructor and stays open until Dispose
 * closes it, so every query method runs on that same open connection. Query text comes from the
 * Queries members, either joined by concatenation or filled with string.Format, with user-supplied
 * names and text passed through Escape first. Read helpers return -1 or an empty string instead of
 * throwing when a lookup does not yield the expected row count. Failures of the shared query
 * runners are recorded in a static status string that all instances share.
 */
using System;
using System.Data.SqlClient;
using System.Data;


namespace WorkflowDesigner
{
    class DAL : IDisposable
    {
        int _workflowId;
        SqlConnection _sqlConnection;
        SqlCommand _sqlCommand;
        SqlDataAdapter _dataAdapter;
        /// <summary>
        /// Stored only so the constructors can build the connection from it.
        /// </summary>
        string _connectionString = "";
        int _runWorkflowCounter;
        /// <summary>
        /// Static, so an error from any instance overwrites it; it is only ever set on failure and
        /// is never cleared after a later success.
        /// </summary>
        static string _sqlQueryStatus;
        public static string SqlQueryStatus
        {
            get { return DAL._sqlQueryStatus; }

        }


        /// <summary>
        /// Opening here means a bad connection string or an unreachable server makes construction
        /// throw instead of the first query.
        /// </summary>
        public DAL(string connectionString)
        {
            _connectionString = connectionString;
            _sqlConnection = new SqlConnection(_connectionString);
            OpenConnection();
        }

        /// <summary>
        /// Besides opening the connection, this stamps the given workflow row with the current
        /// process and thread identity before any other call can run.
        /// </summary>
        public DAL(string connectionString, int workflowId)
        {
            _workflowId = workflowId;
            _connectionString = connectionString;
            _sqlConnection = new SqlConnection(_connectionString);
            OpenConnection();

            UpdateWorkflowPIdAndRunState();
        }

        /// <summary>
        /// Rewraps any open failure as a plain Exception whose message embeds the full original
        /// exception text.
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

        /// <summary>
        /// Returns false on any exception from the open or close step; when it returns true, the
        /// close step has left the connection closed.
        /// </summary>
        public bool TestConnection()
        {
            try
            {
                this.OpenConnection();
                this.CloseConnection();
            }
            catch
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Records the error text, then rethrows the original exception, so callers still see the
        /// failure.
        /// </summary>
        public void RunNonQuery(string sqlQuery)
        {
            try
            {
                _sqlCommand = new SqlCommand(sqlQuery, _sqlConnection);
                _sqlCommand.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                DAL._sqlQueryStatus = "Error - " + ex.ToString();
                throw;
            }
        }

        /// <summary>
        /// Unlike RunNonQuery, a failure is not rethrown: the status is recorded and null is
        /// returned, which is why every caller checks for null.
        /// </summary>
        public DataTable RunQuery(string sqlQuery)
        {
            try
            {
                _sqlCommand = new SqlCommand(sqlQuery, _sqlConnection);
                _dataAdapter = new SqlDataAdapter(_sqlCommand);
                System.Data.DataTable dataTable = new DataTable();
                _dataAdapter.Fill(dataTable);
                return dataTable;
            }
            catch (Exception ex)
            {
                DAL._sqlQueryStatus = "Error - " + ex.ToString();
                return null;
            }
        }

        #region SQL Query functions
        public void UpdateWorkflowPIdAndRunState()
        {
            // The value is built by joining digits as text, not by adding: pid 4512 and managed
            // thread 9 give "45129", which parses to 45129.
            int pid = System.Diagnostics.Process.GetCurrentProcess().Id;
            int pIdThreadId;
            // int.Parse throws OverflowException when the joined digits pass Int32.MaxValue, for
            // example pid 123456 with thread 12345.
            pIdThreadId = int.Parse(pid.ToString() + System.Threading.Thread.CurrentThread.ManagedThreadId);

            this.RunNonQuery(Queries.UpdateWorkflowPIdAndRunState1 + pIdThreadId + Queries.UpdateWorkflowPIdAndRunState2 + _workflowId);
        }

        public int GetIDFromPID(int pid)
        {
            DataTable dataSet = this.RunQuery(Queries.GetIdFromPID + pid);
            // Both zero rows and more than one row count as not found here.
            if (dataSet == null || dataSet.Rows.Count != 1)
            {
                return -1;
            }
            else
            {
                return (int)dataSet.Rows[0]["Id"];
            }
        }

        public string GetXoml(int pid)
        {
            // The same single-row rule applies to all the Xoml lookups: a query error, no match or
            // several matches all give an empty string.
            DataTable dataSet = this.RunQuery(Queries.GetXomlForCurrentWorkflow + pid);
            if (dataSet == null || dataSet.Rows.Count != 1)
            {
                return string.Empty;
            }
            else
            {
                return (string)dataSet.Rows[0]["Xoml"];
            }
        }

        public string GetXoml(string name)
        {
            // The name is escaped because it is placed between the two query fragments as literal
            // text.
            DataTable dataSet = this.RunQuery(Queries.GetXomlByName1 + Escape(name) + Queries.GetXomlByName2);
            if (dataSet == null || dataSet.Rows.Count != 1)
            {
                return string.Empty;
            }
            else
            {
                return (string)dataSet.Rows[0]["Xoml"];
            }
        }

        public string GetXomlByID(int pid)
        {
            DataTable dataSet = this.RunQuery(Queries.GetXomlByID + pid);
            if (dataSet == null || dataSet.Rows.Count != 1)
            {
                return string.Empty;
            }
            else
            {
                return (string)dataSet.Rows[0]["Xoml"];
            }
        }

        public string GetUserFullName(int userId)
        {
            string userFullName = string.Empty;
            DataTable dataSet = null;
            try
            {
                dataSet = RunQuery(string.Format(Queries.GetUserFullName, userId));
                // Unlike the lookups above, this accepts several rows and uses the first one.
                if ((dataSet != null) && (dataSet.Rows.Count > 0))
                {
                    // The first and last names are joined with one space, so "Ann" and "Lee"
                    // become "Ann Lee".
                    userFullName = string.Format("{0} {1}", dataSet.Rows[0]["Fname"].ToString(), dataSet.Rows[0]["Lname"].ToString());
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return userFullName;
        }

        public DataTable GetWorkflowDetailsById(int workflowId)
        {
            DataTable dataSet = null;
            try
            {
                // A query failure comes back as null from RunQuery rather than as an exception, so
                // this can return null.
                dataSet = RunQuery(string.Format(Queries.GetWorkflowDetailsById, workflowId));
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return dataSet;
        }
        #endregion

        /// <summary>
        /// Returns the Pnumber of the first matching row, or -1 when the query fails or finds
        /// nothing.
        /// </summary>
        public int DoesWorkflowExists(string name, WorkflowType wfType)
        {
            DataTable dataSet;
            // The nullable value stays null unless a row is found, and the ?? operator then turns
            // that into -1.
            int? workflowFound = null;

            string sqlQuery = string.Format(Queries.GetWorkflowByNameAndType, Escape(name), (int)wfType);
             dataSet = RunQuery(sqlQuery);

            if (dataSet != null && dataSet.Rows.Count != 0)
            {
                workflowFound = (int)dataSet.Rows[0]["Pnumber"];
            }

            return workflowFound ?? -1;
        }

        /// <summary>
        /// Runs a separate query on the same open connection right after the insert;
        /// SaveNewWorkflow calls it immediately after its insert for that reason.
        /// </summary>
        private int GetInsertedWorkflowId()
        {
            string sqlQuery = Queries.GetInsertedWorkflowId;
            DataTable dataSet = this.RunQuery(sqlQuery);
            if (dataSet == null || dataSet.Rows.Count != 1)
            {
                return -1;
            }
            else
            {
                int id = -1;
                // TryParse sets id to 0 when the text does not parse, so a DBNull value, which
                // ToString turns into "", yields 0, not -1.
                Int32.TryParse(dataSet.Rows[0]["WorkflowId"].ToString(), out id);
                return id;
            }
        }

        //save codeactivity list items - crud operations;
        public void SaveCodeActivityListTable(int workflowId, string activityName, int compiledAssemblyId, ActivityLibrary.DataState state)
        {
            try
            {
                // Any state other than Added, Deleted or Modified falls through without touching
                // the database.
                switch (state)
                {
                    case ActivityLibrary.DataState.Added:
                        InsertCodeActivityList(workflowId, activityName, compiledAssemblyId);

                        break;

                    case ActivityLibrary.DataState.Deleted:
                        DeleteCodeActivity(activityName, workflowId);

                        break;

                    case ActivityLibrary.DataState.Modified:
                        UpdateCodeActivityList(workflowId, activityName, compiledAssemblyId);

                        break;

                }

            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public void DeleteCodeActivity(string codeActivityName, int workflowId)
        {
            // The activity name goes into the query through string.Format without Escape.
            string sqlQuery = string.Format(Queries.DeleteCodeActivity, workflowId, codeActivityName);            

            this.RunNonQuery(sqlQuery);
        }

        public void InsertCodeActivityList(int workflowId, string activityName, int compiledAssemblyId)
        {
            // Unlike the Format-built queries, the values here go in as parameters, so the
            // activity name needs no quote escaping.
            string sqlQuery = @"INSERT INTO [TBL_CodeActivities] (WorkflowId,ActivityName,CompiledAssemblyId)
                                                VALUES(@workflowId,@activityName,@compiledAssemblyId);";
            try
            {
                _sqlCommand = new SqlCommand(sqlQuery, _sqlConnection);
                _sqlCommand.Parameters.AddWithValue("@workflowId", workflowId);
                _sqlCommand.Parameters.AddWithValue("@activityName", activityName);            

                _sqlCommand.Parameters.AddWithValue("@compiledAssemblyId", compiledAssemblyId);
              
               _sqlCommand.ExecuteNonQuery();
            }
            catch (Exception Ex)
            {
                throw Ex;
            }
        }

        public void UpdateCodeActivityList(int workflowId, string activityName, int compiledAssemblyId)
        {
            // Changes only the assembly id of rows that match both the workflow and the activity
            // name; if no row matches, nothing is updated and nothing is thrown.
            string sqlQuery = @"UPDATE [TBL_CodeActivities]
                             Set [CompiledAssemblyId] = @compiledAssemblyId
                             Where [WorkflowId] = @workflowId and [ActivityName] = @activityName";

            try
            {
                _sqlCommand = new SqlCommand(sqlQuery, _sqlConnection);
              
                _sqlCommand.Parameters.AddWithValue("@workflowId", workflowId);
                _sqlCommand.Parameters.AddWithValue("@activityName", activityName);              
               
                _sqlCommand.Parameters.AddWithValue("@compiledAssemblyId", compiledAssemblyId);                   
                _sqlCommand.ExecuteNonQuery();
            }
            catch (Exception Ex)
            {
                throw Ex;
            }
        }

        public int SaveNewWorkflow(string name, string description, string xoml, int status, string details, int CreatedUserId, string creationDate, WorkflowType wfType, int categoryId)
        {
            // creationDate and CreatedUserId are each passed twice, so the format placeholders at
            // indices 5 and 6, and at 7 and 8, take the same values.
            string sqlQuery = string.Format(Queries.SaveNewWorkflow, Escape(name), Escape(description), xoml, status, Escape(details), creationDate, creationDate, CreatedUserId, CreatedUserId, (int)wfType, categoryId);
            this.RunNonQuery(sqlQuery);
            // The id returned comes from GetInsertedWorkflowId, so it is -1 when that query does
            // not return exactly one row.
            return GetInsertedWorkflowId();
        }

        public void SaveExistingWorkflow(string name, string description, string xoml, int pnumber, int status, string details, int modifiedUserId, string modificationDate)
        {
            // pnumber is the last format argument (index 7) and picks the workflow row to
            // overwrite.
            string sqlQuery = string.Format(Queries.SaveExistingWorkflow, Escape(name), Escape(description), xoml, status, Escape(details), modifiedUserId, modificationDate, pnumber);
            this.RunNonQuery(sqlQuery);

        }

        /// <summary>Doubles single quotes so a value can sit inside a quoted SQL literal.</summary>
        private static string Escape(string value)
        {
            // For example, O'Neil becomes O''Neil; a null value stays null, and string.Format
            // renders it as empty text.
            return value == null ? null : value.Replace("'", "''");
        }

        #region IDisposable Members

        /// <summary>
        /// Closes the connection opened by the constructor; any error while closing is rewrapped by
        /// CloseConnection and thrown.
        /// </summary>
        public void Dispose()
        {
            this.CloseConnection();
        }

        #endregion
    }
}
