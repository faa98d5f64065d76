/*
 * Creates WCF net.tcp client channels to an engine service and wraps them in a proxy that forwards
 * each contract call. EngineProxy.GetEngineService asks GetService for a channel and, when one is
 * created, hands it to EngineServiceProxy together with the host and port. The proxy keeps the
 * host and port so that Open can build a fresh channel after the current one has faulted. Close
 * and Dispose close the channel and swallow any error. Every other member passes its arguments to
 * the wrapped channel and returns that channel's result unchanged.
 */
using ModuleComm.Commons.ServiceContracts;
using System;
using System.ServiceModel;
using System.Collections.Generic;
using ModuleComm.Commons.DataContracts;

namespace EngineProxy
{
    /// <summary>
    /// Holds the static factory methods. Instances are created only as the object given to the
    /// InstanceContext in GetService.
    /// </summary>
    public class EngineProxy
    {

        /// <summary>
        /// Returns null only when GetService returns null, which happens when CreateChannel throws.
        /// Otherwise the returned wrapper holds a channel that has not been opened yet.
        /// </summary>
        public static EngineServiceProxy GetEngineService(string IPAddress, string port)
        {
            // Host and port are forwarded as strings with no validation. A bad value shows up
            // either here or later, when the channel is opened.
            EngineService engineService = GetService(IPAddress, port);
            if (engineService != null)
            {
                return new EngineServiceProxy(engineService, IPAddress, port);
            }

            return null;
        }

        public static EngineService GetService(string IPAddress, string port)
        {
            InstanceContext instanceContext = new InstanceContext(new EngineProxy());
            // The EndpointAddress constructor parses the URI and sits outside the try. A malformed
            // host or port therefore throws to the caller instead of returning null.
            EndpointAddress endpointAddress = new EndpointAddress(String.Format("net.tcp://{0}:{1}/", IPAddress, port));
            // The binding and behaviors come from the client endpoint configuration named
            // "clientConf". The address built above replaces the address in that configuration.
            // The factory is created outside the try, so a missing configuration entry also throws
            // to the caller.
            ChannelFactory<EngineService> factory = new ChannelFactory<EngineService>("clientConf", endpointAddress);

            EngineService channel;
            try
            {
                // CreateChannel does not contact the server. The channel starts in the Created
                // state and connects on Open or on its first call.
                channel = factory.CreateChannel();
            }
            catch (System.Exception)
            {
                // Any exception while creating the channel is turned into a null result, with no
                // detail kept.
                return null;
            }
            return channel;

        }

    }
    /// <summary>
    /// Engine Service provider for clients
    /// </summary>
    public class EngineServiceProxy : EngineService, ISettingsContract, IDisposable
    {
        /// <summary>
        /// The channel that every forwarding member calls. Open can replace it after a fault, so
        /// each call reads the field afresh and never keeps its own copy.
        /// </summary>
        private EngineService _engineService;
        /// <summary>
        /// The host and port are stored only so that Open can pass them back to
        /// EngineProxy.GetService when it rebuilds the channel.
        /// </summary>
        string m_ipAddress;
        string m_port;


        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="engineService">Engine Service</param>
        /// <param name="ipAddress">Engine server IP address</param>
        /// <param name="port">Engine server port</param>
        public EngineServiceProxy(EngineService engineService, string ipAddress, string port)
        {
            _engineService = engineService;
            m_ipAddress = ipAddress;
            m_port = port;
        }

        /// <summary>
        /// Open connectrion to Engine service
        /// </summary>
        public void Open()
        {
            // TimeSpan.MaxValue acts as a marker meaning no explicit timeout. The overload below
            // then uses the channel's own default open timeout.
            Open(TimeSpan.MaxValue);
        }

        /// <summary>
        /// Never throws to the caller: every exception raised while opening is caught below. After
        /// the call the channel may be open, still unopened, or a newly built replacement.
        /// </summary>
        public void Open(TimeSpan ts)
        {
            try
            {
                // Skips Open when the channel is already Opened, since opening an open channel
                // would throw. Any other state, such as Created or Faulted, goes on to Open.
                if (((ICommunicationObject)this._engineService).State != CommunicationState.Opened)
                {
                    // With the marker value the parameterless Open is used. Any other TimeSpan is
                    // passed through unchanged as the open timeout.
                    if (ts == TimeSpan.MaxValue)
                        ((ICommunicationObject)this._engineService).Open();
                    else ((ICommunicationObject)this._engineService).Open(ts);
                }
            }
            catch (System.ServiceModel.CommunicationObjectFaultedException)
            {
                // A faulted channel cannot be reopened, so a new one is built from the stored host
                // and port. The replacement is not opened here, and it is null if GetService
                // fails.
                _engineService = EngineProxy.GetService(m_ipAddress, m_port);
            }
            catch (System.ServiceModel.CommunicationObjectAbortedException)
            {
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// Close connection to Engine service
        /// </summary>
        public void Close()
        {
            // Close on a faulted channel throws, and so can a failing network close. Both are
            // ignored, so Close and Dispose never throw.
            try
            {
                ((ICommunicationObject)this._engineService).Close();
            }
            catch { }
        }


        /// <summary>
        /// Only closes the channel, which lets the proxy be used in a using block. The stored host
        /// and port stay as they are.
        /// </summary>
        public void Dispose()
        {
            this.Close();
        }
        #region Retrieve Proprties 

        /// <summary>
        /// From here on, each member calls the current channel directly, with no reconnect and no
        /// try/catch. Communication and service exceptions reach the caller unchanged.
        /// </summary>
        public string GetConnectionString()
        {
            return _engineService.GetConnectionString();
        }

        public System.DateTime GetServerClock()
        {
            return _engineService.GetServerClock();
        }

        public System.Collections.Generic.List<int> GetDashboardRefreshList(string DashboardID)
        {
            return _engineService.GetDashboardRefreshList(DashboardID);
        }

        public int GetModuleStatus(int ModuleNumber)
        {
            return _engineService.GetModuleStatus(ModuleNumber);
        }

        public int GetModuleState(int ModuleNumber)
        {
            return _engineService.GetModuleState(ModuleNumber);
        }


        public int GetModuleIncom(int ModuleNumber)
        {
            return _engineService.GetModuleIncom(ModuleNumber);
        }

        public int GetModuleOutcom(int ModuleNumber)
        {
            return _engineService.GetModuleOutcom(ModuleNumber);
        }

        public int DashboardRequest(int RequestNumber)
        {
            return _engineService.DashboardRequest(RequestNumber);
        }

        public int WorkflowStateByIncidentNumber(int IncidentNumber)
        {
            return _engineService.WorkflowStateByIncidentNumber(IncidentNumber);
        }

        public int WorkflowStateByEventNumber(string EventNumber)
        {
            return _engineService.WorkflowStateByEventNumber(EventNumber);
        }

        /// <summary>
        /// The dictionary sent in and the dictionary returned both cross the wire through the
        /// service contract. The wrapper adds no checks on either.
        /// </summary>
        public SerializableDictionary GetModuleConfiguration(SerializableDictionary moduleInfo)
        {
            return _engineService.GetModuleConfiguration(moduleInfo);
        }

        #endregion
        #region Public Method

        /// <summary>
        /// The license calls below take no local action. Each returns exactly the string, bool or
        /// int the service answers.
        /// </summary>
        public string GetProductKey()
        {
            return _engineService.GetProductKey();
        }
        public string ValidateLicense(string License)
        {
            return _engineService.ValidateLicense(License);
        }
        public bool ResetLicense()
        {
            return _engineService.ResetLicense();
        }
        public string LicenseCompany()
        {
            return _engineService.LicenseCompany();
        }
        public string LicenseValidation()
        {
            return _engineService.LicenseValidation();
        }
        public string LicenseExpiration()
        {
            return _engineService.LicenseExpiration();
        }
        public string LicenseExpirationDate()
        {
            return _engineService.LicenseExpirationDate();
        }
        public bool LicenseAddUser()
        {
            return _engineService.LicenseAddUser();
        }
        public bool LicenseAddTag()
        {
            return _engineService.LicenseAddTag();
        }
        public bool LicenseAddModule(int ModuleType)
        {
            return _engineService.LicenseAddModule(ModuleType);
        }
        public bool LicenseAddIM()
        {
            return _engineService.LicenseAddIM();
        }
        public string LicenseMac()
        {
            return _engineService.LicenseMac();
        }
        public bool LicenseAddDashboard(string RequestNumber)
        {
            return _engineService.LicenseAddDashboard(RequestNumber);
        }
        public bool LicenseRemoveDashboard(string RequestNumber)
        {
            return _engineService.LicenseRemoveDashboard(RequestNumber);
        }
        public string LicenseMode()
        {
            return _engineService.LicenseMode();
        }
        public bool LicenseWorkflow(int WorkflowID)
        {
            return _engineService.LicenseWorkflow(WorkflowID);
        }
        public int TrialDaysLeft()
        {
            return _engineService.TrialDaysLeft();
        }
        /// <summary>
        /// Workflow calls pass the WorkflowID through unchanged. The service's bool reply is
        /// returned as is, without interpretation here.
        /// </summary>
        public bool LoadWorkflow(int WorkflowID)
        {
            return _engineService.LoadWorkflow(WorkflowID);
        }
        public bool DeleteWorkflow(int WorkflowID)
        {
            return _engineService.DeleteWorkflow(WorkflowID);
        }
        public string GetToolBox(bool Update, int WorkflowID)
        {
            return _engineService.GetToolBox(Update, WorkflowID);
        }
        public string GetTemplateToolBox()
        {
            return _engineService.GetTemplateToolBox();
        }
        public string GetSnippetToolBox()
        {
            return _engineService.GetSnippetToolBox();
        }
        public bool CheckXomlLicense(string Xoml)
        {
            return _engineService.CheckXomlLicense(Xoml);
        }
        public bool ModuleDelete(int ModuleNumber)
        {
            return _engineService.ModuleDelete(ModuleNumber);
        }
        public bool LoadModule(int ModuleNumber)
        {
            return _engineService.LoadModule(ModuleNumber);
        }
        /// <summary>
        /// The reload and load calls take no arguments. Their bool results come only from the
        /// service, so a false cannot be told apart from any other reply in this layer.
        /// </summary>
        public bool ReLoadAllModules()
        {
            return _engineService.ReLoadAllModules();
        }
        public bool ReLoadSettings()
        {
            return _engineService.ReLoadSettings();
        }
        public bool LoadSites()
        {
            return _engineService.LoadSites();
        }
        public bool LoadVariables()
        {
            return _engineService.LoadVariables();
        }
        public bool LoadTags()
        {
            return _engineService.LoadTags();
        }
        public bool LoadSpeller()
        {
            return _engineService.LoadSpeller();
        }
        public bool LoadSources()
        {
            return _engineService.LoadSources();
        }
        public bool LoadConditions()
        {
            return _engineService.LoadConditions();
        }
        public bool LoadSchedules()
        {
            return _engineService.LoadSchedules();
        }
        public bool LoadRules()
        {
            return _engineService.LoadRules();
        }
        public bool ADConnection(string EventNumber)
        {
            return _engineService.ADConnection(EventNumber);
        }
        public bool SyncActiveDirectory(string EventNumber)
        {
            return _engineService.SyncActiveDirectory(EventNumber);
        }
        public bool ReloadDevicesProcess()
        {
            return _engineService.ReloadDevicesProcess();
        }
        public bool ReloadClassifications()
        {
            return _engineService.ReloadClassifications();
        }
        public bool ReloadIncidents()
        {
            return _engineService.ReloadIncidents();
        }
        public bool ReloadeyeShareServices()
        {
            return _engineService.ReloadeyeShareServices();
        }
        /// <summary>
        /// The list and user number are passed in the same order the contract declares. A null or
        /// empty list is forwarded without any local check.
        /// </summary>
        public bool ResetIncident(List<int> IncidentNumber, int UserNumber)
        {
            return _engineService.ResetIncident(IncidentNumber, UserNumber);
        }
        public bool ResetService(List<int> IncidentNumber, int UserNumber)
        {
            return _engineService.ResetService(IncidentNumber, UserNumber);
        }
        public bool CloseIncident(List<int> IncidentNumber, int UserNumber, string EventInfo)
        {
            return _engineService.CloseIncident(IncidentNumber, UserNumber, EventInfo);
        }
        public bool StopWF(int IncidentNumber, int UserNumber, string EventNumber)
        {
            return _engineService.StopWF(IncidentNumber, UserNumber, EventNumber);
        }
        public bool ContinueWF(int IncidentNumber, int UserNumber, string EventNumber)
        {
            return _engineService.ContinueWF(IncidentNumber, UserNumber, EventNumber);
        }
        public bool PauseWF(int IncidentNumber, int UserNumber, string EventNumber)
        {
            return _engineService.PauseWF(IncidentNumber, UserNumber, EventNumber);
        }
        public bool RunWFScheduler(int SchedulerNumber, int UserNumber)
        {
            return _engineService.RunWFScheduler(SchedulerNumber, UserNumber);
        }
        public bool RefreshIncident(int IncidentNumber)
        {
            return _engineService.RefreshIncident(IncidentNumber);
        }
        /// <summary>
        /// All seven arguments are forwarded by position. Because most of them are ints, any change
        /// to the contract's parameter order must be matched here, or values will arrive in the
        /// wrong parameters without a compile error.
        /// </summary>
        public bool AssignTo(int IncidentNumber, int UserNumber, int CommType, int LoggedInUser, string EventNumber, int ExpireTime, int TemplateNumber)
        {
            return _engineService.AssignTo(IncidentNumber, UserNumber, CommType, LoggedInUser, EventNumber, ExpireTime, TemplateNumber);
        }
        public bool TakeOwnership(int IncidentNumber, int CommType, int LoggedInUser, string EventNumber)
        {
            return _engineService.TakeOwnership(IncidentNumber, CommType, LoggedInUser, EventNumber);
        }
        public bool RunCommand(int CommandNumber, string EventNumber)
        {
            return _engineService.RunCommand(CommandNumber, EventNumber);
        }
        /// <summary>
        /// Unlike most action calls here, this one returns the service's string result rather than
        /// a bool.
        /// </summary>
        public string RunWorkflow(int IncidentNumber, int WorkflowNumber, int LoggedInUser, string EventNumber)
        {
            return _engineService.RunWorkflow(IncidentNumber, WorkflowNumber, LoggedInUser, EventNumber);
        }
        public bool ADSyncAbort()
        {
            return _engineService.ADSyncAbort();
        }
        public bool NewIncident(string IncidentMessage)
        {
            return _engineService.NewIncident(IncidentMessage);
        }
        public bool NewMessage(int DestinationType, int CommType, string Message, int TemplateNumber)
        {
            return _engineService.NewMessage(DestinationType, CommType, Message, TemplateNumber);
        }
        public bool LicenseCalc()
        {
            return _engineService.LicenseCalc();
        }
        public SerializableDictionary GeneralLicenseDetails()
        {
            return _engineService.GeneralLicenseDetails();
        }
        public SerializableDictionary ModulesLicenseDetails()
        {
            return _engineService.ModulesLicenseDetails();
        }
        public SerializableDictionary WorkflowsLicenseDetails()
        {
            return _engineService.WorkflowsLicenseDetails();
        }
        public bool GetCounters(int SiteNumber)
        {
            return _engineService.GetCounters(SiteNumber);
        }

        /// <summary>
        /// If the host cannot be reached, this throws like every other forwarded call instead of
        /// returning false, since nothing wraps it.
        /// </summary>
        public bool ServerReady()
        {
            return _engineService.ServerReady();
        }

        /// <summary>
        /// The list is returned exactly as the service sends it. Callers must handle an empty list
        /// or whatever the contract yields.
        /// </summary>
        public System.Collections.Generic.List<int> GetGuages()
        {
            return _engineService.GetGuages();

        }

        public System.Collections.Generic.List<ClassificationChartData> GetClassificationChartData()
        {
            return _engineService.GetClassificationChartData();
        }

        public System.Collections.Generic.List<WorkForceChartData> GetWorkflowForceChartData()
        {
            return _engineService.GetWorkflowForceChartData();
        }
        public System.Collections.Generic.List<SeverityResponseChart> GetSeverityResponseChartData()
        {
            return _engineService.GetSeverityResponseChartData();
        }
        public bool AddUpdateIncident(int IncidentNumber)
        {
            return _engineService.AddUpdateIncident(IncidentNumber);
        }

        public bool ReloadUsersAndGroupsNames()
        {
            return _engineService.ReloadUsersAndGroupsNames();
        }

        /// <summary>
        /// Passes the list as given. An empty or null list reaches the service unchanged.
        /// </summary>
        public bool DeleteIncident(List<int> IncidentNumber)
        {          
            return _engineService.DeleteIncident(IncidentNumber);         
        }

        /// <summary>
        /// Last forwarded member. The dictionary type comes from the shared data contracts and is
        /// returned without change.
        /// </summary>
        public SerializableAssignmentDictionary GetAssigedUsersList()
        {
            return _engineService.GetAssigedUsersList();
        }
        #endregion
    }
}
