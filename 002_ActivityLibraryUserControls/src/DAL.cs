/*
 * Wraps one SQL Server connection and turns fixed query templates from Queries into DataSets,
 * single values or executed commands. Set the static ConnectionString first: the constructor opens
 * the connection at once, and every later call reuses it until Dispose closes it. Each read method
 * passes a template, sometimes filled in with string.Format, to QueryExecuter, while the
 * web-service write methods go through ExecuteNonQuery. String arguments have their single quotes
 * doubled by EscapeSqlValue before formatting; int arguments are formatted directly.
 */
using System;
using System.Text;
using System.Data;
using System.Data.SqlClient;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// Each instance owns one connection for its lifetime, so it is meant to be used in a using
    /// block or disposed explicitly.
    /// </summary>
    public class DAL : IDisposable
    {
        #region Properties

        /// <summary>
        /// Stays null when ConnectionString was empty at construction; QueryExecuter then returns
        /// null instead of throwing.
        /// </summary>
        private SqlConnection _sqlConnection = null;

        /// <summary>
        /// Static, so every instance shares it; it is read only in the constructor, so changing it
        /// later does not affect instances that already exist.
        /// </summary>
        public static string ConnectionString
        {
            get;
            set;
        }
        #endregion 

        #region Constructors

        /// <summary>
        /// Opens the connection eagerly, so a bad connection string or an unreachable server makes
        /// construction itself throw, before any query runs.
        /// </summary>
        public DAL()
        {
            if (!string.IsNullOrEmpty(DAL.ConnectionString))
            {
                _sqlConnection = new SqlConnection(DAL.ConnectionString);
                _sqlConnection.Open();
            }
        }
        #endregion

        #region Private Methods

        /// <summary>
        /// Throws when no connection was created; otherwise any open failure is rethrown with the
        /// full inner exception text in the message.
        /// </summary>
        private void OpenConnection()
        {
            if(_sqlConnection == null)
            {
                throw new Exception("Error with connection (no connection)");
            }

            try
            {
                _sqlConnection.Open();
            }
            catch(Exception e)
            {
                throw new Exception("Error opening db (" + e.ToString() + ")");
            }        
        }

        /// <summary>
        /// Does nothing when there is no connection, so Dispose works on an instance built without
        /// a connection string.
        /// </summary>
        private void CloseConnection()
        {
            try
            {
                if (_sqlConnection != null)
                {
                    _sqlConnection.Close();
                }
            }
            catch (Exception e)
            {
                throw new Exception("Error closeing db (" + e.ToString() + ")");
            }
        }

        /// <summary>
        /// Doubles each single quote, so O'Brien becomes O''Brien inside a quoted literal; null
        /// passes through as null, and string.Format then formats it as an empty string.
        /// </summary>
        private static string EscapeSqlValue(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        #endregion 

		#region Queries

        /// <summary>
        /// Runs any text, including a multi-statement batch, and Fill adds one DataTable per result
        /// set in order; the result is null only when there is no connection.
        /// </summary>
        public DataSet QueryExecuter(string sqlQuery)
        {
            DataSet dataSet = null;

            try
            {
                if (_sqlConnection != null)
                {
                    using (SqlCommand cmd = new SqlCommand(sqlQuery, _sqlConnection))
                    {
                        using (SqlDataAdapter sqlAdapter = new SqlDataAdapter(cmd))
                        {
                            dataSet = new DataSet();
                            sqlAdapter.Fill(dataSet);
                        }
                    }
                }
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return dataSet;
        }

        /// <summary>
        /// Uses the connection as it stands and returns the affected row count; failures are
        /// rethrown with only e.Message, not the full inner exception text that the other methods
        /// keep.
        /// </summary>
        public int  ExecuteNonQuery(string sqlQuery)
        {
            try
            {
                using (SqlCommand cmd = new SqlCommand(sqlQuery, _sqlConnection))
                {
                    return cmd.ExecuteNonQuery();
                }
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error in ExecuteNonQuery: {0}", e.Message));
            }        
        }

        #endregion QUeries


        #region 

        /// <summary>
        /// The same quote-doubled type value is formatted into three templates, which are joined
        /// into one batch so a single round trip fills several tables.
        /// </summary>
        public DataSet GetAvailableCodeActivitiesData(string ActivityCodeType)
        {
            DataSet dataSet = null;
            StringBuilder fullQuery = new StringBuilder();
            string getCodeActivityList = string.Format(Queries.GetCodeActivityList, EscapeSqlValue(ActivityCodeType));
            string getCodeActivityList2 = string.Format(Queries.GetCodeActivityData2, EscapeSqlValue(ActivityCodeType));
            string getWorkflowNameWithCodeActivities = string.Format(Queries.GetWorkflowNameWithCodeActivities, EscapeSqlValue(ActivityCodeType));
            
            // AppendLine puts each statement on its own line, so the three statements remain
            // separate and their result sets come back as Tables[0], [1] and [2] in this order.
            fullQuery.AppendLine(getCodeActivityList);
            fullQuery.AppendLine(getCodeActivityList2);
            fullQuery.AppendLine(getWorkflowNameWithCodeActivities);

            try
            {
                // A failure here is wrapped twice, once by QueryExecuter and again below, so the
                // message starts "Error - Error - ".
                dataSet = QueryExecuter(fullQuery.ToString());
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return dataSet;
        }

        #endregion 


        #region 

        /// <summary>
        /// Runs the GetShifts template; the returned DataSet is whatever that query selects.
        /// </summary>
        public DataSet GetDuties()
        {
            DataSet dataSet = null;

            try
            {
                dataSet = QueryExecuter(Queries.GetShifts);
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return dataSet;
        }
        #endregion
        
		#region 

        public DataSet GetGroups()
        {
            DataSet dataSet = null;

            try
            {
                dataSet = QueryExecuter(Queries.GetGroups);
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return dataSet;
        }

        #endregion

		#region 

        public DataSet GetTemplates()
        {
            DataSet dataSet = null;

            try
            {
                dataSet = QueryExecuter(Queries.GetTemplates);
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return dataSet;
        }

        #endregion

		#region 

        public DataSet GetUsers()
        {
            DataSet dataSet = null;

            try
            {
                dataSet = QueryExecuter(Queries.GetUsers);
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return dataSet;
        }
        #endregion 

        #region 

        public DataSet GetWavFileList()
        {
            DataSet dataSet = null;

            try
            {
                dataSet = QueryExecuter(Queries.GetWavFileList);
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return dataSet;
        }

        #endregion

        #region GetHostList()

        public DataSet GetHostList()
        {
            DataSet dataSet = null;

            try
            {
                dataSet = QueryExecuter(Queries.GetHostList);
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return dataSet;       
        }


        #endregion 

        #region GetSitesList()

        /// <summary>
        /// Has no try/catch of its own, so exceptions reach the caller with only QueryExecuter's
        /// single wrapping.
        /// </summary>
        public DataSet GetSitesList()
        {
            DataSet dataSet = null;

            dataSet = QueryExecuter(Queries.GetSitesList);

            return dataSet;
        }


        #endregion 

        #region GetClassificationListForObject()
        /// <summary>
        /// The object name is quote-doubled before it is formatted into the template.
        /// </summary>
        public DataSet GetClassificationListForObject(string objectName)
        {
            DataSet dataSet = null;

            try
            {
                dataSet = QueryExecuter(string.Format(Queries.GetClassificationListForObject, EscapeSqlValue(objectName)));
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return dataSet;
        }
        #endregion 

        #region GetIncidentTypedList()

        /// <summary>
        /// The int is formatted straight into the template, so no escaping is needed.
        /// </summary>
        public DataSet GetIncidentTypedList(int type)
        {
            DataSet dataSet = null;

            try
            {
                dataSet = QueryExecuter(string.Format(Queries.GetIncidentTypedList, type));
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return dataSet;
        }
        #endregion 

        #region GetStatusList
        public DataSet GetStatusList()
        {
            DataSet dataSet = null;

            try
            {
                dataSet = QueryExecuter(Queries.GetStatusList);
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return dataSet;       
        }

        #endregion

        #region GetIncidentNumber


        /// <summary>
        /// Returns 0 whenever the result is not exactly one row, so 0 also stands for "not found"
        /// and "ambiguous".
        /// </summary>
        public int GetIncidentNumber(int hostNumber, int classNumber)
        {
            int outp = 0;
            try
            {
                DataSet dataSet = QueryExecuter(string.Format(Queries.GetIncidentNumber, hostNumber, classNumber));
                // Checks the conditions in order: for example, a query returning two rows fails
                // the Count == 1 test and gives 0, as does a query returning no rows.
                if (dataSet != null && dataSet.Tables.Count > 0 && dataSet.Tables[0].Rows.Count == 1)
                {
                    // A direct unboxing cast, so the number column must come back as a SQL int; a
                    // null or a different numeric type throws, and the exception is wrapped below.
                    outp = (int)dataSet.Tables[0].Rows[0]["number"];
                }
                else
                {
                    return 0;
                }
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return outp;
        } 
 
        #endregion

        #region GetProblemList()

        public DataSet GetProblemList()
        {
            DataSet dataSet = null;

            try
            {
                dataSet = QueryExecuter(Queries.GetProblems);
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error - {0}", e.ToString()));
            }
            return dataSet;
        }

        #endregion 


        #region RegEx

        public DataSet GetRegExes()
        {
            DataSet dataSet = null;

            try
            {
                dataSet = QueryExecuter(Queries.GetRegExLibrary);
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error in GetRegExes - {0}", e.ToString()));
            }
            return dataSet;
        }
        #endregion 

        #region Web Services
        public DataSet GetWebServices()
        {
            DataSet dataSet = null;

            try
            {
                dataSet = QueryExecuter(Queries.GetWebServices);
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error in GetWebServices - {0}", e.ToString()));
            }
            return dataSet;
        }

        /// <summary>
        /// Returns the first row when the query matches several, and null when it matches none.
        /// </summary>
        public DataRow GetWebService(int ID)
        {
            DataRow outp = null;

            try
            {
                DataSet dataSet = QueryExecuter(string.Format(Queries.GetWebService, ID));
                if (dataSet != null && dataSet.Tables.Count > 0 && dataSet.Tables[0].Rows.Count > 0)
                {
                    outp = dataSet.Tables[0].Rows[0];
                }
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error in GetWebService - {0}", e.ToString()));
            }
            return outp;
        }


        /// <summary>
        /// True only when the first column of the first row prints as exactly "1"; a value of 0,
        /// any other number, DBNull (which prints as "") or no rows all give false.
        /// </summary>
        public bool IsWebServiceExists(int ID)
        {
            bool outp = false;
            try
            {
                DataSet dataSet = QueryExecuter(string.Format(Queries.GetWebServiceID, ID));
                if (dataSet != null && dataSet.Tables.Count > 0 && dataSet.Tables[0].Rows.Count > 0)
                {
                    outp = dataSet.Tables[0].Rows[0][0].ToString().Equals("1");
                }
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error in IsWebServiceExists - {0}", e.ToString()));
            }
            return outp;
        }

        /// <summary>
        /// Has no return value, so the caller cannot tell whether any row matched the ID.
        /// </summary>
        public void DeleteWebService(int ID)
        {
            try
            {
                ExecuteNonQuery(string.Format(Queries.DeleteWebService, ID));
            }
            catch(Exception e)
            {
                throw new Exception(string.Format("Error in DeleteWebService - {0}", e.ToString()));
            }
        }
        /// <summary>
        /// The eleven strings are quote-doubled and fill placeholders {0} to {10} in this order, so
        /// the argument order must match the template.
        /// </summary>
        public void InsertWebService(string Name, string Description, string Url, string Username, string Password, string ProtocolName, string ServiceClassName, string ServiceMethodName, string ParamsString, string OutputType, string CompiledAssemblyAsString)
        {
            try
            {
                ExecuteNonQuery(string.Format(Queries.InsertWebService, EscapeSqlValue(Name), EscapeSqlValue(Description), EscapeSqlValue(Url), EscapeSqlValue(Username), EscapeSqlValue(Password), EscapeSqlValue(ProtocolName), EscapeSqlValue(ServiceClassName), EscapeSqlValue(ServiceMethodName), EscapeSqlValue(ParamsString), EscapeSqlValue(OutputType), EscapeSqlValue(CompiledAssemblyAsString)));
            }
            catch(Exception e)
            {
                throw new Exception(string.Format("Error in InsertWebService - {0}", e.ToString()));
            }
        }
        /// <summary>
        /// Same field order as InsertWebService, with the unescaped int ID as the twelfth argument,
        /// {11}, which the template uses to pick the row.
        /// </summary>
        public void UpdateWebService(string Name, string Description, string Url, string Username, string Password, string ProtocolName, string ServiceClassName, string ServiceMethodName, string ParamsString, string OutputType, string CompiledAssemblyAsString, int ID)
        {
            try
            {
                ExecuteNonQuery(string.Format(Queries.UpdateWebService, EscapeSqlValue(Name), EscapeSqlValue(Description), EscapeSqlValue(Url), EscapeSqlValue(Username), EscapeSqlValue(Password), EscapeSqlValue(ProtocolName), EscapeSqlValue(ServiceClassName), EscapeSqlValue(ServiceMethodName), EscapeSqlValue(ParamsString), EscapeSqlValue(OutputType), EscapeSqlValue(CompiledAssemblyAsString), ID));
            }
            catch (Exception e)
            {
                throw new Exception(string.Format("Error in UpdateWebService - {0}", e.ToString()));
            }
        }
        #endregion
        #region IDisposable Members

        /// <summary>
        /// Only closes the connection; the instance should not be used for queries afterwards.
        /// </summary>
        public void Dispose()
        {
           CloseConnection();
        }

        #endregion
    }
}
