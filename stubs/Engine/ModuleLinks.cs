// Stand-in for the engine server (not part of the product): its links to the modules. It opens each
// enabled module of the modules table through 048 ModuleProxy, Inits it with the module's settings,
// checks its status, hands it outgoing messages with DoAction, and records in the database what the
// modules (and the alert tools) send back.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data;
using System.Net.Sockets;
using System.Reflection;
using System.Runtime.Remoting;
using System.Runtime.Serialization;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Text;
using System.Threading;
using CommonCaller.CallerObjects;
using CommonCaller.ServiceContracts.Engine;
using ModuleComm.Commons.DataContracts;
using ModuleProxy;
using ModuleProxy.CallbackInterfaces;

namespace EngineStandIn
{
    public class ModuleStatus
    {
        public bool Up;
        public int State = -1;
        public int Waiting;
    }

    [CallbackBehavior(ConcurrencyMode = ConcurrencyMode.Multiple, UseSynchronizationContext = false)]
    public partial class ModuleLinks : EngineCallback, IEngineCallerContract
    {
        const int CallerType = 3, ImType = 4;

        class Link
        {
            public int Number;
            public int Type;
            public ModuleServiceProxy Proxy;
            public ModuleStatus Status = new ModuleStatus();
        }

        readonly Dictionary<int, Link> links = new Dictionary<int, Link>();
        readonly object checking = new object();
        Timer timer;

        public void Start()
        {
            int seconds = int.Parse(ConfigurationManager.AppSettings["ModuleCheckInterval"] ?? "30");
            timer = new Timer(delegate { Tick(); }, null, 0, seconds * 1000);
        }

        void Tick()
        {
            if (!Monitor.TryEnter(checking))
                return;
            try
            {
                LoadAll();
                foreach (Link link in Current())
                {
                    // one module's failure leaves the others checked
                    try
                    {
                        Check(link);
                    }
                    catch (Exception e)
                    {
                        link.Status.Up = false;
                        Console.WriteLine("module " + link.Number + ": " + e.Message);
                    }
                }
            }
            catch (Exception e)
            {
                Console.WriteLine("modules: " + e.Message);
            }
            finally
            {
                Monitor.Exit(checking);
            }
        }

        List<Link> Current()
        {
            lock (links)
                return new List<Link>(links.Values);
        }

        public void LoadAll()
        {
            List<int> enabled = new List<int>();
            foreach (DataRow row in Db.Query("SELECT mnumber FROM modules WHERE enabled = 1 AND deleted = 0").Rows)
                enabled.Add(Db.Int(row[0]));
            foreach (Link link in Current())
                if (!enabled.Contains(link.Number))
                    Drop(link.Number);
            foreach (int number in enabled)
            {
                Link link;
                lock (links)
                    links.TryGetValue(number, out link);
                if (link == null || !link.Status.Up)
                    Load(number);
            }
        }

        public void Drop(int number)
        {
            Link link;
            lock (links)
            {
                if (!links.TryGetValue(number, out link))
                    return;
                links.Remove(number);
            }
            // in the background: Mono 6.8 takes a minute to close a duplex session
            if (link.Proxy != null)
                ThreadPool.QueueUserWorkItem(delegate { link.Proxy.Close(); });
        }

        /// <summary>
        /// (re)opens one module and Inits it with its settings; false when it has no row
        /// </summary>
        public bool Load(int number)
        {
            DataTable rows = Db.Query("SELECT * FROM modules WHERE mnumber = @p0", number);
            if (rows.Rows.Count == 0)
                return false;
            Drop(number);
            DataRow module = rows.Rows[0];
            if (Db.Int(module["enabled"]) != 1 || Db.Int(module["deleted"]) != 0)
                return true;
            Link link = new Link { Number = number, Type = Db.Int(module["mtype"]) };
            DataTable host = Db.Query("SELECT IPAddress, hname FROM hosts WHERE hnumber = @p0", Db.Int(module["mip"]));
            string address = host.Rows.Count == 0 ? "" : host.Rows[0][0].ToString();
            if (address == "" && host.Rows.Count > 0)
                address = host.Rows[0][1].ToString();
            link.Proxy = link.Type == CallerType
                ? ModuleProxy.ModuleProxy.GetModuleService(address, module["mport"].ToString(), "", (EngineCallback)this, CallerType)
                : ModuleProxy.ModuleProxy.GetModuleService(address, module["mport"].ToString(), "", (EngineCallback)this);
            lock (links)
                links[number] = link;
            if (link.Proxy == null)
            {
                Console.WriteLine("module " + number + " at " + address + ":" + module["mport"] + " does not answer");
                return true;
            }
            try
            {
                InitData initData = new InitData();
                initData.SetDictionary(Settings(module));
                link.Proxy.Init(initData);
                Check(link);
            }
            catch (Exception e)
            {
                link.Status.Up = false;
                Console.WriteLine("module " + number + " at " + address + ":" + module["mport"] + ": " + e.Message);
            }
            return true;
        }

        /// <summary>
        /// 044's decoding without building its class, a WinForms control that needs a display (the engine runs
        /// without one): 044's Decor with the values its fields start with
        /// </summary>
        internal static string Deco(string text)
        {
            Type encr = typeof(EyeShare_Encr.EyeShare_Encr);
            object unbuilt = FormatterServices.GetUninitializedObject(encr);
            GC.SuppressFinalize(unbuilt);
            return (string)encr.GetMethod("Decor", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(unbuilt, new object[] { text, "<pass-phrase>", "<salt-value>", "SHA1", 2, "@1B2c3D4e5F6g7H8", 256 });
        }

        /// <summary>
        /// the module's row under its column names and under the names the modules read
        /// </summary>
        static Dictionary<string, string> Settings(DataRow module)
        {
            Dictionary<string, string> settings = new Dictionary<string, string>();
            foreach (DataColumn column in module.Table.Columns)
                settings[column.ColumnName] = module[column].ToString();
            string password = module["poppass"].ToString();
            try
            {
                password = Deco(password);
            }
            catch (Exception)
            {
            }
            settings["ModuleNumber"] = module["mnumber"].ToString();
            settings["ModulePOP3"] = module["popserver"].ToString();
            settings["ModulePOP3User"] = module["popuser"].ToString();
            settings["ModulePOP3Pass"] = password;
            settings["ModuleSMTP"] = module["smtpserver"].ToString();
            settings["ModuleSMTPOut"] = module["smtpout"].ToString();
            settings["ModuleSMSComm"] = module["smscom"].ToString();
            settings["ModuleNotActive"] = module["notactive"].ToString();
            settings["ModemType"] = module["smscom"].ToString();
            settings["DualRecording"] = module["voicetypes"].ToString();
            foreach (string key in ConfigurationManager.AppSettings.AllKeys)
                if (key.StartsWith("Module:", StringComparison.Ordinal))
                    settings[key.Substring(7)] = ConfigurationManager.AppSettings[key];
            StringBuilder admins = new StringBuilder();
            foreach (DataRow admin in Db.Query("SELECT email, Pnumber2, Pnumber1 FROM accounts WHERE role = 1 AND deleted = 0").Rows)
                admins.Append("Email:" + admin[0] + "#$#Cell:" + admin[1] + "#$#Phone:" + admin[2] + "#$#");
            settings["AdminUsersList"] = admins.ToString();
            TypeSettings(module, settings);
            return settings;
        }

        /// <summary>
        /// "Status:&lt;state&gt;:&lt;messages waiting&gt;" is up; anything else (048 gives "error ...") is down
        /// </summary>
        static void Check(Link link)
        {
            if (link.Proxy == null)
                return;
            string[] status = (Gone(link) ? "gone" : link.Proxy.CheckStatus()).Split(':');
            int state, waiting;
            link.Status.Up = status.Length >= 2 && status[0] == "Status" && int.TryParse(status[1], out state);
            link.Status.State = link.Status.Up && int.TryParse(status[1], out state) ? state : -1;
            link.Status.Waiting = status.Length >= 3 && int.TryParse(status[2], out waiting) ? waiting : 0;
        }

        /// <summary>
        /// whether the module closed its end of the link (it stopped, or stopped and started again): Mono's channel
        /// stays open then, and a call on it waits out the binding's minute; the socket under it (048's channel, under
        /// Mono's proxy, its session channel's TcpClient) reads as closed at once
        /// </summary>
        static bool Gone(Link link)
        {
            object channel = RemotingServices.GetRealProxy(Field(link.Proxy, "_moduleService"));
            while (!(channel is IDuplexSessionChannel))
                channel = Field(channel, "channel");
            Socket socket = ((TcpClient)Field(channel, "client")).Client;
            return socket.Poll(0, SelectMode.SelectRead) && socket.Available == 0;
        }

        static object Field(object owner, string name)
        {
            FieldInfo field = null;
            for (Type type = owner.GetType(); field == null; type = type.BaseType)
                field = type.GetField(name, BindingFlags.NonPublic | BindingFlags.Instance);
            return field.GetValue(owner);
        }

        public ModuleStatus Status(int number)
        {
            Link link;
            lock (links)
                links.TryGetValue(number, out link);
            return link == null ? new ModuleStatus() : link.Status;
        }

        /// <summary>
        /// to the first module of the type the console names: its channel (e-mail 1, SMS 2, phone call 3, IM 4), or
        /// the dashboard's e-mail, SMS, phone-call and IM codes; false when no such module is up
        /// </summary>
        public bool Send(int commType, SerializableDictionary message)
        {
            return SendToType(commType == 999991 ? 1 : commType == 999992 ? 2 : commType == 999993 ? CallerType : commType == 999994 ? ImType : commType, message);
        }

        /// <summary>
        /// a module started since the last check is linked at once (the modules rows again) and tried then
        /// </summary>
        public bool SendToType(int type, SerializableDictionary message)
        {
            if (SendToUp(type, message))
                return true;
            lock (checking)
                LoadAll();
            if (SendToUp(type, message))
                return true;
            Record("out", 0, message);
            return false;
        }

        bool SendToUp(int type, SerializableDictionary message)
        {
            foreach (Link link in Current())
                if (link.Type == type && link.Status.Up)
                {
                    Send(link, message);
                    return link.Status.Up;
                }
            return false;
        }

        void Send(Link link, SerializableDictionary message)
        {
            message["ModuleNumber"] = link.Number.ToString();
            Record("out", link.Number, message);
            try
            {
                if (Gone(link))
                    throw new CommunicationException("the module closed its link");
                link.Proxy.DoAction(message);
            }
            catch (Exception e)
            {
                link.Status.Up = false;
                Console.WriteLine("module " + link.Number + ": " + e.Message);
            }
        }

        public void Received(SerializableDictionary message)
        {
            string number;
            message.TryGetValue("ModuleNumber", out number);
            Record("in", Db.Int(number), message);
            EngineServer.Answered(message);
        }

        static void Record(string direction, int module, Dictionary<string, string> message)
        {
            StringBuilder all = new StringBuilder();
            foreach (KeyValuePair<string, string> pair in message)
                all.Append(pair.Key).Append('=').Append(pair.Value).Append('\n');
            Db.Execute("INSERT INTO engine_messages (Direction, ModuleNumber, ReplayMode, MsgFrom, MsgTo, Subject, Body, Params, Received) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)",
                direction, module, Value(message, "ReplayMode"), Value(message, "From"), Value(message, "To"), Value(message, "Subject"), Value(message, "Body"), all.ToString(), DateTime.Now);
        }

        static string Value(Dictionary<string, string> message, string key)
        {
            string value;
            return message.TryGetValue(key, out value) ? value : "";
        }

        #region what the modules call back

        public string DoActionCallback(SerializableDictionary parameters)
        {
            Received(parameters);
            return "ok";
        }

        void CallerReport(string what, object item)
        {
            SerializableDictionary report = new SerializableDictionary();
            report["ReplayMode"] = what;
            report["Subject"] = item == null ? "" : item.GetType().Name;
            lock (links)
                foreach (Link link in links.Values)
                    if (link.Type == CallerType)
                        report["ModuleNumber"] = link.Number.ToString();
            Received(report);
        }

        public void CallerActionCompleted(CallerActionResult callerActionResult) { CallerReport("CallerActionCompleted", callerActionResult); }
        public void CallerActionExecuting(CallerAction callerActionExecuting) { CallerReport("CallerActionExecuting", callerActionExecuting); }
        public void CallerActionTimedout(CallerActionResult callerActionResult) { CallerReport("CallerActionTimedout", callerActionResult); }
        public void CallerSessionDropped(CallSession session) { CallerReport("CallerSessionDropped", session); }

        #endregion
    }
}
