/*
 * Declares the WCF service contract shared by client and server, under the fixed contract name and
 * namespace set on the attribute. Calls carry only primitives, strings, lists and the dictionary
 * and chart types from this library, so both sides need the same definitions of those types.
 * Operation and parameter names become message action and element names. Renaming a method or a
 * parameter, or changing the attribute's Name or Namespace, therefore breaks clients built against
 * the current contract.
 */
using System.ServiceModel;
using System;
using System.Collections.Generic;
using ModuleComm.Commons.DataContracts;

namespace ModuleComm.Commons.ServiceContracts
{
    /// <summary>
    /// an interface to hold the wcf settings methods
    /// </summary>
    [ServiceContract(Name = "ISettingsContract", Namespace = "http://renvelin.ModuleComm.Commons.Contracts/2009/2/1")]
    public interface ISettingsContract
    {
        /// <summary>
        /// No operation here sets IsOneWay, so each call waits for the service's reply, even when
        /// the result is only a bool.
        /// </summary>
        [OperationContract]
        string GetConnectionString();

        [OperationContract]
        DateTime GetServerClock();

        [OperationContract]
        List<int> GetDashboardRefreshList(string DashboardID);

        [OperationContract]
        int GetModuleStatus(int ModuleNumber);

        [OperationContract]
        int GetModuleState(int ModuleNumber);

        [OperationContract]
        int GetModuleIncom(int ModuleNumber);

        [OperationContract]
        int GetModuleOutcom(int ModuleNumber);

        [OperationContract]
        int WorkflowStateByIncidentNumber(int IncidentNumber);

        [OperationContract]
        int WorkflowStateByEventNumber(string EventNumber);

        [OperationContract]
        int DashboardRequest(int RequestNumber);

        [OperationContract]
        bool LicenseAddDashboard(string RequestNumber);

        [OperationContract]
        bool LicenseRemoveDashboard(string RequestNumber);

        [OperationContract]
        string GetProductKey();

        [OperationContract]
        string ValidateLicense(string License);

        [OperationContract]
        string LicenseCompany();

        [OperationContract]
        bool ResetLicense();

        [OperationContract]
        string LicenseValidation();

        [OperationContract]
        string LicenseExpiration();

        [OperationContract]
        string LicenseExpirationDate();

        [OperationContract]
        bool LicenseAddUser();

        [OperationContract]
        bool LicenseAddTag();

        [OperationContract]
        bool LicenseAddModule(int ModuleType);

        [OperationContract]
        bool LicenseAddIM();

        [OperationContract]
        string LicenseMac();

        [OperationContract]
        string LicenseMode();

        /// <summary>
        /// WCF does not allow two operations with the same name in one contract unless their
        /// OperationContract Name values differ, so a new variant of an operation like this one
        /// needs its own method name.
        /// </summary>
        [OperationContract]
        string GetToolBox(bool Update, int WorkflowID);

        [OperationContract]
        string GetTemplateToolBox();

        [OperationContract]
        string GetSnippetToolBox();

        [OperationContract]
        bool LicenseWorkflow(int WorkflowID);

        [OperationContract]
        bool LoadWorkflow(int WorkflowID);

        [OperationContract]
        bool DeleteWorkflow(int WorkflowID);

        [OperationContract]
        bool CheckXomlLicense(string Xoml);

        [OperationContract]
        int TrialDaysLeft();

        /// <summary>
        /// This operation takes and returns the same dictionary type, so the keys that client and
        /// service expect are an agreement the contract itself does not check.
        /// </summary>
        [OperationContract]
        SerializableDictionary GetModuleConfiguration(SerializableDictionary moduleInfo);

        [OperationContract]
        bool ModuleDelete(int ModuleNumber);

        [OperationContract]
        bool LoadModule(int ModuleNumber);

        [OperationContract]
        bool LoadSites();

        [OperationContract]
        bool LoadVariables();

        [OperationContract]
        bool LoadTags();

        [OperationContract]
        bool LoadSpeller();

        [OperationContract]
        bool LoadSources();

        [OperationContract]
        bool LoadConditions();

        [OperationContract]
        bool LoadSchedules();

        [OperationContract]
        bool LoadRules();

        [OperationContract]
        bool ReLoadAllModules();

        [OperationContract]
        bool ReLoadSettings();

        [OperationContract]
        bool ADConnection(string EventNumber);

        [OperationContract]
        bool SyncActiveDirectory(string EventNumber);

        [OperationContract]
        bool ReloadDevicesProcess();

        [OperationContract]
        bool ReloadClassifications();

        [OperationContract]
        bool ReloadIncidents();

        [OperationContract]
        bool ReloadeyeShareServices();

        /// <summary>
        /// This operation, ResetService and CloseIncident take a list of incident numbers in one
        /// call, while the workflow operations below take a single incident number.
        /// </summary>
        [OperationContract]
        bool ResetIncident(List<int> IncidentNumber, int UserNumber);

        [OperationContract]
        bool ResetService(List<int> IncidentNumber, int UserNumber);

        [OperationContract]
        bool CloseIncident(List<int> IncidentNumber, int UserNumber, string EventInfo);

        [OperationContract]
        bool StopWF(int IncidentNumber, int UserNumber, string EventNumber);

        [OperationContract]
        bool ContinueWF(int IncidentNumber, int UserNumber, string EventNumber);

        [OperationContract]
        bool PauseWF(int IncidentNumber, int UserNumber, string EventNumber);

        [OperationContract]
        bool RunWFScheduler(int SchedulerNumber, int UserNumber);

        [OperationContract]
        bool RefreshIncident(int IncidentNumber);

        /// <summary>
        /// All seven arguments are plain ints and a string, so the contract itself does not limit
        /// CommType, ExpireTime or TemplateNumber to valid values; any range check is left to the
        /// implementation.
        /// </summary>
        [OperationContract]
        bool AssignTo(int IncidentNumber, int UserNumber, int CommType, int LoggedInUser, string EventNumber, int ExpireTime, int TemplateNumber);

        [OperationContract]
        bool TakeOwnership(int IncidentNumber, int CommType, int LoggedInUser, string EventNumber);

        [OperationContract]
        bool RunCommand(int CommandNumber, string EventNumber);

        /// <summary>
        /// Unlike the neighbouring workflow operations, this one returns a string instead of a
        /// bool.
        /// </summary>
        [OperationContract]
        string RunWorkflow(int IncidentNumber, int WorkflowNumber, int LoggedInUser, string EventNumber);

        [OperationContract]
        bool ADSyncAbort();

        [OperationContract]
        bool NewIncident(string IncidentMessage);

        [OperationContract]
        bool NewMessage(int DestinationType, int CommType, string Message, int TemplateNumber);

        [OperationContract]
        bool LicenseCalc();

        /// <summary>
        /// These three return a SerializableDictionary instead of a typed data contract, so client
        /// and service must agree on the key names without help from the compiler.
        /// </summary>
        [OperationContract]
        SerializableDictionary GeneralLicenseDetails();

        [OperationContract]
        SerializableDictionary ModulesLicenseDetails();

        [OperationContract]
        SerializableDictionary WorkflowsLicenseDetails();

        [OperationContract]
        bool GetCounters(int SiteNumber);

        [OperationContract]
        bool ServerReady();

        [OperationContract]
        List<int> GetGuages();

        /// <summary>
        /// The chart result types have no DataContract attribute, so they are serialized from their
        /// public fields; renaming or removing a field changes the message shape.
        /// </summary>
        [OperationContract]
        List<ClassificationChartData> GetClassificationChartData();

        [OperationContract]
        List<WorkForceChartData> GetWorkflowForceChartData();

        [OperationContract]
        List<SeverityResponseChart> GetSeverityResponseChartData();

        [OperationContract]
        bool AddUpdateIncident(int IncidentNumber);

        [OperationContract]
        bool ReloadUsersAndGroupsNames();

        [OperationContract]
        bool DeleteIncident(List<int> IncidentNumber);

        /// <summary>
        /// The result maps an int to a list of IncidentAssignment; its collection contract names
        /// each entry's parts "key" and "val", and clients must use the same names.
        /// </summary>
        [OperationContract]
        SerializableAssignmentDictionary GetAssigedUsersList();
    }
}
