/*
 * Wraps a SQL Server connection for workflow activities. It maps lookup tables between names and
 * numbers, writes outgoing-message rows and stores compiled code records. Most reads go through
 * RunQuery, which opens the instance's connection, fills a DataTable and closes it again; on any
 * failure it logs, stores the error text in the static SqlQueryStatus and returns null instead of
 * throwing. Writes built from Queries fragments go through RunNonQuery, which handles errors the
 * same way. The connection string, flow name and query status are static and so shared by all
 * instances, while the workflow ID belongs to each instance and must be nonzero before any
 * connection opens. The compiled-code methods instead let exceptions propagate;
 * SaveCodeAcitivityDataTable opens the connection for the insert and update helpers, which expect
 * it open.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using ActivityLibrary.Resources;

namespace ActivityLibrary
{
    /// <summary>
    /// Each instance owns one SqlConnection that is opened and closed around every call rather than
    /// held open between calls; Dispose only closes it.
    /// </summary>
    public class DAL: IDisposable
    {
        /// <summary>
        /// Created in the constructor from the connection string current at that moment, so
        /// changing ConnectionString later does not redirect an existing instance.
        /// </summary>
        private SqlConnection _sqlConnection;
        /// <summary>
        /// Both _sqlCommand and _dataAdapter are replaced by every query call and hold only the
        /// most recent command and adapter.
        /// </summary>
        private SqlCommand _sqlCommand;
        private SqlDataAdapter _dataAdapter;

        /// <summary>
        /// Static, so the two-argument constructor overwrites it for every instance created
        /// afterwards with the one-argument constructor.
        /// </summary>
        private static string _connectionString;
        /// <summary>
        /// Static flow name read by GetWorkflowNames; it is shared by all instances and must be set
        /// before that call.
        /// </summary>
        private static string _flowName;
        /// <summary>
        /// Inserted into the outgoing-message and reply queries; OpenConnection refuses to run
        /// while it is 0.
        /// </summary>
        private int _workflowID;
        /// <summary>
        /// Per-instance outcome of the most recent RunNonQuery: reset to false before executing,
        /// set true only after the command and the close both succeed.
        /// </summary>
        private bool _lastNonQuerySucceeded;
        /// <summary>
        /// Static: empty after the last successful RunQuery or RunNonQuery of any instance, "Error
        /// - " plus the exception text after a failure, and null before any query has finished.
        /// </summary>
        private static string _sqlQueryStatus;

        public static string ConnectionString
        {
            get { return _connectionString; }
            set { _connectionString = value; }
        }

        public static string FlowName
        {
            get { return _flowName; }
            set { _flowName = value; }
        }

        public int WorkflowID
        {
            get { return _workflowID; }
            set { _workflowID = value; }
        }

        /// <summary>
        /// Read-only from outside; only the query runners set it, so the value read here may come
        /// from another instance's query.
        /// </summary>
        public static string SqlQueryStatus
        {
            get { return _sqlQueryStatus; }
        }
        // Constructors
        public DAL(int workflowID)
        {
            // Uses whatever static connection string is current, so ConnectionString or the other
            // constructor must have set it before this constructor runs.
            _workflowID = workflowID;
            _sqlConnection = new SqlConnection(_connectionString);
        }

        /// <summary>
        /// Setting the static connection string is a side effect shared by later instances built
        /// with DAL(int).
        /// </summary>
        public DAL(int workflowID, string connectionString)
        {
            _workflowID = workflowID;
            _connectionString = connectionString;
            _sqlConnection = new SqlConnection(_connectionString);
        }

        /// <summary>
        /// Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
        /// becomes O''Neil; null stays null and then formats or concatenates as an empty string.
        /// </summary>
        private static string EscapeSql(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// Both precondition checks run before any database contact: a zero workflow ID or a
        /// missing connection throws immediately. Open failures are logged and rethrown as a plain
        /// Exception whose message carries the full original exception text.
        /// </summary>
        private void OpenConnection()
        {
            if (_workflowID == 0)
            {
                throw new Exception("Invalid workflow ID");
            }
            if (_sqlConnection == null)
            {
                throw new Exception("Error with connection (no connection)");
            }
            try
            {
                _sqlConnection.Open();
            }
            catch (Exception ex)
            {
                Log.WriteLog("Error opening db (" + ex.ToString() + ")");
                throw new Exception("Error opening db (" + ex.ToString() + ")");
            }
        }

        /// <summary>
        /// Close failures are logged and rethrown; since the runners call this from their catch and
        /// finally blocks, an exception here escapes the runner even when it was about to return
        /// null.
        /// </summary>
        private void CloseConnection()
        {
            try
            {
                _sqlConnection.Close();
            }
            catch (Exception ex)
            {
                Log.WriteLog("Error closeing db (" + ex.ToString() + ")");
                throw new Exception("Error closeing db (" + ex.ToString() + ")");
            }
        }

        /// <summary>
        /// Opens and immediately closes to prove the database can be reached. Any failure,
        /// including a zero workflow ID, is logged with the DAL and Connection test strings and
        /// reported as false rather than thrown.
        /// </summary>
        public bool TestConnection()
        {
            bool res;

            try
            {
                OpenConnection();
                CloseConnection();
                res = true;
            }
            catch (Exception ex)
            {
                Log.WriteLog("DAL", "Connection test", ex.ToString());
                res = false;
            }

            return res;
        }

        /// <summary>
        /// Errors do not reach the caller: they are logged and exposed only through SqlQueryStatus
        /// and _lastNonQuerySucceeded, so callers must check one of these.
        /// </summary>
        public void RunNonQuery(string sqlQuery)
        {
            // Reset first so that an exception anywhere in the try block leaves the flag false.
            _lastNonQuerySucceeded = false;
            try
            {
                OpenConnection();
                _sqlCommand = new SqlCommand(sqlQuery, _sqlConnection);
                _sqlCommand.ExecuteNonQuery();
                CloseConnection();

                _sqlQueryStatus = "";
                _lastNonQuerySucceeded = true;
            }
            catch (Exception ex)
            {
                // Covers the case where the open succeeded but the command failed; closing an
                // already closed SqlConnection has no effect.
                CloseConnection();

                Log.WriteLog("Error - " + ex.ToString());
                _sqlQueryStatus = "Error - " + ex.ToString();
            }
        }

        /// <summary>
        /// Returns a filled table on success, or null on any failure including a zero workflow ID.
        /// Most public lookups below turn a null and an empty table into the same not-found value.
        /// </summary>
        public DataTable RunQuery(string sqlQuery)
        {
            DataTable dt;

            try
            {
                OpenConnection();
                _sqlCommand = new SqlCommand(sqlQuery, _sqlConnection);
                _dataAdapter = new SqlDataAdapter(_sqlCommand);
                dt = new DataTable();
                // Fill runs on an already open connection, so the adapter leaves it open and the
                // explicit close below releases it.
                _dataAdapter.Fill(dt);
                CloseConnection();

                _sqlQueryStatus = "";
                return dt;
            }
            catch (Exception ex)
            {
                CloseConnection();

                Log.WriteLog("Error - " + ex.ToString());
                _sqlQueryStatus = "Error - " + ex.ToString();

                return null;
            }
        }

        /// <summary>
        /// isConnectionOpened only skips the open step; the finally block closes the connection in
        /// every case, so a caller that passed true finds it closed afterwards.
        /// </summary>
        public DataTable RunQuery(string sqlQuery, bool isConnectionOpened)
        {
            DataTable dt;

            try
            {
                if (!isConnectionOpened)
                {
                    OpenConnection();
                }

                _sqlCommand = new SqlCommand(sqlQuery, _sqlConnection);
                _dataAdapter = new SqlDataAdapter(_sqlCommand);
                dt = new DataTable();
                _dataAdapter.Fill(dt);

                _sqlQueryStatus = "";

                return dt;
            }
            catch (Exception ex)
            {

                Log.WriteLog("Error - " + ex.ToString());
                _sqlQueryStatus = "Error - " + ex.ToString();

                return null;

            }
            finally
            {
                CloseConnection();
            }
        }

        /// <summary>
        /// Create a new line in lineoutgoing table with new message to be send
        /// </summary>
        /// <param name="mNumber">The message type</param>
        /// <param name="emailSubject">The message subject</param>
        /// <param name="emailBody">The message</param>
        /// <param name="statusID">The unit status</param>
        /// <param name="userNumber">The desination user id</param>
        /// <returns>Returns true if the query executed successfully; otherwise false.</returns>
        public bool NewLineoutgoingMessage(int mNumber, string emailSubject, string emailBody, int statusID, int userNumber)
        {
            string sqlQuery = "";

            // The query is assembled by alternating seven Queries fragments with the values: both
            // text fields are quote-escaped, and the numbers, including this instance's workflow
            // ID, go in as decimal text.
            sqlQuery = Queries.NewLineoutgoingMessage1 + mNumber + Queries.NewLineoutgoingMessage2 + EscapeSql(emailSubject) + Queries.NewLineoutgoingMessage3 +
                        EscapeSql(emailBody) + Queries.NewLineoutgoingMessage4 + statusID + Queries.NewLineoutgoingMessage5 + _workflowID + Queries.NewLineoutgoingMessage6 +
                        userNumber + Queries.NewLineoutgoingMessage7;

            RunNonQuery(sqlQuery);

            // This reads the per-instance result of the RunNonQuery call just made, not the
            // static SqlQueryStatus.
            if (_lastNonQuerySucceeded)
            {
                return true;
            }
            else
            {
                return false;
            }

        }

        /// <summary>
        /// Returns null both when the query fails and when the group has no members, so callers
        /// cannot tell the two apart.
        /// </summary>
        private DataTable GetUsersOfGroup(int groupNumber)
        {
            DataTable users = RunQuery(Queries.GetUsersOfGroup + groupNumber);

            if ((users == null) || (users.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return users;
            }
        }

        /// <summary>
        /// Create a new line in lineoutgoing table with new message to be send
        /// </summary>
        /// <param name="mNumber">The message type</param>
        /// <param name="emailSubject">The message subject</param>
        /// <param name="emailBody">The message</param>
        /// <param name="statusID">The unit status</param>
        /// <param name="groupNumber">The group to send the message to</param>
        /// <returns>Returns true if the query executed successfully; otherwise false.</returns>
        public bool NewLineoutgoingMessageToGroup(int mNumber, string emailSubject, string emailBody, int statusID, int groupNumber)
        {
            // Sends one message per member, reading each member's ID from the Unumber column,
            // which must unbox as an int.
            DataTable users = GetUsersOfGroup(groupNumber);

            bool exit = true;

            if (users != null)
            {
                // Stops at the first failed insert and returns false, and rows already written for
                // earlier members stay. Example: three members where the second insert fails gives
                // one row written, the third never attempted, and false.
                foreach (DataRow userRow in users.Rows)
                {
                    exit = NewLineoutgoingMessage(mNumber, emailSubject, emailBody, statusID, (int)userRow["Unumber"]);
                    if (!exit)
                    {
                        break;
                    }
                }
            }
            else
            {
                // An empty group or a failed member query counts as failure.
                exit = false;
            }

            return exit;
        }

        public string GetReplyFromLineoutgoing()
        {
            string sqlQuery = "";

            // This instance's workflow ID sits between the two fragments.
            sqlQuery = sqlQuery + Queries.GetReplyFromLineoutgoing1 + _workflowID;
            sqlQuery = sqlQuery + Queries.GetReplyFromLineoutgoing2;

            DataTable reply = RunQuery(sqlQuery);

            // Requires exactly one row: none or several give string.Empty, which is also what a
            // NULL Reply produces through ToString.
            if ((reply == null) || (reply.Rows.Count != 1))
            {
                return string.Empty;
            }

            return reply.Rows[0]["Reply"].ToString();
            
        }

        /// <summary>
        /// Get the code name by code number
        /// </summary>
        /// <param name="codeNumber">The code number</param>
        /// <returns>Returns code name if exists; otherwise string.Empty</returns>
        public string GetCodeName(int codeNumber)
        {
            string codeName = string.Empty;
            // Unlike the RunQuery-based lookups, this opens the connection itself, lets any
            // exception propagate, and closes the connection in finally.
            string sqlQuery = String.Format(Queries.GetCodeName, codeNumber);

            try
            {
                OpenConnection();
                _sqlCommand = new SqlCommand(sqlQuery, _sqlConnection);

                var res = _sqlCommand.ExecuteScalar();

                // ExecuteScalar gives null when no row comes back; a NULL column arrives as
                // DBNull, whose ToString is empty, so both cases end as string.Empty.
                if (res != null)
                {
                    codeName = res.ToString();
                }

            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                CloseConnection();
            }

            return codeName;

        }

        /// <summary>
        /// The workflowId argument goes into the query, but OpenConnection still checks this
        /// instance's own workflow ID. Returns -1 when no row comes back; a value that is not an
        /// integer gives 0, because TryParse sets its out value to 0 on failure.
        /// </summary>
        public int IsCodeActivityExist(int workflowId, string ActivityName)
        {
            int idResult = -1;
            string strSql = String.Format(Queries.IsCodeActivityExists, workflowId, EscapeSql(ActivityName));
            try
            {
                OpenConnection();
                _sqlCommand = new SqlCommand(strSql, _sqlConnection);

                var res = _sqlCommand.ExecuteScalar();

                if (res != null)
                {
                    Int32.TryParse(res.ToString(), out idResult);
                }

                return idResult;

            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                CloseConnection();
            }
        }

        public DataTable GetCodeActivityDataByCodeNameAndType(String codeName, String codeType)
        {
            DataTable dt = null;

            try
            {
                // No query runs when either argument is null or empty, and the result is null.
                // Otherwise the result is RunQuery's, which is also null when the query fails,
                // since RunQuery does not throw.
                if (!string.IsNullOrEmpty(codeName) && !string.IsNullOrEmpty(codeType))
                {
                    dt = RunQuery(String.Format(Queries.GetCodeActivityDataByCodeName, EscapeSql(codeName), EscapeSql(codeType)));
                }

                return dt;
            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        /// <summary>
        /// Reads the ID column of the first matching row: -1 when there is none, 0 when that value
        /// does not parse as an int.
        /// </summary>
        public int IsCompiledAssemblyExists(String codeName, string codeType)
        {
            int idResult = -1;

            try
            {
                DataTable dtAssembly = GetCodeActivityDataByCodeNameAndType(codeName, codeType);

                if (dtAssembly != null && dtAssembly.Rows.Count > 0)
                {
                    Int32.TryParse(dtAssembly.Rows[0]["ID"].ToString(), out idResult);
                }

                return idResult;

            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Opens the connection once for the helper, which expects it open, and closes it in
        /// finally. compiledCode is converted to Base64 text before storing, so a null array makes
        /// Convert throw ArgumentNullException.
        /// </summary>
        public int SaveCodeAcitivityDataTable(String codeName, string codeDescription, String codeType, String referencedAssemblies, String code, Byte[] compiledCode, DataState state)
        {
            int res = -1;

            try
            {
                res = -1;
                OpenConnection();

                // Only Added returns the new row's ID. Modified returns -1 even on success, and
                // any other state touches nothing and returns -1.
                switch (state)
                {
                    case DataState.Added:
                        res = InsertCodeAcitivityDataTable(codeName, codeDescription, referencedAssemblies, code, codeType, Convert.ToBase64String(compiledCode));
                        break;
                    case DataState.Modified:
                        UpdateCodeActivityDataTable(codeName, codeDescription, referencedAssemblies, code, codeType, Convert.ToBase64String(compiledCode));
                        break;
                }

                return res;

            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                CloseConnection();
            }
        }

        /// <summary>
        /// Expects _sqlConnection to be open already, as SaveCodeAcitivityDataTable arranges. The
        /// returned ID is the identity value generated by this insert in this scope.
        /// </summary>
        public int InsertCodeAcitivityDataTable(String codeName, string codeDescription, String referencedAssemblies, String code, String codeType, String compiledCode)
        {
            int newID = -1;
            // Values travel as command parameters here, so no quote-escaping is applied to them.
            string sqlInsert = @"INSERT INTO [TBL_CompiledAssemblies] 
                                                  ([CodeName],[CodeDescription],[ReferencedAssemblies],[Code],[Type],[CompiledCodeAsString]) 
                                                  VALUES(@codeName,@codeDescription,@referencedAssemblies,@code,@type,@compiledCodeAsString) select SCOPE_IDENTITY()";

            try
            {
                _sqlCommand = new SqlCommand(sqlInsert, _sqlConnection);
                _sqlCommand.Parameters.AddWithValue("@codeName", codeName);
                _sqlCommand.Parameters.AddWithValue("@codeDescription", codeDescription);
                _sqlCommand.Parameters.AddWithValue("@referencedAssemblies", referencedAssemblies);
                _sqlCommand.Parameters.AddWithValue("@code", code);
                _sqlCommand.Parameters.AddWithValue("@type", codeType);
                _sqlCommand.Parameters.AddWithValue("@compiledCodeAsString", compiledCode);

                var res = _sqlCommand.ExecuteScalar();

                // If the identity text does not parse as an int, TryParse sets newID to 0, not -1.
                Int32.TryParse(res.ToString(), out newID);

                return newID;

            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        /// <summary>
        /// Like the insert, this expects an open connection. It rewrites description, references,
        /// code and compiled text of every row whose Type and CodeName both match; name and type
        /// themselves never change, and no match simply updates nothing.
        /// </summary>
        public void UpdateCodeActivityDataTable(string codeName, string codeDescription, String referencedAssemblies, String code, String codeType, String compiledCode)
        {
            string sqlUpdate = @"UPDATE [TBL_CompiledAssemblies] 
                           SET [CodeDescription] = @codeDescription,
                               [ReferencedAssemblies] = @referencedAssemblies,
                               [Code] = @code,
                               [CompiledCodeAsString] = @compiledCode
                           WHERE [Type] = @type and CodeName = @codeName";

            try
            {
                _sqlCommand = new SqlCommand(sqlUpdate, _sqlConnection);
                _sqlCommand.Parameters.AddWithValue("@codeName", codeName);
                _sqlCommand.Parameters.AddWithValue("@codeDescription", codeDescription);
                _sqlCommand.Parameters.AddWithValue("@referencedAssemblies", referencedAssemblies);
                _sqlCommand.Parameters.AddWithValue("@code", code);
                _sqlCommand.Parameters.AddWithValue("@type", codeType);
                _sqlCommand.Parameters.AddWithValue("@compiledCode", compiledCode);

                _sqlCommand.ExecuteNonQuery();

            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        #region Common data for dropdown data sources

        /// <summary>
        /// The dropdown loaders in this region return RunQuery's table unchanged: null on failure,
        /// but an empty table when nothing matches, unlike the later loaders that turn an empty
        /// table into null.
        /// </summary>
        public DataTable GetNamespaceList()
        {
            DataTable dt = null;

            try
            {
                dt = RunQuery(Queries.GetNamespaceList);
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return dt;
        }

        public DataTable GetClassList(int namespaceId)
        {
            DataTable dt = null;
            try
            {
                dt = RunQuery(String.Format(Queries.GetClassList, namespaceId));
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return dt;
        }

        public DataTable GetPropertyList(int classId)
        {
            DataTable dt = null;
            try
            {
                dt = RunQuery(String.Format(Queries.GetPropertyList, classId));
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return dt;
        }

        public DataTable GetConditions()
        {
            DataTable dt = null;
            
            dt = RunQuery(Queries.GetConditions);
            
            return dt;
        }

        /// <summary>
        /// Reads Name from the first row, so several matches yield the first; none, or a failed
        /// query, gives string.Empty.
        /// </summary>
        public string GetConditionName(int conditionId)
        {
            DataTable dt = null;
            string res = string.Empty;

            dt = RunQuery(String.Format(Queries.GetConditionName, conditionId));

            if (dt != null && dt.Rows.Count > 0)
            {
                res = dt.Rows[0]["Name"].ToString();
            }

            return res;
        }

        /// <summary>
        /// Returns -1 for no row, a failed query or a Number that is not an integer.
        /// </summary>
        public int GetConditionId(string conditionName)
        {
            int conditionId = -1;

            DataTable dt = null;

            dt = RunQuery(String.Format(Queries.GetConditionId, EscapeSql(conditionName)));

            if (dt != null && dt.Rows.Count > 0)
            {
                try
                {
                    // Int32.Parse throws on text that is not a number, e.g. a NULL Number becomes
                    // an empty string and lands in the catch, giving -1.
                    conditionId = Int32.Parse(dt.Rows[0]["Number"].ToString());
                }
                catch (Exception ex)
                {
                    conditionId = -1;
                    return conditionId;
                }
            }

            return conditionId;
        }

        public DataTable GetHosts()
        {
            DataTable hosts = null;

            hosts = RunQuery(Queries.GetHosts);

            return hosts;
        }

        public string GetHostName(int hostId)
        {
            DataTable dt = null;
            string res = string.Empty;

            dt = RunQuery(String.Format(Queries.GetHostName, hostId));

            if (dt != null && dt.Rows.Count > 0)
            {
                res = dt.Rows[0]["Hname"].ToString();
            }

            return res;
        }

        /// <summary>
        /// A missing row gives -1, but a row whose Hnumber does not parse, e.g. NULL turned into an
        /// empty string, gives 0 through TryParse.
        /// </summary>
        public int GetHostId(string hostName)
        {
            int hostId = -1;

            DataTable dt = null;

            dt = RunQuery(String.Format(Queries.GetHostId, EscapeSql(hostName)));

            if (dt != null && dt.Rows.Count > 0)
            {
                Int32.TryParse(dt.Rows[0]["Hnumber"].ToString(), out hostId);
            }

            return hostId;
        }

        public DataTable GetSites()
        {
            DataTable sites = null;

            sites = RunQuery(Queries.GetSites);

            return sites;
        }

        public string GetSiteName(int siteId)
        {
            DataTable dt = null;
            string res = string.Empty;

            dt = RunQuery(String.Format(Queries.GetSiteName, siteId));

            if (dt != null && dt.Rows.Count > 0)
            {
                res = dt.Rows[0]["Name"].ToString();
            }

            return res;
        }

        /// <summary>
        /// Same rules as GetHostId: -1 with no row, 0 when Number does not parse.
        /// </summary>
        public int GetSiteId(string siteName)
        {
            int siteId = -1;

            DataTable dt = null;

            dt = RunQuery(String.Format(Queries.GetSiteId, EscapeSql(siteName)));

            if (dt != null && dt.Rows.Count > 0)
            {
                Int32.TryParse(dt.Rows[0]["Number"].ToString(), out siteId);
            }

            return siteId;
        }

        /// <summary>
        /// Dispatch is an exact, case-sensitive match on the four type names; any other value,
        /// including null, returns null.
        /// </summary>
        public DataTable GetUsersByType(string type)
        {
            switch (type)
            {
                case "User": return this.GetUsers();
                case "Group": return this.GetGroups();
                case "Duty": return this.GetDuties();
                case "Skill": return this.GetSkills();
            }

            return null;
        }

        /// <summary>
        /// Returns null for a failed query and for an empty result alike.
        /// </summary>
        public DataTable GetUsers()
        {
            DataTable users = RunQuery(Queries.GetUsers);

            if ((users == null) || (users.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return users;
            }
        }

        public int GetUserId(string userName)
        {
            int userId = -1;

            DataTable dt = null;

            // The literal %From% maps to the fixed ID 999999999 without a database call;
            // GetUserName maps that ID back, so the two methods must keep the same pair.
            if (userName == "%From%")
            {
              userId = 999999999; 
            }
            else
            {
                dt = RunQuery(String.Format(Queries.GetUserId, EscapeSql(userName)));

                if (dt != null && dt.Rows.Count > 0)
                {
                    Int32.TryParse(dt.Rows[0]["Unumber"].ToString(), out userId);
                }
            }

            return userId;
        }

        /// <summary>
        /// Returns 0 when the count query fails or yields no row.
        /// </summary>
        public int GetNumOfUsers()
        {
            DataTable users = RunQuery(Queries.GetNumOfUsers);

            if ((users == null) || (users.Rows.Count == 0))
            {
                return 0;
            }
            else
            {
                // The count is unboxed directly, so NumOfUsers must come back as a .NET int for
                // the cast to succeed; the other count methods follow the same pattern.
                return (int)users.Rows[0]["NumOfUsers"];
            }
        }

        public string GetUserName(int userId)
        {
            DataTable dt = null;
            string res = string.Empty;

            // Inverse of the %From% case in GetUserId, again without a database call.
            if (userId == 999999999)
            {
                res = "%From%";
            }
            else
            {
                dt = RunQuery(String.Format(Queries.GetUserName, userId));

                if (dt != null && dt.Rows.Count > 0)
                {
                    res = dt.Rows[0]["Name"].ToString();
                }
            }

            return res;
        }

        public bool IsUserHasListener(string userName)
        {
            // True when at least one Accounts row has this user name and ModuleNumber 1; a failed
            // query reads as false.
            DataTable dt = RunQuery(String.Format("Select ModuleNumber from dbo.Accounts where Uname='{0}' and ModuleNumber=1", EscapeSql(userName)));
            if (dt != null && dt.Rows.Count > 0)
                return true;

            return false;
        }

        #endregion

        #region Users

        public DataTable GetSkills()
        {
            DataTable skills = RunQuery(Queries.GetSkills);

            if ((skills == null) || (skills.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return skills;
            }
        }

        /// <summary>
        /// Requires exactly one matching row: zero or several give -1, the same value as a failed
        /// query.
        /// </summary>
        public int GetSkillNumber(string skillName)
        {
            DataTable skillNumber = RunQuery(Queries.GetSkillNumber1 + EscapeSql(skillName) + Queries.GetSkillNumber2);

            if ((skillNumber == null) || (skillNumber.Rows.Count != 1))
            {
                return -1;
            }
            else
            {
                return (int)skillNumber.Rows[0]["Number"];
            }
        }

        /// <summary>
        /// Exactly one row is required, otherwise an empty string; Name is cast directly to string.
        /// </summary>
        public string GetSkillName(int skillNumber)
        {
            DataTable skillName = RunQuery(Queries.GetSkillName + skillNumber);

            if ((skillName == null) || (skillName.Rows.Count != 1))
            {
                return "";
            }
            else
            {
                return (string)skillName.Rows[0]["Name"];
            }
        }

        public int GetNumOfSkills()
        {
            DataTable skills = RunQuery(Queries.GetNumOfSkills);

            if ((skills == null) || (skills.Rows.Count == 0))
            {
                return 0;
            }
            else
            {
                return (int)skills.Rows[0]["NumOfSkills"];
            }
        }

        public DataTable GetGroups()
        {
            DataTable groups = RunQuery(Queries.GetGroups);

            if ((groups == null) || (groups.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return groups;
            }
        }

        public int GetGroupNumber(string groupName)
        {
            // Same exactly-one rule as GetSkillNumber, reading the group number from Ugnumber.
            DataTable groupNumber = RunQuery(Queries.GetGroupNumber1 + EscapeSql(groupName) + Queries.GetGroupNumber2);

            if ((groupNumber == null) || (groupNumber.Rows.Count != 1))
            {
                return -1;
            }
            else
            {
                return (int)groupNumber.Rows[0]["Ugnumber"];
            }
        }

        public int GetNumOfGroups()
        {
            DataTable groups = RunQuery(Queries.GetNumOfGroups);

            if ((groups == null) || (groups.Rows.Count == 0))
            {
                return 0;
            }
            else
            {
                return (int)groups.Rows[0]["NumOfGroups"];
            }
        }

        public string GetGroupName(int groupNumber)
        {
            DataTable groupName = RunQuery(Queries.GetGroupName + groupNumber);

            if ((groupName == null) || (groupName.Rows.Count != 1))
            {
                return "";
            }
            else
            {
                return (string)groupName.Rows[0]["Name"];
            }
        }

        public int GetDutyNumber(string dutyName)
        {
            // Same exactly-one rule, reading the duty number from Dnumber; not-found is -1.
            DataTable dutyNumber = RunQuery(Queries.GetDutyNumber1 + EscapeSql(dutyName) + Queries.GetDutyNumber2);

            if ((dutyNumber == null) || (dutyNumber.Rows.Count != 1))
            {
                return -1;
            }
            else
            {
                return (int)dutyNumber.Rows[0]["Dnumber"];
            }
        }

        public DataTable GetDuties()
        {
            // Duties are loaded through the shift query; GetNumOfDuties and GetDutyName likewise
            // use the shift queries and the NumOfShifts column.
            DataTable Duties = RunQuery(Queries.GetShifts);

            if ((Duties == null) || (Duties.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return Duties;
            }
        }

        public int GetNumOfDuties()
        {
            DataTable Duties = RunQuery(Queries.GetNumOfShifts);

            if ((Duties == null) || (Duties.Rows.Count == 0))
            {
                return 0;
            }
            else
            {
                return (int)Duties.Rows[0]["NumOfShifts"];
            }
        }

        public DataTable GetDutyLevels(string shiftName)
        {
            
            // Built in memory without a database call: one string column named Level holding "1"
            // through "20" in order.
            DataTable levels = new DataTable();

            // Create column of datatable
            levels.Columns.Add(new DataColumn("Level"));

            // Create rows of table
            for(int i = 1; i <= 20; i++)
            {
                DataRow dr = levels.NewRow();
                dr["Level"] = i.ToString();

                levels.Rows.Add(dr);
            }

            return levels;
        }

        public string GetDutyName(int shiftNumber)
        {
            DataTable dutyName = RunQuery(Queries.GetShiftName + shiftNumber);

            if ((dutyName == null) || (dutyName.Rows.Count != 1))
            {
                return "";
            }
            else
            {
                return (string)dutyName.Rows[0]["Name"];
            }
        }

        /// <summary>
        /// Parses each generated level and compares; with the fixed range this is true exactly for
        /// 1 to 20, e.g. 20 gives true while 0 or 21 gives false.
        /// </summary>
        public bool DoesDutyLevelExists(string shiftName, int shiftLevel)
        {
            DataTable levels = GetDutyLevels(shiftName);

            foreach (DataRow row in levels.Rows)
            {
                if (int.Parse((string)row["Level"]) == shiftLevel)
                {
                    return true;
                }
            }

            return false;
        }

        public DataTable GetCommands()
        {
            DataTable commands = RunQuery(Queries.GetCommands1);

            if ((commands == null) || (commands.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return commands;
            }
        }

        public int GetCommandNumber(string commandName)
        {
            // Same exactly-one rule as the other name-to-number lookups; -1 when not found.
            DataTable commandNumber = RunQuery(Queries.GetCommandNumber1 + EscapeSql(commandName) + Queries.GetCommandNumber2);

            if ((commandNumber == null) || (commandNumber.Rows.Count != 1))
            {
                return -1;
            }
            else
            {
                return (int)commandNumber.Rows[0]["Number"];
            }
        }

        public string GetCommandName(int commandNumber)
        {
            DataTable commandName = RunQuery(Queries.GetCommandName + commandNumber);

            if ((commandName == null) || (commandName.Rows.Count != 1))
            {
                return "";
            }
            else
            {
                return (string)commandName.Rows[0]["Name"];
            }
        }
        #endregion

        #region Templates
        /// <summary>
        /// Not-found here is 0 rather than -1, as it also is for solutions, workflows, time frames,
        /// external services, severities and incidents; callers must test for the value their own
        /// lookup uses.
        /// </summary>
        public int GetTemplateNumber(string templateName)
        {
            DataTable templateNumber = RunQuery(Queries.GetTemplateNumber1 + EscapeSql(templateName) + Queries.GetTemplateNumber2);

            if ((templateNumber == null) || (templateNumber.Rows.Count != 1))
            {
                return 0;
            }
            else
            {
                return (int)templateNumber.Rows[0]["Tnumber"];
            }
        }

        public DataTable GetTemplates()
        {
            DataTable templates = RunQuery(Queries.GetTemplates);

            if ((templates == null) || (templates.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return templates;
            }
        }

        public int GetNumOfTemplates()
        {
            DataTable templates = RunQuery(Queries.GetNumOfTemplates);

            if ((templates == null) || (templates.Rows.Count == 0))
            {
                return 0;
            }
            else
            {
                return (int)templates.Rows[0]["NumOfTemplates"];
            }
        }

        public string GetTemplateName(int templateNumber)
        {
            DataTable templateName = RunQuery(Queries.GetTemplateName + templateNumber);

            if ((templateName == null) || (templateName.Rows.Count != 1))
            {
                return "";
            }
            else
            {
                return (string)templateName.Rows[0]["Name"];
            }
        }
        #endregion

        #region Solutions
        public int GetNumOfSolutions()
        {
            DataTable solutions = RunQuery(Queries.GetNumOfSolutions);

            if ((solutions == null) || (solutions.Rows.Count == 0))
            {
                return 0;
            }
            else
            {
                return (int)solutions.Rows[0]["NumOfSolutions"];
            }
        }

        public int GetSolutionNumber(string solutionName)
        {
            DataTable solutionNumber = RunQuery(Queries.GetSolutionNumber1 + EscapeSql(solutionName) + Queries.GetSolutionNumber2);

            if ((solutionNumber == null) || (solutionNumber.Rows.Count != 1))
            {
                return 0;
            }
            else
            {
                return (int)solutionNumber.Rows[0]["Snumber"];
            }
        }

        public DataTable GetSolutions()
        {
            DataTable solutions = RunQuery(Queries.GetSolutions);

            if ((solutions == null) || (solutions.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return solutions;
            }
        }
        #endregion

        #region WorkFlows
        public DataTable GetWorkflowNames()
        {
            // Filters by the static FlowName, which must be set first; a null FlowName is
            // formatted in as an empty string.
            DataTable WorkflowNames = RunQuery(String.Format(Queries.GetWorkflowNames, EscapeSql(_flowName)));

            if ((WorkflowNames == null) || (WorkflowNames.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return WorkflowNames;
            }
        }

        /// <summary>
        /// A not-found result of 0 is also the workflow ID that OpenConnection rejects, so building
        /// a DAL from it makes every query on that instance fail.
        /// </summary>
        public int GetWorkflowID(string workflowName)
        {
            DataTable WorkflowID = RunQuery(String.Format(Queries.GetWorkflowID, EscapeSql(workflowName)));

            if ((WorkflowID == null) || (WorkflowID.Rows.Count != 1))
            {
                return 0;
            }
            else
            {
                return (int)WorkflowID.Rows[0]["Number"];
            }
        }

        public string GetWorkflowName(int workflowID)
        {
            DataTable workflowName = RunQuery(String.Format(Queries.GetWorkflowName, workflowID));

            if ((workflowName == null) || (workflowName.Rows.Count != 1))
            {
                return "";
            }
            else
            {
                return (string)workflowName.Rows[0]["Name"];
            }
        }

        public DataTable GetAvailableModules()
        {
            DataTable AvailableModules = RunQuery(Queries.GetAvailableModules);

            if ((AvailableModules == null) || (AvailableModules.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return AvailableModules;
            }
        }
        #endregion

        #region TimeFrame
        public int GetTimeFrameNumber(string timeFrame)
        {
            // Unlike most number lookups this accepts several matches and takes the first row;
            // only an empty or failed result gives 0.
            DataTable timeFrameNumber = RunQuery(String.Format(Queries.GetTimeFrameNumber, EscapeSql(timeFrame)));

            if ((timeFrameNumber == null) || (timeFrameNumber.Rows.Count == 0))
            {
                return 0;
            }
            else
            {
                return (int)timeFrameNumber.Rows[0]["Number"];
            }
        }

        public string GetTimeFrameName(int timeFrameNumber)
        {
            DataTable timeFrameName = RunQuery(Queries.GetTimeFrameName + timeFrameNumber);

            if ((timeFrameName == null) || (timeFrameName.Rows.Count != 1))
            {
                return "";
            }
            else
            {
                return (string)timeFrameName.Rows[0]["Name"];
            }
        }

        public DataTable GetTimeFrames()
        {
            DataTable timeFrames = RunQuery(Queries.GetTimeFrames);

            if ((timeFrames == null) || (timeFrames.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                // After a successful, non-empty load a row with Name set to a single space is
                // appended at the end; its other columns keep their defaults, and the row exists
                // only in this in-memory table.
                DataRow row = timeFrames.NewRow();
                row["Name"] = " ";
                timeFrames.Rows.Add(row);

                return timeFrames;
            }
        }
        #endregion

        #region ExternalSevices
        public DataTable GetExternalServicesNames()
        {
            DataTable externalSevicesNames = RunQuery(Queries.GetExternalServicesNames);

            if ((externalSevicesNames == null) || (externalSevicesNames.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return externalSevicesNames;
            }
        }

        public string GetExternalServicesName(int externalServicesNumber)
        {
            DataTable externalServicesName = RunQuery(Queries.GetExternalServicesName + externalServicesNumber);

            if ((externalServicesName == null) || (externalServicesName.Rows.Count != 1))
            {
                return "";
            }
            else
            {
                return (string)externalServicesName.Rows[0]["Name"];
            }
        }

        public int GetExternalServicesNumber(string externalServicesName)
        {
            // Same exactly-one rule; the quote-escaped name sits between two fragments, and
            // not-found is 0.
            DataTable externalServicesNumber = RunQuery(Queries.GetExternalServicesNumber1 + EscapeSql(externalServicesName) + Queries.GetExternalServicesNumber2);

            if ((externalServicesNumber == null) || (externalServicesNumber.Rows.Count != 1))
            {
                return 0;
            }
            else
            {
                return (int)externalServicesNumber.Rows[0]["Number"];
            }
        }

        #endregion

        #region Event

        /// <summary>
        /// Get all the severities from database
        /// </summary>
        /// <returns>Severities data table</returns>
        public DataTable GetSeverityList()
        {
            DataTable severityList = RunQuery(Queries.GetSeverityList);

            if ((severityList == null) || (severityList.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return severityList;
            }
        }

        public int GetSeverityNumber(string severtiyName)
        {
            // Exactly one row is required; zero, several or a failed query give 0.
            DataTable severtiyNumber = RunQuery(Queries.GetSeverityNumber1 + EscapeSql(severtiyName) + Queries.GetSeverityNumber2);

            if ((severtiyNumber == null) || (severtiyNumber.Rows.Count != 1))
            {
                return 0;
            }
            else
            {
                return (int)severtiyNumber.Rows[0]["Number"];
            }
        }

        public string GetSeverityName(int severityNumber)
        {
            DataTable severtiyName = RunQuery(Queries.GetSeverityName + severityNumber);

            if ((severtiyName == null) || (severtiyName.Rows.Count != 1))
            {
                return "";
            }
            else
            {
                return (string)severtiyName.Rows[0]["Name"];
            }
        }

        public DataTable GetClassificationListForObject(string objectName)
        {
            // objectName is quote-escaped before formatting; an empty or failed result gives null.
            DataTable intrusionClassificationList = RunQuery(String.Format(Queries.GetClassificationListForObject, EscapeSql(objectName)));

            if ((intrusionClassificationList == null) || (intrusionClassificationList.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return intrusionClassificationList;
            }
        }

        public DataTable GetIncidentTypedList(int type)
        {
            DataTable intrusionList = RunQuery(String.Format(Queries.GetIncidentTypedList, type));

            if ((intrusionList == null) || (intrusionList.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return intrusionList;
            }
        }

        public string GetSelectedClassificationName(int classificationNumber)
        {
            string retVal = string.Empty;

            DataTable dt = RunQuery(String.Format(Queries.GetSelectedClassificationName, classificationNumber));

            if (dt != null && dt.Rows.Count > 0)
            {
                // Reads the first column of the first row by position, so the query's column order
                // decides what is returned.
                retVal = dt.Rows[0][0].ToString();
            }

            return retVal;
        }

        public string GetSelectedHostName(int type, int hostNumber)
        {
            string retVal = string.Empty;

            // Both type and host number are formatted into the query, and the first column of the
            // first row is returned, or string.Empty when there is none.
            DataTable dt = RunQuery(String.Format(Queries.GetSelectedHostName, type, hostNumber));

            if (dt != null && dt.Rows.Count > 0)
            {
                retVal = dt.Rows[0][0].ToString();
            }

            return retVal;
        }

        public DataTable GetStatusList()
        {
            DataTable statusList = RunQuery(Queries.GetStatusList);

            if ((statusList == null) || (statusList.Rows.Count == 0))
            {
                return null;
            }
            else
            {
                return statusList;
            }
        }
                    
        public int GetIncidentNumber(int hostNumber, int classNumber)
        {
            // Both numbers are appended as decimal text around the second fragment; exactly one
            // row is required, otherwise 0.
            DataTable intrusionNumber = RunQuery(Queries.GetIncidentNumber1 + hostNumber + Queries.GetIncidentNumber2 + classNumber);

            if ((intrusionNumber == null) || (intrusionNumber.Rows.Count != 1))
            {
                return 0;
            }
            else
            {
                return (int)intrusionNumber.Rows[0]["number"];
            }
        }

        public string GetProblemName(int problemId)
        {
            DataTable dt = null;
            string res = string.Empty;

            // Reads Name from the first row; none, or a failed query, gives string.Empty.
            dt = RunQuery(String.Format(Queries.GetProblemName, problemId));

            if (dt != null && dt.Rows.Count > 0)
            {
                res = dt.Rows[0]["Name"].ToString();
            }

            return res;
        }


        #endregion

        public void Dispose()
        {
            // Only closes the connection; CloseConnection rethrows on failure, so disposing can
            // throw.
            CloseConnection();
        }
    }
}
