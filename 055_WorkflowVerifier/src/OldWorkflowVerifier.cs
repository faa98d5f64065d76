using System;
using System.Collections;
using System.Xml;
using WorkflowVerifier.Resources;
using System.Data;

namespace WorkflowVerifier
{

    public class OldWorkflowVerifier
    {
        /// <summary>
        /// c'tor
        /// </summary>
        public OldWorkflowVerifier()
        {
          
            _dal = new OldDAL();
        }

        /// <summary>
        /// c'tor
        /// </summary>
        /// <param name="connectionString">The connection string for the database</param>
        public OldWorkflowVerifier(string connectionString)
        {
            _dal = new OldDAL(connectionString);
        }

        #region Methods

        #region Delete functions



        /// <summary>
        /// Checks if a specific user can deleted from the system
        /// </summary>
        /// <param name="userName">The user name</param>
        /// <returns>Array List with all of the rules the the user affect</returns>
        public ArrayList CanUserBeDeleted(string userName)
        {
            // The name is only single-quote escaped and then formatted into SQL text.
            DataTable _dtb = _dal.RunQuery(string.Format(Queries.GetUserNumber, EscapeSqlValue(userName)));
            // Zero or several matching names both give an empty list, the same as "not
            // referenced".
            if (_dtb == null || _dtb.Rows.Count != 1)
                return new ArrayList();
            // The direct cast requires the Number column to hold an int. Any other numeric type
            // throws InvalidCastException here, which is not caught.
            int _number = (int)_dtb.Rows[0]["Number"];
            return CanUserBeDeleted(_number);
        }

        /// <summary>
        /// Checks if a specific user can deleted from the system
        /// </summary>
        /// <param name="userNumber">The user number</param>
        /// <returns>Array List with all of the rules the the user affect</returns>
        public ArrayList CanUserBeDeleted(int userNumber)
        {
            // The result is the list of workflow names that refer to this user; an empty list
            // means none were found.
            ArrayList returnedArray = new ArrayList();
            DataTable _dtb = _dal.RunQuery(Queries.GetXomls);
            if (_dtb == null || _dtb.Rows.Count == 0)
                return returnedArray;
            foreach (DataRow rule in _dtb.Rows)
            {
                // A row whose Xoml fails to load, or whose fields are null or not strings, is
                // skipped silently and counted as not referencing the item.
                try
                {
                    // && binds tighter than ||, so this is (type and number found anywhere) or
                    // Communicate match. The substring test "DestinationNumber=\"5\"" is exact, so
                    // it does not match 15, but type and number may come from different elements.
                    if (((string)rule["Xoml"]).Contains("DestinationType=\"User\"") &&
                        ((string)rule["Xoml"]).Contains("DestinationNumber=\"" + userNumber.ToString() + "\"") ||
                        !CanObjectBeDeletedFromCommunicate((string)rule["Xoml"], CommunicateVerificationType.User, userNumber))
                    {
                        returnedArray.Add((string)rule["Name"]);
                    }
                }
                catch (Exception)
                {
                }
            }
            return returnedArray;
        }

        /// <summary>
        /// Checks if a specific group can deleted from the system
        /// </summary>
        /// <param name="groupName">The group name</param>
        /// <returns>Array List with all of the rules the the group affect</returns>
        public ArrayList CanGroupBeDeleted(string groupName)
        {
            DataTable _dtb = _dal.RunQuery(string.Format(Queries.GetGroupNumber, EscapeSqlValue(groupName)));
            if (_dtb == null || _dtb.Rows.Count != 1)
                return new ArrayList();
            int _number = (int)_dtb.Rows[0]["Number"];
            return CanGroupBeDeleted(_number);
        }

        /// <summary>
        /// Checks if a specific group can deleted from the system
        /// </summary>
        /// <param name="groupNumber">The group number</param>
        /// <returns>Array List with all of the rules the the group affect</returns>
        public ArrayList CanGroupBeDeleted(int groupNumber)
        {
            ArrayList returnedArray = new ArrayList();
            DataTable _dtb = _dal.RunQuery(Queries.GetXomls);
            if (_dtb == null || _dtb.Rows.Count == 0)
                return returnedArray;
            foreach (DataRow rule in _dtb.Rows)
            {
                try
                {
                    if (((string)rule["Xoml"]).Contains("DestinationType=\"Group\"") &&
                        ((string)rule["Xoml"]).Contains("DestinationNumber=\"" + groupNumber.ToString() + "\"") ||
                        !CanObjectBeDeletedFromCommunicate((string)rule["Xoml"], CommunicateVerificationType.Group, groupNumber))
                    {
                        returnedArray.Add((string)rule["Name"]);
                    }
                }
                catch (Exception)
                {
                }
            }
            return returnedArray;
        }

        /// <summary>
        /// Checks if a specific shift can deleted from the system
        /// </summary>
        /// <param name="shiftName">The shift name</param>
        /// <returns>Array List with all of the rules the the shift affect</returns>
        public ArrayList CanShiftBeDeleted(string shiftName)
        {
            DataTable _dtb = _dal.RunQuery(string.Format(Queries.GetShiftNumber, EscapeSqlValue(shiftName)));
            if (_dtb == null || _dtb.Rows.Count != 1)
                return new ArrayList();
            int _number = (int)_dtb.Rows[0]["Number"];
            return CanShiftBeDeleted(_number);
        }

        /// <summary>
        /// Checks if a specific shift can deleted from the system
        /// </summary>
        /// <param name="shiftNumber">The shift number</param>
        /// <returns>Array List with all of the rules the the shift affect</returns>
        public ArrayList CanShiftBeDeleted(int shiftNumber)
        {
            ArrayList returnedArray = new ArrayList();
            DataTable _dtb = _dal.RunQuery(Queries.GetXomls);
            if (_dtb == null || _dtb.Rows.Count == 0)
                return returnedArray;
            foreach (DataRow rule in _dtb.Rows)
            {
                try
                {
                    if (((string)rule["Xoml"]).Contains("DestinationType=\"Shift\"") &&
                        ((string)rule["Xoml"]).Contains("DestinationNumber=\"" + shiftNumber.ToString() + "\"") ||
                        !CanObjectBeDeletedFromCommunicate((string)rule["Xoml"], CommunicateVerificationType.Shift, shiftNumber))
                    {
                        returnedArray.Add((string)rule["Name"]);
                    }
                }
                catch (Exception)
                {
                }
            }
            return returnedArray;
        }

        /// <summary>
        /// Checks if a specific solution can deleted from the system
        /// </summary>
        /// <param name="solutionName">The solution name</param>
        /// <returns>Array List with all of the rules the the solution affect</returns>
        public ArrayList CanSolutionBeDeleted(string solutionName)
        {
            DataTable _dtb = _dal.RunQuery(string.Format(Queries.GetSolutionNumber, EscapeSqlValue(solutionName)));
            if (_dtb == null || _dtb.Rows.Count != 1)
                return new ArrayList();
            int _number = (int)_dtb.Rows[0]["Number"];
            return CanSolutionBeDeleted(_number);
        }

        /// <summary>
        /// Checks if a specific solution can deleted from the system
        /// </summary>
        /// <param name="solutionNumber">The solution number</param>
        /// <returns>Array List with all of the rules the the solution affect</returns>
        public ArrayList CanSolutionBeDeleted(int solutionNumber)
        {
            ArrayList returnedArray = new ArrayList();
            DataTable _dtb = _dal.RunQuery(Queries.GetXomls);
            if (_dtb == null || _dtb.Rows.Count == 0)
                return returnedArray;
            foreach (DataRow rule in _dtb.Rows)
            {
                try
                {
                    if (((string)rule["Xoml"]).Contains("SolutionNumber=\"" + solutionNumber.ToString() + "\""))
                        returnedArray.Add((string)rule["Name"]);
                }
                catch (Exception)
                {
                }
            }
            return returnedArray;
        }

        /// <summary>
        /// Checks if a specific timeframe can deleted from the system
        /// </summary>
        /// <param name="timeframeName">The timeframe name</param>
        /// <returns>Array List with all of the rules the the timeframe affect</returns>
        public ArrayList CanTimeframeBeDeleted(string timeframeName)
        {
            DataTable _dtb = _dal.RunQuery(string.Format(Queries.GetTimeFrameNumber, EscapeSqlValue(timeframeName)));
            if (_dtb == null || _dtb.Rows.Count != 1)
                return new ArrayList();
            int _number = (int)_dtb.Rows[0]["Number"];
            return CanTimeframeBeDeleted(_number);
        }

        /// <summary>
        /// Checks if a specific timeframe can deleted from the system
        /// </summary>
        /// <param name="timeframeNumber">The timeframe number</param>
        /// <returns>Array List with all of the rules the the timeframe affect</returns>
        public ArrayList CanTimeframeBeDeleted(int timeframeNumber)
        {
            ArrayList returnedArray = new ArrayList();
            DataTable _dtb = _dal.RunQuery(Queries.GetXomls);
            if (_dtb == null || _dtb.Rows.Count == 0)
                return returnedArray;
            foreach (DataRow rule in _dtb.Rows)
            {
                try
                {
                    // Catches every exception without an Exception filter, so the behaviour
                    // matches the other loops.
                    if (((string)rule["Xoml"]).Contains("TimeFrame=\"" + timeframeNumber.ToString() + "\"") ||
                        !CanObjectBeDeletedFromCommunicate((string)rule["Xoml"], CommunicateVerificationType.Timeframe, timeframeNumber))
                    {
                        returnedArray.Add((string)rule["Name"]);
                    }
                }
                catch { }
            }
            return returnedArray;
        }

        /// <summary>
        /// Checks if a specific template can deleted from the system
        /// </summary>
        /// <param name="templateName">The template name</param>
        /// <returns>Array List with all of the rules the the template affect</returns>
        public ArrayList CanTemplateBeDeleted(string templateName)
        {
            DataTable _dtb = _dal.RunQuery(string.Format(Queries.GetTemplateNumber, EscapeSqlValue(templateName)));
            if (_dtb == null || _dtb.Rows.Count != 1)
                return new ArrayList();
            int _number = (int)_dtb.Rows[0]["Number"];
            return CanTemplateBeDeleted(_number);
        }

        /// <summary>
        /// Checks if a specific template can deleted from the system
        /// </summary>
        /// <param name="templateNumber">The template number</param>
        /// <returns>Array List with all of the rules the the template affect</returns>
        public ArrayList CanTemplateBeDeleted(int templateNumber)
        {
            ArrayList returnedArray = new ArrayList();
            DataTable _dtb = _dal.RunQuery(Queries.GetXomls);
            if (_dtb == null || _dtb.Rows.Count == 0)
                return returnedArray;
            foreach (DataRow rule in _dtb.Rows)
            {
                try
                {
                    if (((string)rule["Xoml"]).Contains("MessageType=\"Template\"") &&
                        ((string)rule["Xoml"]).Contains("TemplateNumber=\"" + templateNumber.ToString() + "\"") ||
                        !CanObjectBeDeletedFromCommunicate((string)rule["Xoml"], CommunicateVerificationType.Template, templateNumber))
                    {
                        returnedArray.Add((string)rule["Name"]);
                    }
                }
                catch (Exception)
                {
                }
            }
            return returnedArray;
        }

        /// <summary>
        /// Checks if a specific condition can deleted from the system
        /// </summary>
        /// <param name="conditionName">The condition name</param>
        /// <returns>Array List with all of the rules the the condition affect</returns>
        public ArrayList CanConditionBeDeleted(string conditionName)
        {
            DataTable _dtb = _dal.RunQuery(string.Format(Queries.GetConditionNumber, EscapeSqlValue(conditionName)));
            if (_dtb == null || _dtb.Rows.Count != 1)
                return new ArrayList();
            // Parsing through ToString accepts any numeric column type, unlike the direct int
            // casts in the other name lookups.
            int _number = int.Parse(_dtb.Rows[0]["Number"].ToString());
            return CanConditionBeDeleted(_number);
        }

        /// <summary>
        /// Checks if a specific condition can deleted from the system
        /// </summary>
        /// <param name="conditionId">The condition id</param>
        /// <returns>Array List with all of the rules the the condition affect</returns>
        public ArrayList CanConditionBeDeleted(int conditionId)
        {
            ArrayList returnedArray = new ArrayList();
            DataTable _dtb = _dal.RunQuery(Queries.GetXomls);
            if (_dtb == null || _dtb.Rows.Count == 0)
                return returnedArray;
            for (int i = 0; i < _dtb.Rows.Count; i++)
            {
                try
                {
                    // Only ConditionId is searched here, not ConditionNumber.
                    if (_dtb.Rows[i]["Xoml"].ToString().Contains(string.Format("ConditionId=\"{0}\"", conditionId)))
                        returnedArray.Add(_dtb.Rows[i]["Name"].ToString());
                }
                catch (Exception)
                {
                }
            }
            return returnedArray;

        }

        /// <summary>
        /// Checks if a specific command can deleted from the system
        /// </summary>
        /// <param name="commandName">The command name</param>
        /// <returns>Array List with all of the rules the the command affect</returns>
        public ArrayList CanCommandBeDeleted(string commandName)
        {
            DataTable _dtb = _dal.RunQuery(string.Format(Queries.GetCommandNumber, EscapeSqlValue(commandName)));
            if (_dtb == null || _dtb.Rows.Count != 1)
                return new ArrayList();
            int _number = (int)_dtb.Rows[0]["Number"];
            return CanCommandBeDeleted(_number);
        }

        /// <summary>
        /// Checks if a specific command can deleted from the system
        /// </summary>
        /// <param name="commandNumber">The command number</param>
        /// <returns>Array List with all of the rules the the command affect</returns>
        public ArrayList CanCommandBeDeleted(int commandNumber)
        {
            ArrayList returnedArray = new ArrayList();
            DataTable _dtb = _dal.RunQuery(Queries.GetXomls);
            if (_dtb == null || _dtb.Rows.Count == 0)
                return returnedArray;
            foreach (DataRow rule in _dtb.Rows)
            {
                try
                {
                    if (((string)rule["Xoml"]).Contains("CommandNumber=\"" + commandNumber.ToString() + "\""))
                        returnedArray.Add((string)rule["Name"]);
                }
                catch (Exception)
                {
                }
            }
            return returnedArray;

        }

        /// <summary>
        /// Checks if a specific workflow can deleted from the system
        /// </summary>
        /// <param name="workflowName">The workflow name</param>
        /// <returns>Array List with all of the rules the the workflow affect</returns>
        public ArrayList CanWorkflowBeDeleted(string workflowName)
        {
            DataTable _dtb = _dal.RunQuery(string.Format(Queries.GetWorkflowNumber, EscapeSqlValue(workflowName)));
            if (_dtb == null || _dtb.Rows.Count != 1)
                return new ArrayList();
            int _number = (int)_dtb.Rows[0]["Number"];
            return CanWorkflowBeDeleted(_number);

        }

        /// <summary>
        /// Checks if a specific workflow can deleted from the system
        /// </summary>
        /// <param name="workflowNumber">The workflow number</param>
        /// <returns>Array List with all of the rules the the workflow affect</returns>
        public ArrayList CanWorkflowBeDeleted(int workflowNumber)
        {
            ArrayList returnedArray = new ArrayList();
            DataTable _dtb = _dal.RunQuery(Queries.GetXomls);
            if (_dtb == null || _dtb.Rows.Count == 0)
                return returnedArray;
            foreach (DataRow rule in _dtb.Rows)
            {
                try
                {
                    if (((string)rule["Xoml"]).Contains("WorkflowID=\"" + workflowNumber.ToString() + "\""))
                        returnedArray.Add((string)rule["Name"]);
                }
                catch (Exception)
                {
                }
            }
            return returnedArray;

        }

        /// <summary>
        /// Checks if a specific external service can deleted from the system
        /// </summary>
        /// <param name="externalServiceName">The external service name</param>
        /// <returns>Array List with all of the rules the the external service affect</returns>
        public ArrayList CanExternalServiceBeDeleted(string externalServiceName)
        {
            DataTable _dtb = _dal.RunQuery(string.Format(Queries.GetExternalServiceNumber, EscapeSqlValue(externalServiceName)));
            if (_dtb == null || _dtb.Rows.Count != 1)
                return new ArrayList();
            int _number = (int)_dtb.Rows[0]["Number"];
            return CanExternalServiceBeDeleted(_number);

        }

        /// <summary>
        /// Checks if a specific external service can deleted from the system
        /// </summary>
        /// <param name="externalServiceNumber">The external service number</param>
        /// <returns>Array List with all of the rules the the external service affect</returns>
        public ArrayList CanExternalServiceBeDeleted(int externalServiceNumber)
        {
            ArrayList returnedArray = new ArrayList();
            DataTable _dtb = _dal.RunQuery(Queries.GetXomls);
            if (_dtb == null || _dtb.Rows.Count == 0)
                return returnedArray;
            foreach (DataRow rule in _dtb.Rows)
            {
                try
                {
                    if (((string)rule["Xoml"]).Contains("ExternalNumber=\"" + externalServiceNumber.ToString() + "\""))
                        returnedArray.Add((string)rule["Name"]);
                }
                catch (Exception)
                {
                }
            }
            return returnedArray;

        }

        #endregion


        #region Utilities Methods

        /// <summary>
        /// Doubles single quotes so the value can sit inside a quoted SQL literal. A null value
        /// stays null and is formatted as an empty string.
        /// </summary>
        private static string EscapeSqlValue(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// Returns false when any Communicate activity refers to the item. Only elements written
        /// with the literal prefix "ns0" are found.
        /// </summary>
        private bool CanObjectBeDeletedFromCommunicate(string xoml, CommunicateVerificationType type, int indexer)
        {
            // take from xml serialize data
            XmlDocument xdoc = new XmlDocument();
            // Setting the resolver to null stops LoadXml from fetching external DTDs or entities.
            xdoc.XmlResolver = null;
            xdoc.LoadXml(@xoml);
            XmlNodeList nodeList;
            nodeList = xdoc.GetElementsByTagName("ns0:Communicate");
            foreach (XmlNode node in nodeList)
            {
                // A Communicate node without SerializedData throws NullReferenceException, which
                // the caller's try block catches, so the whole workflow is skipped.
                string _data = node.Attributes["SerializedData"].Value;
                if (CommunicateDataDeserialization(_data, type, indexer))
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Serialized data is "|"-separated entries of ","-separated fields. For example,
        /// "User,12|Group,3" gives the entries ["User","12"] and ["Group","3"].
        /// </summary>
        private bool CommunicateDataDeserialization(string serialData, CommunicateVerificationType type, int indexer)
        {
            char[] tokens = "|".ToCharArray();
            string[] data = serialData.Split(tokens, StringSplitOptions.RemoveEmptyEntries);

            foreach (string strData in data)
            {
                char[] innerToken = ",".ToCharArray();
                string[] innerData = strData.Split(innerToken);
                switch (type)
                {
                    case CommunicateVerificationType.User:
                        if (innerData[0] == "User")
                        {
                            try
                            {
                                // Unlike the newer verifier, a non-matching entry does not stop
                                // the search, so every entry of the right type is tested.
                                if (indexer == int.Parse(innerData[1]))
                                    return true;
                            }
                            catch { }
                        }
                        break;

                    case CommunicateVerificationType.Group:
                        if (innerData[0] == "Group")
                        {
                            try
                            {
                                if (indexer == int.Parse(innerData[1]))
                                    return true;
                            }
                            catch { }
                        }
                        break;

                    case CommunicateVerificationType.Shift:
                        if (innerData[0] == "Shift")
                        {
                            try
                            {
                                if (indexer == int.Parse(innerData[1]))
                                    return true;
                            }
                            catch { }
                        }
                        break;

                    case CommunicateVerificationType.Timeframe:
                        // The seventh field is read from every entry; entries that are too short
                        // or not numeric throw and are skipped.
                        try
                        {
                            if (indexer == int.Parse(innerData[6]))
                                return true;
                        }
                        catch { }
                        break;

                    case CommunicateVerificationType.Template:
                        // This index is read outside the try block, so an entry with fewer than
                        // ten fields is skipped by the length test.
                        if (innerData.Length > 9 && innerData[9] == "Template")
                        {
                            try
                            {
                                if (indexer == int.Parse(innerData[12]))
                                    return true;
                            }
                            catch { }
                        }
                        break;
                }
            }
            return false;
        }

        #endregion

        #endregion

        #region privates

        private OldDAL _dal;

        #endregion

    }
}
