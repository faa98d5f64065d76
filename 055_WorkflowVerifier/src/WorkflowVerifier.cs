using System;
using System.Collections.Generic;
using System.Linq;
using System.Collections;
using System.Xml.Linq;

namespace WorkflowVerifier
{
    /// <summary>
    /// This class is responsible to give necessary Information about dependency between the rules to Values and Workflow System.
    /// </summary>
    public class WorkflowVerifier
    {

        /// <summary>
        /// The parameterless constructor leaves DAL.ConnectionString as it is, so it must already
        /// be set before any check runs.
        /// </summary>
        public WorkflowVerifier() { }

        /// <summary>
        /// DAL.ConnectionString is static, so this constructor changes the connection used by every
        /// WorkflowVerifier instance in the process.
        /// </summary>
        public WorkflowVerifier(string connectonString)
        {
            DAL.ConnectionString = connectonString;
        }


        #region Methods

        /// <summary>
        /// Matches on any element at any depth, and compares attribute values as exact,
        /// case-sensitive strings. A stored value written as "07" therefore never matches 7. The
        /// result is lazy, so each Count() call scans the document again.
        /// </summary>
        private IEnumerable<XElement> GetElementsByAttribute(XDocument xDoc, string attributeName, string attributeValue)
        {
            IEnumerable<XElement> _result = from el in xDoc.Descendants()
                                            where el.Attribute(attributeName) != null &&
                                               el.Attribute(attributeName).Value == attributeValue
                                            select el;
            return _result;
        }

        /// <summary>
        /// True when one element carries both attribute values, such as a destination type and its number.
        /// </summary>
        private bool HasElementWithAttributes(XDocument xDoc, string typeName, string typeValue, string numberName, string number)
        {
            return GetElementsByAttribute(xDoc, typeName, typeValue).Any(el => el.Attribute(numberName) != null && el.Attribute(numberName).Value == number);
        }

        /// <summary>
        /// This Method is to check if a Code can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="codeNumber"></param>
        /// <returns></returns>
        public List<string> CanCodeBeDeleted(int codeNumber)
        {
            List<string> _result = new List<string>();
            // All workflow rows are loaded and each Xoml is parsed in turn. Malformed XML in any
            // row makes XDocument.Parse throw, and the whole call fails with no partial list.
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    // Count() > 0 walks every descendant even after the first hit; Any() would
                    // give the same answer with less work.
                    if (GetElementsByAttribute(xDoc, "CodeNumber", codeNumber.ToString()).Count() > 0)
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }

                }
            }
            return _result;
        }


        /// <summary>
        /// Unlike the other checks, this one adds the workflow name once for each matching element.
        /// A workflow that refers to the service twice therefore appears twice in the list.
        /// </summary>
        public List<string> WorkflowsReferncingWebService(int webServiceId)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    foreach (var el in GetElementsByAttribute(xDoc, "WebServiceId", webServiceId.ToString()))
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }
                }
            }
            return _result;
        }

        /// <summary>
        /// This Method is to check if a Command can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="commandNumber"></param>
        /// <returns></returns>
        public List<string> CanCommandBeDeleted(int commandNumber)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    if (GetElementsByAttribute(xDoc, "CommandNumber", commandNumber.ToString()).Count() > 0)
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }
                }
            }
            return _result;
        }


        /// <summary>
        /// This Method is to check if a Condition can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="conditionId"></param>
        /// <returns></returns>
        public List<string> CanConditionBeDeleted(int conditionId)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    // A condition may be stored under either attribute name, so both are searched
                    // with the same id.
                    if (GetElementsByAttribute(xDoc, "ConditionId", conditionId.ToString()).Count() > 0 ||
                        GetElementsByAttribute(xDoc, "ConditionNumber", conditionId.ToString()).Count() > 0)
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }
                }
            }
            return _result;
        }


        /// <summary>
        /// This Method is to check if an External Service can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="externalServiceNumber"></param>
        /// <returns></returns>
        public List<string> CanExternalServiceBeDeleted(int externalServiceNumber)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    if (GetElementsByAttribute(xDoc, "ExternalNumber", externalServiceNumber.ToString()).Count() > 0)
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }
                }
            }
            return _result;
        }

        #region Communicate Rules

        /// <summary>
        /// This Method is to check if a Group can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="groupNumber"></param>
        /// <returns></returns>
        public List<string> CanGroupBeDeleted(int groupNumber)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    if (HasElementWithAttributes(xDoc, "DestinationType", "Group", "DestinationNumber", groupNumber.ToString()) ||
                        !CanObjectBeDeletedFromCommunicate(xDoc, CommunicateVerificationType.Group, groupNumber))
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }
                }
            }
            return _result;
        }


        /// <summary>
        /// This Method is to check if a Host can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="hostNumber"></param>
        /// <returns></returns>
        public List<string> CanHostBeDeleted(int hostNumber)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    if (GetElementsByAttribute(xDoc, "HostId", hostNumber.ToString()).Count() > 0)
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }
                }
            }
            return _result;
        }


        /// <summary>
        /// This Method is to check if a Incident can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="incidentNumber"></param>
        /// <returns></returns>
        public List<string> CanIncidentBeDeleted(int incidentNumber)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count ; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    if (GetElementsByAttribute(xDoc, "IncidentNumber", incidentNumber.ToString()).Count() > 0)
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }
                }
            }
            return _result;
        }



        /// <summary>
        /// This Method is to check if a Shift can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="shiftNumber"></param>
        /// <returns></returns>
        public List<string> CanShiftBeDeleted(int shiftNumber)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    if (HasElementWithAttributes(xDoc, "DestinationType", "Shift", "DestinationNumber", shiftNumber.ToString()) ||
                        !CanObjectBeDeletedFromCommunicate(xDoc, CommunicateVerificationType.Shift, shiftNumber))
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }
                }
            }
            return _result;
        }


        /// <summary>
        /// This Method is to check if a Solution can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="solutionNumber"></param>
        /// <returns></returns>
        public List<string> CanSolutionBeDeleted(int solutionNumber)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    if (GetElementsByAttribute(xDoc, "SolutionNumber", solutionNumber.ToString()).Count() > 0)
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }
                }
            }
            return _result;
        }

        /// <summary>
        /// This Method is to check if a Template can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="templateNumber"></param>
        /// <returns></returns>
        public List<string> CanTemplateBeDeleted(int templateNumber)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    if (HasElementWithAttributes(xDoc, "MessageType", "Template", "TemplateNumber", templateNumber.ToString()) ||
                        !CanObjectBeDeletedFromCommunicate(xDoc, CommunicateVerificationType.Template, templateNumber))
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }
                }
            }
            return _result;
        }


        /// <summary>
        /// This Method is to check if a Timeframe can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="timeframeNumber"></param>
        /// <returns></returns>
        public List<string> CanTimeframeBeDeleted(int timeframeNumber)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    if (GetElementsByAttribute(xDoc, "TimeFrame", timeframeNumber.ToString()).Count() > 0 ||
                        !CanObjectBeDeletedFromCommunicate(xDoc, CommunicateVerificationType.Timeframe, timeframeNumber))
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }
                }
            }
            return _result;
        }


        /// <summary>
        /// This Method is to check if a User can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="userNumber"></param>
        /// <returns></returns>
        public List<string> CanUserBeDeleted(int userNumber)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            if (_dst != null)
            {
                for (int i = 0; i < _dst.Workflow.Count; i++)
                {
                    XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                    if (HasElementWithAttributes(xDoc, "DestinationType", "User", "DestinationNumber", userNumber.ToString()) ||
                       !CanObjectBeDeletedFromCommunicate(xDoc, CommunicateVerificationType.User, userNumber) ||
                       GetElementsByAttribute(xDoc, "UserId", userNumber.ToString()).Count() > 0)
                    {
                        _result.Add(_dst.Workflow[i].Name);
                    }
                }
            }
            return _result;
        }


        /// <summary>
        /// This method is to check if a Workflow can be Deleted according to Value and Workflow
        /// </summary>
        /// <param name="workflowNumber"></param>
        /// <returns></returns>
        public List<string> CanWorkflowBeDeleted(int workflowNumber)
        {
            List<string> _result = new List<string>();
            dsWorkflow _dst = DAL.GetAllWorkflows();
            // A workflow that cannot be read fails the whole check, as in the other checks, so a
            // failed scan is never taken for a workflow that nothing references.
            try
            {
                if (_dst != null)
                {
                    for (int i = 0; i < _dst.Workflow.Count; i++)
                    {
                        XDocument xDoc = XDocument.Parse(_dst.Workflow[i].Xoml);
                        if (GetElementsByAttribute(xDoc, "WorkflowID", workflowNumber.ToString()).Count() > 0)
                        {
                            _result.Add(_dst.Workflow[i].Name);
                        }
                    }
                }
            }
            catch { throw; }
            return _result;
        }


        /// <summary>
        /// Returns false as soon as any Communicate activity's serialized data refers to the given
        /// item, and true when none does or there are none. Every Communicate element must carry
        /// SerializedData, or .Value throws on null.
        /// </summary>
        private bool CanObjectBeDeletedFromCommunicate(XDocument xDoc, CommunicateVerificationType type, int indexer)
        {
            IEnumerable<XElement> _result = from el in xDoc.Descendants()
                                            where el.Attribute("TypeName") != null &&
                                               el.Attribute("TypeName").Value == "Communicate"
                                            select el;
            foreach (var el in _result)
            {
                if (ValidateCommunicateDeserializedData(el.Attribute("SerializedData").Value, type, indexer))
                {
                    return false;
                }
            }
            return true;
        }

        private bool ValidateCommunicateDeserializedData(string serialData, CommunicateVerificationType type, int indexer)
        {
            // Entries are separated by "<values>" and fields by "<value>". For example,
            // "User<value>12<values>Group<value>3" gives the entries ["User","12"] and
            // ["Group","3"].
            string[] _data = serialData.Split(new string[] { @"<values>" }, StringSplitOptions.RemoveEmptyEntries);

            foreach (string _strData in _data)
            {
                string[] _innerData = _strData.Split(new string[] { @"<value>" }, StringSplitOptions.None);
                switch (type)
                {
                    case CommunicateVerificationType.User:
                        if (_innerData.Length > 1 && _innerData[0] == "User")
                        {
                            int _val;
                            // A field that fails to parse leaves _val at 0, so an unparseable
                            // number is treated as a reference to item 0.
                            int.TryParse(_innerData[1], out _val);
                            if (indexer == _val)
                                return true;
                        }
                        break;

                    case CommunicateVerificationType.Group:
                        if (_innerData.Length > 1 && _innerData[0] == "Group")
                        {
                            int _val;
                            int.TryParse(_innerData[1], out _val);
                            if (indexer == _val)
                                return true;
                        }
                        break;

                    case CommunicateVerificationType.Shift:
                        // Shifts are stored under the tag "Duty" here. The older verifier looks
                        // for "Shift" instead.
                        if (_innerData.Length > 1 && _innerData[0] == "Duty")
                        {
                            int _val;
                            int.TryParse(_innerData[1], out _val);
                            if (indexer == _val)
                                return true;
                        }
                        break;

                    case CommunicateVerificationType.Timeframe:
                        // A timeframe entry has no type tag. The seventh field of every entry
                        // with more than six fields is read, whatever kind of entry it is.
                        if (_innerData.Length > 6)
                        {
                            int _val;
                            int.TryParse(_innerData[6], out _val);
                            if (indexer == _val)
                                return true;
                        }
                        break;

                    case CommunicateVerificationType.Template:
                        if (_innerData.Length > 12 && _innerData[9] == "Template")
                        {
                            int _val;
                            int.TryParse(_innerData[12], out _val);
                            if (indexer == _val)
                                return true;
                        }
                        break;
                }
            }
            return false;
        }

        #endregion


        #endregion

    }
}
