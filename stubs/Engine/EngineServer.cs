// Stand-in for the engine server (not part of the product; the real engine runs workflows on other
// machines, licenses the product and drives the modules). It serves the project's own EngineService
// contract to the console, the web sites and the settings readers, and the ModuleService contract to
// the alert tools that Init a message, on one net.tcp address from app.config. Configuration comes from
// its settings; data answers are read and written in the product database; reload calls are accepted;
// a workflow run is recorded, not executed; a command run goes to the executor module, its answer to
// ExecutionLog; every licence operation refuses.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data;
using System.IO;
using System.ServiceModel;
using System.Threading;
using ModuleComm.Commons.DataContracts;
using ModuleComm.Commons.ServiceContracts;

namespace EngineStandIn
{
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple, UseSynchronizationContext = false)]
    public partial class EngineServer : EngineService, ModuleService
    {
        const string NoLicense = "No license is installed";
        readonly DateTime started = DateTime.Now;
        readonly Dictionary<string, DateTime> dashboardPolls = new Dictionary<string, DateTime>();
        readonly ModuleLinks modules;
        static int lines;

        public EngineServer(ModuleLinks modules)
        {
            this.modules = modules;
        }

        #region settings

        public string GetConnectionString()
        {
            return ConfigurationManager.AppSettings["ConnectionString"];
        }

        public DateTime GetServerClock()
        {
            // the console shows the server clock as UTC in the user's time zone
            return DateTime.UtcNow;
        }

        public SerializableDictionary GetModuleConfiguration(SerializableDictionary moduleInfo)
        {
            string type;
            moduleInfo.TryGetValue("Type", out type);
            SerializableDictionary configuration = new SerializableDictionary();
            foreach (string prefix in new[] { "Configuration:", "Configuration." + type + ":" })
                foreach (string key in ConfigurationManager.AppSettings.AllKeys)
                    if (key.StartsWith(prefix, StringComparison.Ordinal))
                        configuration[key.Substring(prefix.Length)] = ConfigurationManager.AppSettings[key];
            configuration["License"] = "false";
            return configuration;
        }

        public bool ServerReady()
        {
            return true;
        }

        #endregion

        #region licence: always refused

        public string GetProductKey() { return ""; }
        public string ValidateLicense(string License) { return "Incorrect License Key"; }
        public string LicenseCompany() { return ""; }
        public bool ResetLicense() { return false; }
        public string LicenseValidation() { return NoLicense; }
        public string LicenseExpiration() { return "Expired"; }
        public string LicenseExpirationDate() { return ""; }
        public bool LicenseAddUser() { return false; }
        public bool LicenseAddTag() { return false; }
        public bool LicenseAddModule(int ModuleType) { return false; }
        public bool LicenseAddIM() { return false; }
        public bool LicenseAddDashboard(string RequestNumber) { return false; }
        public bool LicenseRemoveDashboard(string RequestNumber) { return false; }
        public string LicenseMac() { return ""; }
        public string LicenseMode() { return "NoLicense"; }
        public bool LicenseWorkflow(int WorkflowID) { return false; }
        public bool CheckXomlLicense(string Xoml) { return false; }
        public int TrialDaysLeft() { return 0; }
        public bool LicenseCalc() { return false; }
        public string GetToolBox(bool Update, int WorkflowID) { return "OutOfLicense"; }
        public string GetTemplateToolBox() { return "OutOfLicense"; }
        public string GetSnippetToolBox() { return "OutOfLicense"; }
        public SerializableDictionary GeneralLicenseDetails() { return LicenseDetails(); }
        public SerializableDictionary ModulesLicenseDetails() { return LicenseDetails(); }
        public SerializableDictionary WorkflowsLicenseDetails() { return LicenseDetails(); }

        static SerializableDictionary LicenseDetails()
        {
            SerializableDictionary details = new SerializableDictionary();
            details["Installed"] = "False";
            details["Valid"] = "False";
            details["Message"] = NoLicense;
            details["CompanyName"] = "";
            details["Expiration"] = "Expired";
            details["ExpirationDate"] = "";
            details["LicenseMode"] = "NoLicense";
            return details;
        }

        #endregion

        #region reloads: accepted

        public bool LoadWorkflow(int WorkflowID) { return true; }
        public bool DeleteWorkflow(int WorkflowID) { return true; }
        public bool LoadSites() { return true; }
        public bool LoadVariables() { return true; }
        public bool LoadTags() { return true; }
        public bool LoadSpeller() { return true; }
        public bool LoadSources() { return true; }
        public bool LoadConditions() { return true; }
        public bool LoadSchedules() { return true; }
        public bool LoadRules() { return true; }
        public bool ReLoadSettings() { return true; }
        public bool ADSyncAbort() { return true; }
        public bool ReloadDevicesProcess() { return true; }
        public bool ReloadClassifications() { return true; }
        public bool ReloadIncidents() { return true; }
        public bool ReloadeyeShareServices() { return true; }
        public bool ReloadUsersAndGroupsNames() { return true; }
        public int DashboardRequest(int RequestNumber) { return 0; }
        public bool GetCounters(int SiteNumber) { return true; }

        #endregion

        #region modules

        public bool LoadModule(int ModuleNumber)
        {
            return modules.Load(ModuleNumber);
        }

        public bool ReLoadAllModules()
        {
            modules.LoadAll();
            return true;
        }

        public bool ModuleDelete(int ModuleNumber)
        {
            modules.Drop(ModuleNumber);
            return true;
        }

        public int GetModuleStatus(int ModuleNumber) { return modules.Status(ModuleNumber).Up ? 1 : 0; }

        /// <summary>
        /// what the console's Modules screen shows: 1 ("UP") for a module linked and working (its state 0), else 0 ("Down")
        /// </summary>
        public int GetModuleState(int ModuleNumber)
        {
            ModuleStatus status = modules.Status(ModuleNumber);
            return status.Up && status.State == 0 ? 1 : 0;
        }

        public int GetModuleOutcom(int ModuleNumber) { return modules.Status(ModuleNumber).Waiting; }

        public int GetModuleIncom(int ModuleNumber)
        {
            return Db.Int(Db.Scalar("SELECT COUNT(*) FROM engine_messages WHERE Direction = 'in' AND ModuleNumber = @p0", ModuleNumber));
        }

        public bool NewMessage(int DestinationType, int CommType, string Message, int TemplateNumber)
        {
            return NewMessage(DestinationType, CommType, Message, TemplateNumber, "", 60);
        }

        /// <summary>
        /// "sender&lt;VBCRLF&gt;recipient number&lt;VBCRLF&gt;subject&lt;VBCRLF&gt;body"; 6 a user, 7 a group; the
        /// message is of that event, and its acknowledgement awaited so many minutes
        /// </summary>
        bool NewMessage(int DestinationType, int CommType, string Message, int TemplateNumber, string eventNumber, int minutes)
        {
            string[] parts = Message.Split(new[] { "<VBCRLF>" }, StringSplitOptions.None);
            if (parts.Length < 4)
                return false;
            string sql = DestinationType == 7
                ? "SELECT a.unumber, a.email, a.Pnumber2, a.Pnumber1, a.SMSLength FROM accounts a, Users_Groups_Array g WHERE g.unumber = a.unumber AND g.ugnumber = @p0 AND a.deleted = 0"
                : "SELECT unumber, email, Pnumber2, Pnumber1, SMSLength FROM accounts WHERE unumber = @p0 AND deleted = 0";
            DataTable users = Db.Query(sql, Db.Int(parts[1]));
            bool sent = users.Rows.Count > 0;
            foreach (DataRow user in users.Rows)
            {
                SerializableDictionary message = new SerializableDictionary();
                message["From"] = parts[0];
                message["Subject"] = parts[2];
                message["Body"] = parts[3];
                message["OriginalBody"] = parts[3];
                message["Tag"] = "";
                message["UserNumber"] = user["unumber"].ToString();
                message["UserEmailAddress"] = user["email"].ToString();
                message["UserCellNumber"] = user[2].ToString();
                message["UserPhoneNumber"] = user[3].ToString();
                message["TemplateNumber"] = TemplateNumber.ToString();
                // what the modules read: the user's SMS length, and until when the engine waits for the acknowledgement
                message["SMSLength"] = Db.Int(user[4]) > 0 ? user[4].ToString() : "160";
                message["TimeoutDate"] = DateTime.Now.AddMinutes(minutes).ToString();
                // what 017 and the IM client 042 read: the line the answers come back on, the user, the event, the
                // seconds an answer is awaited, that an event's message asks for one (Respond or Decline: 042 reads ""
                // as one blank key and offers no button), and no spelled text or sound file
                message["LineNumber"] = Interlocked.Increment(ref lines).ToString();
                message["ObjectNumber"] = user["unumber"].ToString();
                message["EventNumber"] = eventNumber;
                message["Timeout"] = (minutes * 60).ToString();
                message["RespondRequired"] = eventNumber != "" ? "1" : "0";
                message["ResponseKeys"] = eventNumber != "" ? "Response<VBCRLF>Decline" : "";
                message["Spelled"] = "";
                message["FileName"] = "";
                sent = modules.Send(CommType, message) && sent;
            }
            return sent;
        }

        #endregion

        #region incidents

        void Touch(string set, List<int> incidents, params object[] values)
        {
            foreach (int incident in incidents)
            {
                List<object> all = new List<object>(values) { DateTime.Now, incident };
                Db.Execute("UPDATE Incidents SET " + set + "Last_update_date = @p" + values.Length + " WHERE Number = @p" + (values.Length + 1), all.ToArray());
            }
        }

        public bool NewIncident(string IncidentMessage)
        {
            Db.Execute("INSERT INTO Incidents (DateOpen, eventnumber, theevent, severity, state1, status1, Last_update_date, IsProblem) VALUES (@p0, @p1, @p2, 0, 1, 0, @p0, 0)",
                DateTime.Now, Guid.NewGuid().ToString("N").Substring(0, 16), IncidentMessage);
            return true;
        }

        public bool AddUpdateIncident(int IncidentNumber) { Touch("", new List<int> { IncidentNumber }); return true; }
        public bool RefreshIncident(int IncidentNumber) { Touch("", new List<int> { IncidentNumber }); return true; }

        public bool ResetIncident(List<int> IncidentNumber, int UserNumber)
        {
            Touch("state1 = 3, CurrentAssignObject = 0, CurrentAssignStatus = 0, ", IncidentNumber);
            return true;
        }

        public bool ResetService(List<int> IncidentNumber, int UserNumber)
        {
            return ResetIncident(IncidentNumber, UserNumber);
        }

        public bool CloseIncident(List<int> IncidentNumber, int UserNumber, string EventInfo)
        {
            Touch("state1 = 3, StatusMessage = @p0, ", IncidentNumber, EventInfo);
            return true;
        }

        public bool DeleteIncident(List<int> IncidentNumber)
        {
            foreach (int incident in IncidentNumber)
            {
                Db.Execute("DELETE FROM TBL_IncidentAssign WHERE IncidentNumber = @p0", incident);
                Db.Execute("DELETE FROM Incidents WHERE Number = @p0", incident);
            }
            return true;
        }

        public bool TakeOwnership(int IncidentNumber, int CommType, int LoggedInUser, string EventNumber)
        {
            Db.Execute("INSERT INTO TBL_IncidentAssign (IncidentNumber, WorkflowNumber, EventNumber, UserNumber, GroupNumber, Status) VALUES (@p0, 0, @p1, @p2, 0, 1)", IncidentNumber, EventNumber, LoggedInUser);
            Touch("CurrentAssignObject = @p0, CurrentAssignStatus = 1, ", new List<int> { IncidentNumber }, LoggedInUser);
            return true;
        }

        public bool AssignTo(int IncidentNumber, int UserNumber, int CommType, int LoggedInUser, string EventNumber, int ExpireTime, int TemplateNumber)
        {
            Db.Execute("INSERT INTO TBL_IncidentAssign (IncidentNumber, WorkflowNumber, EventNumber, UserNumber, GroupNumber, Status) VALUES (@p0, 0, @p1, @p2, 0, 0)", IncidentNumber, EventNumber, UserNumber);
            Touch("CurrentAssignObject = @p0, CurrentAssignStatus = 0, ", new List<int> { IncidentNumber }, UserNumber);
            DataTable incident = Db.Query("SELECT theevent FROM Incidents WHERE Number = @p0", IncidentNumber);
            string text = incident.Rows.Count > 0 ? incident.Rows[0][0].ToString() : "";
            NewMessage(6, CommType, LoggedInUser + "<VBCRLF>" + UserNumber + "<VBCRLF>Incident " + IncidentNumber + " is assigned to you<VBCRLF>" + text, TemplateNumber, EventNumber, ExpireTime);
            return true;
        }

        public SerializableAssignmentDictionary GetAssigedUsersList()
        {
            SerializableAssignmentDictionary assignments = new SerializableAssignmentDictionary();
            DataTable rows = Db.Query("SELECT t.IncidentNumber, t.UserNumber, a.fname, a.lname, t.Status, t.GroupNumber, t.WorkflowNumber FROM TBL_IncidentAssign t LEFT JOIN accounts a ON a.unumber = t.UserNumber ORDER BY t.Number");
            foreach (DataRow row in rows.Rows)
            {
                int incident = Db.Int(row[0]);
                if (!assignments.ContainsKey(incident))
                    assignments[incident] = new List<IncidentAssignment>();
                assignments[incident].Add(new IncidentAssignment { UserNumber = Db.Int(row[1]), Name = (row[2] + " " + row[3]).Trim(), Status = Db.Int(row[4]), GroupNumber = Db.Int(row[5]), WorkflowNumber = Db.Int(row[6]) });
            }
            return assignments;
        }

        public List<int> GetDashboardRefreshList(string DashboardID)
        {
            // the incidents changed since this dashboard last asked
            DateTime since;
            lock (dashboardPolls)
            {
                if (!dashboardPolls.TryGetValue(DashboardID ?? "", out since))
                    since = started;
                dashboardPolls[DashboardID ?? ""] = DateTime.Now;
            }
            List<int> changed = new List<int>();
            foreach (DataRow row in Db.Query("SELECT Number FROM Incidents WHERE Last_update_date >= @p0", since).Rows)
                changed.Add(Db.Int(row[0]));
            return changed;
        }

        #endregion

        #region dashboard figures

        List<int> Severities()
        {
            List<int> severities = new List<int>();
            foreach (DataRow row in Db.Query("SELECT snumber FROM severity ORDER BY snumber").Rows)
                severities.Add(Db.Int(row[0]));
            return severities;
        }

        public List<int> GetGuages()
        {
            // open incidents, of which taken by a user, and the mean time to repair in seconds
            int open = Db.Int(Db.Scalar("SELECT COUNT(*) FROM Incidents WHERE state1 < 3 AND IsProblem = 0"));
            int owned = Db.Int(Db.Scalar("SELECT COUNT(*) FROM Incidents WHERE state1 < 3 AND IsProblem = 0 AND CurrentAssignObject > 0 AND CurrentAssignStatus = 1"));
            int mttr = Db.Int(Db.Scalar("SELECT AVG(TTRAVG) FROM Incidents WHERE state1 = 3 AND IsProblem = 0"));
            return new List<int> { open, owned, mttr };
        }

        public List<ClassificationChartData> GetClassificationChartData()
        {
            // one block a classification of open incidents, one record a severity in it
            List<ClassificationChartData> data = new List<ClassificationChartData>();
            List<int> severities = Severities();
            foreach (DataRow row in Db.Query("SELECT DISTINCT Class_Name FROM Incidents WHERE state1 < 3 AND IsProblem = 0 ORDER BY Class_Name").Rows)
                for (int k = 0; k < severities.Count; k++)
                    data.Add(new ClassificationChartData { ClassificationName = row[0].ToString(), Severity = k,
                        Counter = Db.Int(Db.Scalar("SELECT COUNT(*) FROM Incidents WHERE state1 < 3 AND IsProblem = 0 AND Class_Name = @p0 AND severity = @p1", row[0], severities[k])) });
            return data;
        }

        public List<WorkForceChartData> GetWorkflowForceChartData()
        {
            // one block a user holding open incidents, one record a severity
            List<WorkForceChartData> data = new List<WorkForceChartData>();
            List<int> severities = Severities();
            foreach (DataRow row in Db.Query("SELECT DISTINCT a.unumber, a.uname FROM Incidents i, accounts a WHERE a.unumber = i.CurrentAssignObject AND i.state1 < 3 AND i.IsProblem = 0 ORDER BY a.uname").Rows)
                for (int k = 0; k < severities.Count; k++)
                    data.Add(new WorkForceChartData { UserName = row[1].ToString(), Severity = k,
                        Counter = Db.Int(Db.Scalar("SELECT COUNT(*) FROM Incidents WHERE state1 < 3 AND IsProblem = 0 AND CurrentAssignObject = @p0 AND severity = @p1", row[0], severities[k])) });
            return data;
        }

        public List<SeverityResponseChart> GetSeverityResponseChartData()
        {
            // per severity, open incidents taken (response), assigned and waiting, or not assigned
            List<SeverityResponseChart> data = new List<SeverityResponseChart>();
            List<int> severities = Severities();
            for (int k = 0; k < severities.Count; k++)
            {
                const string open = "SELECT COUNT(*) FROM Incidents WHERE state1 < 3 AND IsProblem = 0 AND severity = @p0 AND ";
                data.Add(new SeverityResponseChart { SeverityNumber = k,
                    ResponseCounter = Db.Int(Db.Scalar(open + "CurrentAssignObject > 0 AND CurrentAssignStatus = 1", severities[k])),
                    WaitingCounter = Db.Int(Db.Scalar(open + "CurrentAssignObject > 0 AND CurrentAssignStatus = 0", severities[k])),
                    NoResponseCounter = Db.Int(Db.Scalar(open + "(CurrentAssignObject IS NULL OR CurrentAssignObject = 0)", severities[k])) });
            }
            return data;
        }

        #endregion

        #region workflows: recorded, not executed

        int State(string where, object key)
        {
            DataTable rows = Db.Query("SELECT workflowstate FROM workflowmanager WHERE " + where + " = @p0 ORDER BY WorkflowID DESC", key);
            return rows.Rows.Count == 0 ? -2 : Db.Int(rows.Rows[0][0]);
        }

        public int WorkflowStateByIncidentNumber(int IncidentNumber) { return State("IncidentNumber", IncidentNumber); }
        public int WorkflowStateByEventNumber(string EventNumber) { return State("EventNumber", EventNumber); }

        public string RunWorkflow(int IncidentNumber, int WorkflowNumber, int LoggedInUser, string EventNumber)
        {
            // state 1: running
            int id = Db.Int(Db.Scalar("INSERT INTO workflowmanager (IncidentNumber, EventNumber, workflowstate) VALUES (@p0, @p1, 1); SELECT SCOPE_IDENTITY()", IncidentNumber, EventNumber ?? ""));
            Db.Execute("INSERT INTO engine_workflow_runs (WorkflowID, WorkflowNumber, UserNumber, Started) VALUES (@p0, @p1, @p2, @p3)", id, WorkflowNumber, LoggedInUser, DateTime.Now);
            return id.ToString();
        }

        bool SetState(int IncidentNumber, string EventNumber, int state)
        {
            return Db.Execute("UPDATE workflowmanager SET workflowstate = @p0 WHERE EventNumber = @p1 OR (IncidentNumber = @p2 AND IncidentNumber <> 0)", state, EventNumber ?? "", IncidentNumber) > 0;
        }

        public bool PauseWF(int IncidentNumber, int UserNumber, string EventNumber) { return SetState(IncidentNumber, EventNumber, 3); }
        public bool ContinueWF(int IncidentNumber, int UserNumber, string EventNumber) { return SetState(IncidentNumber, EventNumber, 1); }
        public bool StopWF(int IncidentNumber, int UserNumber, string EventNumber) { return SetState(IncidentNumber, EventNumber, 4); }

        public bool RunWFScheduler(int SchedulerNumber, int UserNumber)
        {
            DataTable schedule = Db.Query("SELECT PNumber FROM SchedulePlans WHERE Number = @p0", SchedulerNumber);
            if (schedule.Rows.Count == 0)
                return false;
            // the run's event number goes on the schedule, where the console's Stop reads it
            string eventNumber = Guid.NewGuid().ToString("N");
            Db.Execute("UPDATE SchedulePlans SET Eventnumber = @p0 WHERE Number = @p1", eventNumber, SchedulerNumber);
            RunWorkflow(0, Db.Int(schedule.Rows[0][0]), UserNumber, eventNumber);
            return true;
        }

        public bool RunCommand(int CommandNumber, string EventNumber)
        {
            // handed to the executor module (type 10): Body the function it runs, Subject its parameters as
            // "name<Value>value" pairs joined by "<CBCRLF>": the device's address, the command's administrator
            // and password, then the command's own parameters
            DataTable command = Db.Query("SELECT c.Commandrun, c.CommandParameters, c.Administrator, c.Password, h.IPAddress, h.hname FROM TBL_Commands c LEFT JOIN hosts h ON h.hnumber = c.DeviceNumber WHERE c.Number = @p0", CommandNumber);
            if (command.Rows.Count == 0)
                return false;
            DataRow row = command.Rows[0];
            string password = row["Password"].ToString();
            try
            {
                password = ModuleLinks.Deco(password);
            }
            catch (Exception)
            {
            }
            SerializableDictionary message = new SerializableDictionary();
            message["Body"] = row["Commandrun"].ToString();
            message["Subject"] = "HostName<Value>" + (row["IPAddress"].ToString() != "" ? row["IPAddress"] : row["hname"]) + "<CBCRLF>UserName<Value>" + row["Administrator"]
                + "<CBCRLF>Password<Value>" + password + "<CBCRLF>" + row["CommandParameters"];
            message["CommandNumber"] = CommandNumber.ToString();
            message["EventNumber"] = EventNumber ?? "";
            message["LineNumber"] = Interlocked.Increment(ref lines).ToString();
            message["TimeoutDate"] = DateTime.Now.AddHours(1).ToString();
            return modules.SendToType(10, message);
        }

        /// <summary>
        /// A module's answer; the executor's result of a command run goes to ExecutionLog, where the console waits for it
        /// (a text file's lines as text, a result set's rows as lines of text, anything else as the module gives it)
        /// </summary>
        public static void Answered(Dictionary<string, string> answer)
        {
            string result;
            if (!answer.ContainsKey("CommandNumber") || !answer.TryGetValue("ReplayMode", out result) || result != "ExecutorResults")
                return;
            if (!answer.TryGetValue("ExecutionResultPlain", out result) && answer.TryGetValue("ExecutionResult", out result))
                result = Rows(result);
            ADResult(Db.Int(answer["CommandNumber"]), answer["EventNumber"], result);
        }

        /// <summary>
        /// a table written with its schema (017's "resultSet"): one line a row, its values joined by ", "; other text as it is
        /// </summary>
        static string Rows(string result)
        {
            DataTable set = new DataTable();
            try
            {
                set.ReadXml(new StringReader(result));
            }
            catch (Exception)
            {
                return result;
            }
            List<string> rows = new List<string>();
            foreach (DataRow row in set.Rows)
                rows.Add(string.Join(", ", row.ItemArray));
            return string.Join("\r\n", rows);
        }

        #endregion

        #region ModuleService: the alert tools Init a message

        public SerializableDictionary Init(InitData initData)
        {
            modules.Received(new SerializableDictionary(initData.GetDictionary()));
            SerializableDictionary reply = new SerializableDictionary();
            reply["ok"] = "ok";
            return reply;
        }

        public string CheckStatus()
        {
            return "Status:0:0";
        }

        public string DoAction(SerializableDictionary parameters)
        {
            modules.Received(parameters);
            return "ok";
        }

        #endregion
    }
}
