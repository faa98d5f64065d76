/*
 * Runs the caller module as a Windows service that exposes ModuleHost over WCF. ModuleHost takes
 * init data and call requests from a remote engine and passes them to one static
 * CallerServiceHost, which wraps the CallManager type chosen by ModemType and relays the manager's
 * events to each session's callback engine. When monitoring is on, CheckStatus calls act as a
 * heartbeat: if none arrives within the timeout, a timer makes SendAlertAdmin dial every admin
 * through a LocalClient duplex client, which plays the down message once a call is answered. The
 * next status check after that can send the up message.
 */
using AbstractCaller;
using ModuleComm.Commons.DataContracts;
using ModuleComm.Commons.ServiceContracts;
using System.Configuration.Install;
using System.ServiceModel;
using System.ServiceProcess;
using CallerObjects = CommonCaller.CallerObjects;
using System;
using eyeShareServiceContracts = CommonCaller.ServiceContracts.Caller.ICallerContract;
using LocalEngineServiceContracts = CommonCaller.ServiceContracts.Engine.IEngineCallerContract;
using EngineServiceContracts = CommonCaller.ServiceContracts.Caller.ICallerModuleService;
using System.Collections.Generic;
using brilaVik.Logger;
using System.IO;
using Microsoft.Win32;
using System.Configuration;
using System.Reflection;
using System.Text.RegularExpressions;

namespace CallerService
{ 
    /// <summary>
    /// Instantiating the servise host
    /// </summary>
    public class eyeShareCallerServer : ServiceBase
    {
        /// <summary>
        /// Only appears in the log line written by OnStart.
        /// </summary>
        private const string m_version = "3.6";

        public eyeShareCallerServer()
        {
            // The installer registers the same service name, so the two values have to stay equal
            // for the service control manager to start this class.
            ServiceName = "eyeShareCallerServer";
            EventLog.Log = "Application";
            CanHandlePowerEvent = false;
            CanHandleSessionChangeEvent = false;
            CanPauseAndContinue = true;
            CanShutdown = true;
            CanStop = true;
        }

        protected override void OnStart(string[] args)
        {
            base.OnStart(args);
            //Create Temp dir
            string tempFolder = Path.GetTempPath() + "\\eyeShareCaller";
            // The folder holds session recordings whose paths CallerServiceHost.MakeCall builds; a
            // failure to create it is only logged, so the service still starts.
            try
            {
                Directory.CreateDirectory(tempFolder);
            }
            catch (Exception ioe)
            {
                TextLogger.Append(TextLogger.Level.ERROR, "Could not create temp dir " + tempFolder + ". Exception: " + ioe.Message);
            }
            // No endpoints are added in code, so ModuleHost's endpoints and bindings come from the
            // application configuration.
            ServiceHost host = new ServiceHost(typeof(ModuleHost));
            TextLogger.Append(TextLogger.Level.ERROR, "Starting eyeShare Caller Server Version " + m_version);
            host.Open();
        }

        protected override void OnStop()
        {
            base.OnStop();
            string tempFolder = Path.GetTempPath() + "\\eyeShareCaller";
            TextLogger.Append(TextLogger.Level.ERROR, "eyeShare Caller Server Stopping, Cleaning temp dir: " + tempFolder);
            // Uses the same path as OnStart and MakeCall; the recursive delete also removes any
            // session recordings still in the folder.
            if (Directory.Exists(tempFolder))
            {
                Directory.Delete(tempFolder, true);
            }
        }

        private static void Main()
        {
            // Entry point used by the service control manager; ServiceBase.Run blocks until the
            // service stops.
            ServiceBase.Run(new eyeShareCallerServer());
        }
    }

    /// <summary>
    /// LocalClient acts as a local engine used to alert the admins.
    /// It dials every admin number through the caller server and plays the up/down message once a call is answered.
    /// </summary>
    [CallbackBehavior(ConcurrencyMode = ConcurrencyMode.Reentrant)]
    public class LocalClient : LocalEngineServiceContracts, CommonCaller.ICallerActionResultVisitor
    {
        /// <summary>
        /// Static, so every LocalClient shares the messages from the most recent StartCalling;
        /// AcceptResult reads them when a dial is answered.
        /// </summary>
        private static byte[] m_wavPathToPlayUp;
        private static byte[] m_wavPathToPlayDown;

        /// <summary>
        /// Duplex proxy to the caller service, kept so AcceptResult can queue playback on the
        /// answered session.
        /// </summary>
        private eyeShareServiceContracts m_caller;

        public LocalClient() { }

        /// <summary>
        /// Open the caller channel and dial every admin number
        /// </summary>
        /// <param name="caller"></param>
        /// <param name="adminsNumbers"></param>
        /// <param name="wavPathToPlayUp"></param>
        /// <param name="wavPathToPlayDown"></param>
        /// <param name="type"></param>
        public void StartCalling(eyeShareServiceContracts caller, IList<string> adminsNumbers, byte[] wavPathToPlayUp, byte[] wavPathToPlayDown, EAlertType type)
        {
            m_caller = caller;
            ((ICommunicationObject)m_caller).Open();
            m_wavPathToPlayUp = wavPathToPlayUp;
            m_wavPathToPlayDown = wavPathToPlayDown;
            // Request ids start at 100 and rise by one per admin, e.g. three admins get 100, 101
            // and 102; WorkflowId carries the alert type, 0 for Down and 1 for Up, so AcceptResult
            // can pick the message.
            int reqId = 100;

            foreach (string adminNum in adminsNumbers)
            {
                // Both TimeSpan arguments are five minutes; in CallerServiceHost.MakeCall,
                // IsSystemCall causes SetRequestTimeManually to be set on the session.
                m_caller.MakeCall(new CallerObjects.DialAction(adminNum, false, new CallerObjects.RequestIdObject { RequestId = reqId++, WorkflowId = type == EAlertType.Down ? 0 : 1 }, new TimeSpan(0, 5, 0), new TimeSpan(0, 5, 0)) { IsSystemCall = true });
            }
        }

        #region Engine Methods

        public void CallerActionCompleted(CallerObjects.CallerActionResult callerActionResult)
        {
            // Hands this client to the result's Visit so the AcceptResult overload matching the
            // result's concrete type handles it.
            callerActionResult.Visit(this);
        }

        public void CallerActionExecuting(CallerObjects.CallerAction callerActionExecuting)
        {
            // This callback and the timeout and drop callbacks below only log at DEBUG; nothing is
            // redialed from this class.
            TextLogger.Append(TextLogger.Level.DEBUG, string.Format("[Monitor] Action executing {0}, Session: {1}", callerActionExecuting, callerActionExecuting.AttachedCallSession));
        }

        public void CallerActionTimedout(CallerObjects.CallerActionResult callerActionResult)
        {
            TextLogger.Append(TextLogger.Level.DEBUG, string.Format("[Monitor] Action Timedout {0}, Session: {1}", callerActionResult, callerActionResult.AttachedCallSession));
        }

        public void CallerSessionDropped(CallerObjects.CallSession session)
        {
            TextLogger.Append(TextLogger.Level.DEBUG, string.Format("[Monitor] Session Dropped, Session: {0}", session));
        }
        #endregion

        #region ICallerActionResultVisitor Members

        public void AcceptResult(CommonCaller.CallerObjects.DialActionResult result)
        {
            // StartCalling set WorkflowId 0 for Down alerts; any other value selects the up
            // message.
            byte[] wav = result.AttachedCallSession.RequestId.WorkflowId == 0 ?
                m_wavPathToPlayDown : m_wavPathToPlayUp;
            // Only an answered dial gets playback, with a one-minute TimeSpan; any other dial
            // status ends here, and queuing from inside a callback depends on the class's
            // Reentrant callback concurrency.
            if (result.DialActionStatus == CommonCaller.CallerObjects.EDialActionResult.ANSWERED)
                m_caller.AddCallerAction(new CommonCaller.CallerObjects.PlayAudioAction(result.AttachedCallSession, wav, true, false, new TimeSpan(0, 1, 0)));
        }

        /// <summary>
        /// An alert call needs no reaction to these result types, so these overloads are left
        /// empty.
        /// </summary>
        public void AcceptResult(CommonCaller.CallerObjects.PlayAudioActionResult result)
        {
        }

        public void AcceptResult(CommonCaller.CallerObjects.GetDTMFActionResult getDTMFActionResult)
        {
        }

        public void AcceptResult(CommonCaller.CallerObjects.SendDTMFActionResult sendDTMFActionResult)
        {
        }

        public void AcceptResult(CommonCaller.CallerObjects.RecordVoiceActionResult recordVoiceActionResult)
        {
        }

        public void AcceptResult(CommonCaller.CallerObjects.DisconnectActionResult disconnectActionResult)
        {
        }
        public void AcceptResult(CommonCaller.CallerObjects.PrepareRecognitionActionResult prepareRecognitionActionResult)
        {
        }

        public void AcceptResult(CommonCaller.CallerObjects.RecognizeSpeechActionResult recognizeSpeechAction)
        {
        }
        #endregion
    }

    /// <summary>
    /// Handle the call manager to notify engine for the callerActions has been dropped, completed, aborted, on listen calls
    /// </summary>
    public class CallerServiceHost
    {
        /// <summary>
        /// Public and static: each CallerServiceHost constructor overwrites it, so
        /// AssignedCallManager on every instance returns the manager passed to the most recent
        /// constructor.
        /// </summary>
        public static AbstractCaller.CallManager manager;

        private LocalEngineServiceContracts m_engine;

        private object engineLock = new object();

        /// <summary>
        /// The event handlers below notify each session's own CallbackEngine, not this property;
        /// the lock guards only the stored reference.
        /// </summary>
        public LocalEngineServiceContracts Engine
        {
            get
            {
                lock (engineLock)
                {
                    // Returns null for a channel that is not in the Opened state, e.g. a closed or
                    // faulted engine channel, as well as when none was set.
                    return m_engine != null && ((ICommunicationObject)m_engine).State == CommunicationState.Opened ? m_engine : null;
                }
            }
            set
            {
                lock (engineLock)
                {
                    m_engine = value;
                }
            }
        }

        public AbstractCaller.CallManager AssignedCallManager
        {
            get { return manager; }
        }

        public CallerServiceHost(CallManager callManager, int numHosts, bool dualChannelRecording)
        {
            manager = callManager;
            // Gets the full PhoneLines count plus the dual-recording flag; SetCallerHost compares
            // NumberOfCallHosts with the halved count when dual recording is on, so the manager
            // has to report the halved value for the host to be reused.
            manager.Init(numHosts, dualChannelRecording);
            manager.ActionExecuting += new EventHandler<CommonCaller.CallerActionExecutingEventArgs>(manager_ActionExecuting);
            manager.ActionCompleted += new EventHandler<CommonCaller.CallerActionResultEventArgs>(manager_ActionCompleted);
            manager.CallDropped += new EventHandler<CommonCaller.CallerCallDroppedEventArgs>(manager_CallDropped);
            manager.ActionTimedout += new EventHandler<CommonCaller.CallerActionResultEventArgs>(manager_ActionTimedout);

        }

        /// <summary>
        /// Notifies the the engine when action is timed out
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void manager_ActionTimedout(object sender, CommonCaller.CallerActionResultEventArgs e)
        {
            // Notify all those who wish to know when an action has timed out
            LocalEngineServiceContracts engine = e.CallerActionResultAttached.AttachedCallSession.CallbackEngine;
            // Sessions created without a callback engine get no notification.
            if (engine != null)
            {
                // The catch keeps an exception from the engine callback from propagating into the
                // call manager that raised the event.
                try
                {
                    engine.CallerActionTimedout(e.CallerActionResultAttached);
                }
                catch (Exception exc)
                {
                }
            }
        }

        /// <summary>
        /// Notifies the the engine when callerActions is dropped
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void manager_CallDropped(object sender, CommonCaller.CallerCallDroppedEventArgs e)
        {
            // Notify all those who wish to know when a call has been dropped
            LocalEngineServiceContracts engine = e.CallSessionAttached.CallbackEngine;
            if (engine != null)
            {
                try
                {
                    // A recording is read only when MakeCall assigned a path, i.e. when the dial
                    // asked for session recording.
                    if (!string.IsNullOrEmpty(e.CallSessionAttached.SessionRecordPath))
                        e.CallSessionAttached.ReadRecordingFileToString();
                    engine.CallerSessionDropped(e.CallSessionAttached);
                    // Cleared after the callback so the session no longer holds the audio data; if
                    // the callback throws, this step is skipped.
                    e.CallSessionAttached.SessionRecording = null;
                }
                catch (Exception exc)
                {
                }
            }
        }


        /// <summary>
        /// Notifies the the engine when callerAction is executing
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void manager_ActionExecuting(object sender, CommonCaller.CallerActionExecutingEventArgs e)
        {
            // Notify all those who wish to know when an action is executed
            LocalEngineServiceContracts engine = e.CallerActionAttached.AttachedCallSession.CallbackEngine;
            if (engine != null)
            {
                try
                {
                    engine.CallerActionExecuting(e.CallerActionAttached);
                }
                catch (Exception exc)
                {
                }
            }
        }

        /// <summary>
        /// Notifies the the engine when callerAction has been processed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void manager_ActionCompleted(object sender, CommonCaller.CallerActionResultEventArgs e)
        {
            LocalEngineServiceContracts engine = e.CallerActionResultAttached.AttachedCallSession.CallbackEngine;
            if (engine != null)
            {
                try
                {
                    engine.CallerActionCompleted(e.CallerActionResultAttached);
                    // Recording data is dropped after each delivered completion, as on a session
                    // drop.
                    e.CallerActionResultAttached.AttachedCallSession.SessionRecording = null;
                }
                catch (Exception exc)
                {
                }
            }
        }

        public string MakeCall(CommonCaller.CallerObjects.DialAction dialAction, LocalEngineServiceContracts callBackEngine)
        {
            // The session bundles the request id, the dial action, the engine to call back and the
            // dial's MaxSessionDuration; the event handlers above find the engine through it.
            CommonCaller.CallerObjects.CallSession callSession = new CommonCaller.CallerObjects.CallSession(dialAction.RequestId, dialAction, callBackEngine, dialAction.MaxSessionDuration);
            // System calls, such as LocalClient's admin alerts, get SetRequestTimeManually set on
            // their session.
            if (dialAction.IsSystemCall)
                callSession.SetRequestTimeManually = true;
            if (dialAction.IsRecordSession)
            {
                string tempFolder = Path.GetTempPath() + "\\eyeShareCaller";
                // A new GUID per session keeps recording file names unique inside the shared temp
                // folder, giving names of the form SESSION_ followed by the GUID and .wav.
                string sessionFilePath = tempFolder + "\\SESSION_" + System.Guid.NewGuid().ToString() + ".wav";
                callSession.SessionRecordPath = sessionFilePath;
            }

            // The action is linked to its session before the session is queued.
            dialAction.AttachedCallSession = callSession;
            manager.EnqueueCallRequest(callSession);
            // Returns "ok" as soon as the request is queued; the dial outcome reaches the engine
            // later through the event handlers.
            return "ok";
        }

        public Guid AddCallerAction(CommonCaller.CallerObjects.CallerAction callerAction)
        {
            // A fresh GUID tags the action and is returned even when queuing fails; a failure
            // status is only logged.
            Guid guid = Guid.NewGuid();
            callerAction.ActionGuid = guid;
            CommonCaller.CallerObjects.ERequestResult eRequestResult = manager.EnqueueAction(callerAction.AttachedCallSession, callerAction);
            if (eRequestResult != CallerObjects.ERequestResult.SUCCESS)
            {
                TextLogger.Append(TextLogger.Level.WARNING, string.Format("[CallerHost] AddCallerAction returned status: {0}, CallerAction {1}", eRequestResult.ToString(), callerAction));
            }
            return guid;
        }

        public Guid AddCallerActions(List<CallerObjects.CallerAction> callerActions)
        {
            // One GUID tags the whole batch and is returned. The status starts as
            // NOT_EXISTING_CHANNELS, but each action overwrites it, and a failed action is only
            // logged, so later actions are still queued; an empty list just returns the GUID.
            Guid guid = Guid.NewGuid();
            CallerObjects.ERequestResult eRequestResult = CallerObjects.ERequestResult.NOT_EXISTING_CHANNELS;
            foreach (CallerObjects.CallerAction callerAction in callerActions)
            {
                callerAction.ActionGuid = guid;
                eRequestResult = manager.EnqueueAction(callerAction.AttachedCallSession, callerAction);
                if (eRequestResult != CallerObjects.ERequestResult.SUCCESS)
                {
                    TextLogger.Append(TextLogger.Level.WARNING, string.Format("[CallerHost] AddCallerActions returned status: {0}, CallerActions List", eRequestResult.ToString()));
                }
            }
            return guid;
        }
    }

    /// <summary>
    /// this is the class that handle all the ModuleService interface methods.
    /// </summary>
    [ServiceBehavior(ConcurrencyMode = ConcurrencyMode.Multiple, AutomaticSessionShutdown = true)]
    [CallbackBehavior(ConcurrencyMode = ConcurrencyMode.Reentrant)]
    public class ModuleHost : EngineServiceContracts
    {
        #region Member Variables

        /// <summary>
        /// Static, so every service instance shares one host and one set of phone lines.
        /// </summary>
        static CallerServiceHost callerHost;

        private static System.Timers.Timer m_TimerAlertAdmin;
        private static LocalClient m_lc;
        /// <summary>
        /// Down alerts left in the current outage; InitTimer and the end of each countdown refill
        /// it from m_MonitorTimes.
        /// </summary>
        private static int m_MonitorCurrentTimes = 0;

        #region Command Line Members

        /// <summary>
        /// Init overwrites all of these from the init dictionary; the initial values only hold
        /// until then.
        /// </summary>
        private static int m_PhoneLines = 2;
        private static List<string> m_AdminUsersList;
        /// <summary>
        /// Milliseconds; Init receives seconds and multiplies by 1000.
        /// </summary>
        private static int m_MonitorTimeOut;
        private static int m_MonitorTimes;
        private static bool m_SendRecoverMessage;
        private static bool m_ShouldMonitor;
        private static string m_DownMessageBase64;
        private static string m_UpMessageBase64;
        #endregion

        /// <summary>
        /// Set when a down alert goes out; the next status check sends the up alert only if this is
        /// set and recovery messages are enabled.
        /// </summary>
        private static bool m_DownMessageSent = false;
        private static bool m_dualChannelRecording = false;
        private Type m_CallManagerType;
        /// <summary>
        /// Added in front of every number MakeCall dials; stays null if the app setting or the
        /// registry value is absent or empty.
        /// </summary>
        private static string prefix;

        #endregion

        #region Constructor
        static ModuleHost()
        {
            string LogRegistryPath = ConfigurationManager.AppSettings["LogRegistryPath"];
            if (!String.IsNullOrEmpty(LogRegistryPath))
            {
                // Registry.GetValue returns the empty-string default when the value name is
                // missing and null when the key is missing; both leave prefix unset.
                string prefixVal = (string)Registry.GetValue(LogRegistryPath, "Prefix", string.Empty);
                if (!String.IsNullOrEmpty(prefixVal))
                    prefix = prefixVal;
            }
        }
        #endregion

        #region MonitorHandling

        private static void InitTimer()
        {
            // The timer and its handler are created once, so repeated Init calls do not attach the
            // handler twice, while the countdown is refilled on every call.
            if (m_TimerAlertAdmin == null)
            {
                m_TimerAlertAdmin = new System.Timers.Timer();
                m_TimerAlertAdmin.Elapsed += new System.Timers.ElapsedEventHandler(m_TimerAlertAdmin_Elapsed);
            }
            m_MonitorCurrentTimes = m_MonitorTimes;
        }

        private static void StartTimer()
        {
            // ResetTimer does nothing the first time, because the timer is only created by
            // InitTimer just before this call.
            ResetTimer();
            m_TimerAlertAdmin.Interval = m_MonitorTimeOut;
            // AutoReset stays at its default true, so the timer fires every interval until the
            // elapsed handler disables it.
            m_TimerAlertAdmin.Start();
        }

        private static void m_TimerAlertAdmin_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
        {
            // After the configured number of down alerts the timer stops and the count resets.
            // With a count of 3, alerts go out on ticks one, two and three.
            // The retry number is worked out after the decrement and before the reset: with a count
            // of 3 the first tick logs 1 of 3, and the last logs 3 of 3.
            int retry = m_MonitorTimes - --m_MonitorCurrentTimes;
            if (m_MonitorCurrentTimes <= 0)
            {
                // Disabling here stops the repeating ticks once the last alert of the outage is
                // due.
                m_TimerAlertAdmin.Enabled = false;
                m_MonitorCurrentTimes = m_MonitorTimes;
            }
            // m_MonitorTimeOut is in milliseconds, hence the division, e.g. 300000 logs 300
            // seconds.
            TextLogger.Append(TextLogger.Level.ERROR, string.Format("[Monitor] Calling Admins to notify down after {0} seconds. retry number {1} of {2}", (m_MonitorTimeOut / 1000), retry, m_MonitorTimes));
            // Marked before dialing so the next CheckStatus can send the recovery alert.
            m_DownMessageSent = true;
            SendAlertAdmin(EAlertType.Down);
        }

        private static void ResetTimer()
        {
            if (m_TimerAlertAdmin != null)
            {
                // Switching Enabled off and on restarts the interval, so each status check pushes
                // the next down alert a full timeout away; it also restarts a timer that stopped
                // after its last alert.
                m_TimerAlertAdmin.Enabled = false;
                m_TimerAlertAdmin.Enabled = true;
            }
        }

        private static void CheckStatusReceived()
        {
            ResetTimer();
            // The up alert goes out at most once per outage: the flag is cleared after this check,
            // so later status checks send nothing until another down alert.
            if (m_SendRecoverMessage && m_DownMessageSent)
            {
                SendAlertAdmin(EAlertType.Up);
            }
            m_DownMessageSent = false;
        }
        #endregion

        /// <summary>
        /// Initialize the modem
        /// </summary>
        private void SetCallerHost()
        {

            // Example of the halving: PhoneLines 4 with dual recording expects 2 call hosts, and
            // an odd count rounds down, so 3 gives 1.
            int callHostNumber = m_PhoneLines;
            if (m_dualChannelRecording) // if true, we record on 2 different channels, 1 dialer per 2 lines
                callHostNumber /= 2;
            try
            {
                // Rebuilds only when there is no host, its call host count differs or the modem
                // type changed, so a repeated Init with the same settings keeps the existing
                // manager and its sessions.
                if (callerHost == null || callerHost.AssignedCallManager.NumberOfCallHosts != callHostNumber || !callerHost.AssignedCallManager.GetType().Equals(m_CallManagerType))
                {
                    // The constructor receives the full PhoneLines count, not the halved one; if
                    // m_CallManagerType is null, CreateInstance throws and the catch below handles
                    // it.
                    callerHost = new CallerServiceHost((CallManager)Activator.CreateInstance(m_CallManagerType), m_PhoneLines, m_dualChannelRecording);
                }
            }
            catch (Exception e)
            {
                // With callerHost null, the next MakeCall or action request calls SetCallerHost
                // again.
                callerHost = null;
                TextLogger.Append(TextLogger.Level.ERROR, "Error create caller host. Make sure you have the corret hardware modem installed as configured in eyeShare. " + e.Message);
            }
        }

        /// <summary>
        /// send out server up/down alert message
        /// </summary>
        /// <param name="type">message up/down</param>
        private static void SendAlertAdmin(EAlertType type)
        {
            eyeShareServiceContracts proxy = null;
            // Each alert builds a new LocalClient and channel factory; m_lc keeps only the latest
            // client.
            m_lc = new LocalClient();
            // The InstanceContext makes this LocalClient the receiver of duplex callbacks, which
            // is how dial results reach its AcceptResult.
            InstanceContext context = new InstanceContext(m_lc);
            EndpointAddress endpoint = new EndpointAddress("net.tcp://localhost:11003");
            // The binding comes from the named client endpoint configuration, while the address is
            // given in code.
            DuplexChannelFactory<eyeShareServiceContracts> f = new DuplexChannelFactory<eyeShareServiceContracts>(context, "clientConf", endpoint);
            try
            {
                proxy = f.CreateChannel();
            }
            catch (Exception ex)
            {
                TextLogger.Append(TextLogger.Level.ERROR, string.Format("[Monitor] Could not create local client {0}", ex.Message));
            }
            TextLogger.Append(TextLogger.Level.ERROR, string.Format("[Monitor] Fake Engine is up, Call Admins"));
            // StartCalling takes the up message first, then the down one. Both are decoded from
            // base64 only here, so a missing or malformed init value throws at alert time, not in
            // Init.
            m_lc.StartCalling(proxy, m_AdminUsersList, System.Convert.FromBase64String(m_UpMessageBase64), System.Convert.FromBase64String(m_DownMessageBase64), type);
        }

        #region ModuleService Methods

        /// <summary>
        /// initialize caller service from the init data
        /// </summary>
        /// <param name="initData"></param>
        /// <returns></returns>
        public SerializableDictionary Init(InitData initData)
        {
            // Only ModuleNumber is echoed back in the returned dictionary.
            Dictionary<string, string> dic = new Dictionary<string, string>();
            // all Admin MSISDNs
            string adminUsersListVal = initData.GetDictionary()["AdminUsersList"];
            // Numbers come from entries like Phone:123#, so "Phone:123#Phone:#" yields only 123;
            // an entry with any non-digit before the # does not match at all and is skipped, not
            // truncated.
            Regex rx = new Regex(@"Phone:[0-9]*#");
            // The list is replaced on every Init, so earlier admins are dropped.
            m_AdminUsersList = new List<string>();
            foreach (Match match in rx.Matches(adminUsersListVal))
            {
                string tmpAdmin = match.Value;
                // The pattern also matches "Phone:#" with no digits, which the length check leaves
                // out.
                if (tmpAdmin.Length > "Phone:#".Length)
                {
                    m_AdminUsersList.Add(tmpAdmin.Replace("Phone:", "").Replace("#", ""));
                }
            }

            string monitorEnabledStr = initData.GetDictionary()["ModuleMonitorGAAS"];
            int monitorEnabled;
            if (!int.TryParse(monitorEnabledStr, out monitorEnabled))
            {
                // An unparsable value falls back to 1, which leaves monitoring off; only the value
                // 2 turns it on.
                monitorEnabled = 1;
            }
            m_ShouldMonitor = monitorEnabled == 2 ? true : false;

            // the server timeout for responce in seconds
            string monitorTimeOutStr = initData.GetDictionary()["GAASMonitorTimeout"];
            int monitorTimeOut;
            if (!int.TryParse(monitorTimeOutStr, out monitorTimeOut))
            {
                // The default timeout is 300 seconds; for example 60 is stored as 60000 ms.
                monitorTimeOut = 300;
            }
            m_MonitorTimeOut = monitorTimeOut * 1000;

            //number of times to alert admin if gaas is down
            string monitorTimesStr = initData.GetDictionary()["GAASMonitorTimes"];
            int monitorTimes;
            if (!int.TryParse(monitorTimesStr, out monitorTimes))
            {
                monitorTimes = 1;
            }
            // A count of 0 or less still sends one alert per outage: with 0, the first tick drops
            // the countdown to -1, which is not above zero, so the timer stops.
            m_MonitorTimes = monitorTimes;

            string sendRecoverMessageStr = initData.GetDictionary()["GAASMonitorSuccess"];
            int sendRecoverMessage;
            if (!int.TryParse(sendRecoverMessageStr, out sendRecoverMessage))
            {
                // Recovery alerts default to on; any parsed value other than 1 turns them off.
                sendRecoverMessage = 1;
            }
            m_SendRecoverMessage = sendRecoverMessage == 1 ? true : false;

            // server alert messages send on phone up/down
            m_UpMessageBase64 = initData.GetDictionary()["eyeShareServerAlertUpMessageBinary"];
            // Kept as base64 text and decoded only by SendAlertAdmin.
            m_DownMessageBase64 = initData.GetDictionary()["eyeShareServerAlertDownMessageBinary"];


            dic.Add("ModuleNumber", initData.GetDictionary()["ModuleNumber"]);

            string phoneLinesStr = initData.GetDictionary()["PhoneLines"];
            int phoneLines;
            if (!int.TryParse(phoneLinesStr, out phoneLines))
            {
                // An unparsable line count falls back to 1, not to the field's initial 2.
                phoneLines = 1;
            }
            m_PhoneLines = phoneLines;

            string dualRecStr = initData.GetDictionary()["DualRecording"];
            bool dualRec = false;
            // bool.TryParse accepts only true or false text, ignoring case, so a value such as 1
            // means no dual recording.
            if (!bool.TryParse(dualRecStr, out dualRec))
            {
                dualRec = false;
            }
            // ModemType 0 and any unknown value select the call manager type compiled into this
            // assembly; 1 loads another manager type by name from a DLL in this assembly's
            // directory.
            switch (initData.GetDictionary()["ModemType"])
            {
                case "0": // Dialogic
                    m_CallManagerType = typeof(DialogicCaller.DialogicCallManager);
                    break;
                case "1": // Dialogic NSC
                    try
                    {
                        // Assembly.GetType returns null if the type name is not in the DLL, and a
                        // load failure leaves m_CallManagerType as it was; a null type makes
                        // SetCallerHost fail to create the manager and log the error.
                        m_CallManagerType = Assembly.LoadFile(Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "DialogicNSCCaller.dll")).GetType("DialogicNSC.DialogicNSCCallManager");
                    }
                    catch
                    {
                        TextLogger.Append(TextLogger.Level.ERROR, "Could not load code for Dialogic NSC modem configuration. Are you sure you selected the correct modem in eyeShare configuration?");
                    }
                    break;
                default: // set it Dialogic by deault
                    m_CallManagerType = typeof(DialogicCaller.DialogicCallManager);
                    break;
            }
            // set dual recording indication
            m_dualChannelRecording = dualRec;

            SetCallerHost();

            // The first down alert is due one timeout after Init unless a status check arrives
            // first.
            if (m_ShouldMonitor)
            {
                InitTimer();
                StartTimer();
            }
            TextLogger.Append(TextLogger.Level.DEBUG, string.Format("[Module] Init Module Completed. MonitorEnabled: {0}, MonitorTimeOut: {1}, MonitorTimes: {2}, SendRecoverMessage: {3}, PhoneLines: {4}, DualChannelRecording: {5}", m_ShouldMonitor.ToString(), m_MonitorTimeOut, m_MonitorTimes, m_SendRecoverMessage.ToString(), m_PhoneLines, m_dualChannelRecording));

            return new SerializableDictionary(dic);
        }

        /// <summary>
        /// report the module status and reset the monitor timer
        /// </summary>
        /// <returns>status</returns>
        public string CheckStatus()
        {
            // Every call counts as a heartbeat: it resets the down-alert timer and may send the up
            // alert before the status is built.
            CheckStatusReceived();
            if (callerHost != null)
            {
                int requests = callerHost.AssignedCallManager.NumberOfRequests;
                // Reply format is "Status:0:" plus the manager's NumberOfRequests, e.g.
                // "Status:0:3"; without a host a fixed text is returned instead.
                return "Status:0:" + requests.ToString();
            }
            return "ok no info";
        }

        /// <summary>
        /// The caller takes its work through the caller contract; it has no module action.
        /// </summary>
        public string DoAction(SerializableDictionary parameters)
        {
            return "error not supported";
        }

        #endregion //ModuleService Methods

        private void UpdateCallbackEngine()
        {
            // Stores the current caller's duplex callback channel as the host's Engine; it needs
            // the OperationContext of an ongoing service call.
            if (callerHost != null)
                callerHost.Engine = OperationContext.Current.GetCallbackChannel<LocalEngineServiceContracts>();
        }

        private void ModuleHost_Closing(object sender, EventArgs e)
        { }

        private void ModuleHost_Closed(object sender, EventArgs e)
        { }

        private void ModuleHost_Faulted(object sender, EventArgs e)
        { }

        #region eyeShareServiceContracts Methods
        /// <summary>
        /// make a call to the caller action
        /// </summary>
        /// <param name="dialAction"></param>
        /// <returns></returns>
        public string MakeCall(CallerObjects.DialAction dialAction)
        {
            // Each contract method builds the host on demand when Init never ran or host creation
            // failed before.
            if (callerHost == null)
            {
                SetCallerHost();
            }

            UpdateCallbackEngine();

            // The prefix goes in front of the number before queuing, e.g. prefix 9 and number 123
            // dial 9123.
            if (!string.IsNullOrEmpty(prefix))
                dialAction.PhoneNumber = prefix + dialAction.PhoneNumber;

            // The session's callback engine is the current caller's channel, so events for this
            // call go back to the client that requested it.
            return callerHost.MakeCall(dialAction, OperationContext.Current.GetCallbackChannel<LocalEngineServiceContracts>());
        }


        /// <summary>
        /// Add the action to the dialed call action
        /// </summary>
        /// <param name="callerAction"></param>
        /// <returns></returns>
        public Guid AddCallerAction(CallerObjects.CallerAction callerAction)
        {
            if (callerHost == null)
            {
                SetCallerHost();
            }

            UpdateCallbackEngine();
            return callerHost.AddCallerAction(callerAction);
        }

        /// <summary>
        /// add all the actions to the dialed call action
        /// </summary>
        /// <param name="callerActions"></param>
        /// <returns></returns>
        public Guid AddCallerActions(List<CallerObjects.CallerAction> callerActions)
        {
            if (callerHost == null)
            {
                SetCallerHost();
            }

            UpdateCallbackEngine();
            return callerHost.AddCallerActions(callerActions);
        }

        /// <summary>
        /// close callersessions
        /// </summary>
        /// <param name="workflowId"></param>
        /// <returns></returns>
        public string TerminateCallsByWorkflowId(int workflowId)
        {
            if (callerHost == null)
            {
                SetCallerHost();
            }

            UpdateCallbackEngine();
            string ret = "0 removed";
            AbstractCaller.CallManager cm = callerHost.AssignedCallManager;
            if (cm != null)
            {
                // The conditional operator binds after &&, so the test reads (not aborted and
                // RequestId set) ? WorkflowId matches : false; sessions with a null RequestId
                // never match.
                List<CallerObjects.CallSession> removedSessions = cm.TerminateCallSessionsByCriteria(cs => !cs.IsAborted && cs.RequestId != null ? cs.RequestId.WorkflowId == workflowId : false);
                // Returns a count such as "2 removed"; "error" is returned only when the host has
                // no call manager.
                ret = removedSessions.Count + " removed";
            }
            else
            {
                ret = "error";
            }
            return ret;
        }

        public string TerminateCallsByWorkflowIds(List<int> workflowIdList)
        {
            if (callerHost == null)
            {
                SetCallerHost();
            }

            UpdateCallbackEngine();
            string sReturn = string.Empty;
            foreach (var workflowId in workflowIdList)
            {
                // Builds one bracketed pair per id, e.g. ids 5 and 7 give "[5,1 removed][7,0
                // removed]"; an empty list returns an empty string.
                sReturn += string.Format("[{0},{1}]", workflowId,TerminateCallsByWorkflowId(workflowId));
            }
            return sReturn;
        }
        #endregion //eyeShareServiceContracts Methods
    }
}
