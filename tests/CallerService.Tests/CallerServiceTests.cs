using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Threading;
using CallerService;
using CommonCaller.CallerObjects;
using CommonCaller.ServiceContracts.Caller;
using CommonCaller.ServiceContracts.Engine;
using ModuleComm.Commons.DataContracts;
using ModuleProxy.CallbackInterfaces;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace CallerService.Tests
{
    /// <summary>
    /// The engine's side of the caller module: its callback records what the caller reports.
    /// </summary>
    [CallbackBehavior(ConcurrencyMode = ConcurrencyMode.Multiple, UseSynchronizationContext = false)]
    public class Engine : EngineCallback, IEngineCallerContract
    {
        public readonly List<string> Events = new List<string>();
        public readonly List<CallerActionResult> Results = new List<CallerActionResult>();
        public ICallerModuleService Caller;

        public Engine()
        {
            Caller = ModuleProxy.ModuleProxy.GetModuleService("127.0.0.1", "11003", "", this, 1).GetAsCallerModule();
        }

        void Add(string e, CallerActionResult r = null)
        {
            lock (Events) { Events.Add(e); if (r != null) Results.Add(r); }
        }

        public void CallerActionCompleted(CallerActionResult r) { Add("completed " + r.GetType().Name, r); }
        public void CallerActionExecuting(CallerAction a) { Add("executing " + a.GetType().Name); }
        public void CallerActionTimedout(CallerActionResult r) { Add("timedout " + r.GetType().Name, r); }
        public void CallerSessionDropped(CallSession s) { Add("dropped " + s.RequestId.RequestId); }
        public string DoActionCallback(SerializableDictionary parameters) { return string.Empty; }

        public T WaitFor<T>(Func<T, bool> match = null, int seconds = 10) where T : CallerActionResult
        {
            for (DateTime end = DateTime.Now.AddSeconds(seconds); DateTime.Now < end; Thread.Sleep(50))
                lock (Events)
                {
                    var r = Results.OfType<T>().FirstOrDefault(x => match == null || match(x));
                    if (r != null) return r;
                }
            throw new TimeoutException(typeof(T).Name + " not reported; events: " + string.Join(", ", Events));
        }

        public string[] Snapshot() { lock (Events) return Events.ToArray(); }
    }

    public class CallerServiceTests
    {
        static readonly string Prompt = Path.Combine(Path.GetTempPath(), "caller-test-prompt.wav");

        static CallerServiceTests()
        {
            // Half a second of 8 kHz 16-bit mono silence.
            using (var w = new BinaryWriter(File.Create(Prompt)))
            {
                w.Write("RIFF".ToCharArray()); w.Write(36 + 8000); w.Write("WAVE".ToCharArray());
                w.Write("fmt ".ToCharArray()); w.Write(16); w.Write((short)1); w.Write((short)1);
                w.Write(8000); w.Write(16000); w.Write((short)2); w.Write((short)16);
                w.Write("data".ToCharArray()); w.Write(8000); w.Write(new byte[8000]);
            }
            TestProgram.Main();
        }

        static Dictionary<string, string> Settings(string admins = "", string monitor = "1", string modem = "0")
        {
            return new Dictionary<string, string>
            {
                { "AdminUsersList", admins }, { "ModuleMonitorGAAS", monitor }, { "GAASMonitorTimeout", "1" },
                { "GAASMonitorTimes", "1" }, { "GAASMonitorSuccess", "0" },
                { "eyeShareServerAlertUpMessageBinary", Convert.ToBase64String(File.ReadAllBytes(Prompt)) },
                { "eyeShareServerAlertDownMessageBinary", Convert.ToBase64String(File.ReadAllBytes(Prompt)) },
                { "ModuleNumber", "7" }, { "PhoneLines", "1" }, { "DualRecording", "false" }, { "ModemType", modem },
            };
        }

        static Engine InitEngine(string modem = "0")
        {
            var engine = new Engine();
            var init = new InitData();
            init.SetDictionary(Settings(modem: modem));
            Assert.Equal("7", engine.Caller.Init(init)["ModuleNumber"]);
            return engine;
        }

        static DialAction Dial(string number, int requestId, int workflowId)
        {
            return new DialAction(number, false, new RequestIdObject { RequestId = requestId, WorkflowId = workflowId }, TimeSpan.FromSeconds(10), TimeSpan.FromMinutes(1));
        }

        static Func<T, bool> Of<T>(int requestId) where T : CallerActionResult
        {
            return r => r.AttachedCallSession.RequestId.RequestId == requestId;
        }

        [Fact]
        public void CallConnectsPlaysCollectsTwoDigitsAndHangsUp()
        {
            var engine = InitEngine();
            Assert.Equal("Status:0:0", engine.Caller.CheckStatus());

            Assert.Equal("ok", engine.Caller.MakeCall(Dial("5550100", 1, 11)));
            var dialed = engine.WaitFor(Of<DialActionResult>(1));
            Assert.Equal(EDialActionResult.Connected, dialed.DialActionStatus);
            var session = dialed.AttachedCallSession;
            engine.Caller.AddCallerActions(new List<CallerAction>
            {
                new PlayAudioAction(session, Prompt, false, true, TimeSpan.FromSeconds(10)),
                new GetDTMFAction(session, "0123456789", GetDTMFAction.ETerminationType.NumberOfDigits, 2, "", false, TimeSpan.FromSeconds(10)),
                new SendDTMFAction(session, "34", TimeSpan.FromSeconds(10)),
                new RecordVoiceAction(session, "#", 1, TimeSpan.FromSeconds(10)),
                new DisconnectAction(session, TimeSpan.FromSeconds(10)),
            });

            Assert.Equal("12", engine.WaitFor(Of<GetDTMFActionResult>(1)).CollectedDigits);
            // One second of 8 kHz mu-law after the header.
            Assert.Equal(8000 + 46, Convert.FromBase64String(engine.WaitFor(Of<RecordVoiceActionResult>(1)).FileBytesBase64).Length);
            var hungUp = engine.WaitFor(Of<DisconnectActionResult>(1));
            Assert.Equal(ECallStatus.Finished, hungUp.AttachedCallSession.CallStatus);
            Assert.Equal(new[]
            {
                "executing DialAction", "completed DialActionResult",
                "executing PlayAudioAction", "completed PlayAudioActionResult",
                "executing GetDTMFAction", "completed GetDTMFActionResult",
                "executing SendDTMFAction", "completed SendDTMFActionResult",
                "executing RecordVoiceAction", "completed RecordVoiceActionResult",
                "executing DisconnectAction", "completed DisconnectActionResult",
            }, engine.Snapshot());
        }

        [Fact]
        public void PromptThatCannotBePlayedEndsWithoutWaitingForTheTimeout()
        {
            var engine = InitEngine();
            engine.Caller.MakeCall(Dial("5550100", 81, 19));
            var session = engine.WaitFor(Of<DialActionResult>(81)).AttachedCallSession;
            engine.Caller.AddCallerActions(new List<CallerAction>
            {
                new PlayAudioAction(session, Prompt + ".missing", false, true, TimeSpan.FromSeconds(10)),
                new DisconnectAction(session, TimeSpan.FromSeconds(10)),
            });
            engine.WaitFor(Of<DisconnectActionResult>(81), 5);
            Assert.Contains("completed PlayAudioActionResult", engine.Snapshot());
            // Ends this engine's session, as the service holds only a few at a time.
            ((ICommunicationObject)engine.Caller).Abort();
        }

        [Fact]
        public void SecondCallWaitsForTheBusyLine()
        {
            var engine = InitEngine();
            engine.Caller.MakeCall(Dial("5550100", 21, 12));
            var first = engine.WaitFor(Of<DialActionResult>(21)).AttachedCallSession;
            engine.Caller.MakeCall(Dial("5550101", 22, 12));
            Thread.Sleep(1000);
            Assert.Equal("Status:0:2", engine.Caller.CheckStatus());
            Assert.DoesNotContain(engine.Results, r => r.AttachedCallSession.RequestId.RequestId == 22);

            engine.Caller.AddCallerAction(new DisconnectAction(first, TimeSpan.FromSeconds(10)));
            Assert.Equal(EDialActionResult.Connected, engine.WaitFor(Of<DialActionResult>(22)).DialActionStatus);
            engine.Caller.AddCallerAction(new DisconnectAction(engine.WaitFor(Of<DialActionResult>(22)).AttachedCallSession, TimeSpan.FromSeconds(10)));
            engine.WaitFor(Of<DisconnectActionResult>(22));
        }

        [Fact]
        public void CancellingAWorkflowEndsItsCallsOnly()
        {
            var engine = InitEngine();
            engine.Caller.MakeCall(Dial("5550100", 31, 13));
            engine.WaitFor(Of<DialActionResult>(31));
            Assert.Equal("[14,0 removed][13,1 removed]", engine.Caller.TerminateCallsByWorkflowIds(new List<int> { 14, 13 }));
            Assert.Equal("0 removed", engine.Caller.TerminateCallsByWorkflowId(13));
            Assert.Contains("dropped 31", engine.Snapshot());
            Thread.Sleep(500);
            Assert.Equal("Status:0:0", engine.Caller.CheckStatus());
        }

        [Fact]
        public void NscModemCallConnectsPlaysCollectsDigitsAndHangsUp()
        {
            var engine = InitEngine("1");
            Assert.Equal("DialogicNSCCallManager", CallerServiceHost.manager.GetType().Name);
            engine.Caller.MakeCall(Dial("5550100", 61, 17));
            var session = engine.WaitFor(Of<DialActionResult>(61)).AttachedCallSession;
            engine.Caller.AddCallerActions(new List<CallerAction>
            {
                new PlayAudioAction(session, Prompt, false, true, TimeSpan.FromSeconds(10)),
                new GetDTMFAction(session, "0123456789", GetDTMFAction.ETerminationType.NumberOfDigits, 2, "", false, TimeSpan.FromSeconds(10)),
                new DisconnectAction(session, TimeSpan.FromSeconds(10)),
            });
            Assert.Equal("12", engine.WaitFor(Of<GetDTMFActionResult>(61)).CollectedDigits);
            Assert.Equal(ECallStatus.Finished, engine.WaitFor(Of<DisconnectActionResult>(61)).AttachedCallSession.CallStatus);
            Assert.Contains("completed PlayAudioActionResult", engine.Snapshot());
        }

        [Fact]
        public void NscSecondCallDialsOnceTheFirstHangsUp()
        {
            // The NSC line reports the hang-up on the thread that runs the actions, which then
            // starts the waiting call.
            var engine = InitEngine("1");
            engine.Caller.MakeCall(Dial("5550100", 91, 21));
            var first = engine.WaitFor(Of<DialActionResult>(91)).AttachedCallSession;
            engine.Caller.MakeCall(Dial("5550101", 92, 21));
            engine.Caller.AddCallerAction(new DisconnectAction(first, TimeSpan.FromSeconds(10)));
            var second = engine.WaitFor(Of<DialActionResult>(92)).AttachedCallSession;
            engine.Caller.AddCallerAction(new DisconnectAction(second, TimeSpan.FromSeconds(10)));
            engine.WaitFor(Of<DisconnectActionResult>(92));
            ((ICommunicationObject)engine.Caller).Abort();
        }

        [Fact]
        public void BusyNumberIsReported()
        {
            var engine = InitEngine();
            engine.Caller.MakeCall(Dial("5550199", 41, 15));
            var dialed = engine.WaitFor(Of<DialActionResult>(41));
            Assert.Equal(EDialActionResult.Busy, dialed.DialActionStatus);
            Assert.Equal("Busy", dialed.Remark);
        }

        [Fact]
        public void ReportsGoToTheEngineThatMadeTheCall()
        {
            var engine = InitEngine();
            var other = new Engine();
            engine.Caller.MakeCall(Dial("5550100", 51, 16));
            var session = engine.WaitFor(Of<DialActionResult>(51)).AttachedCallSession;
            engine.Caller.AddCallerActions(new List<CallerAction>
            {
                new PlayAudioAction(session, Prompt, false, true, TimeSpan.FromSeconds(10)),
                new DisconnectAction(session, TimeSpan.FromSeconds(10)),
            });
            Assert.Equal("0 removed", other.Caller.TerminateCallsByWorkflowId(99));
            engine.WaitFor(Of<DisconnectActionResult>(51));
            Assert.Empty(other.Snapshot());
        }

        [Fact]
        public void EngineDownAlertPhonesEachAdminWithANumber()
        {
            var engine = InitEngine();
            var init = new InitData();
            init.SetDictionary(Settings("Phone:#Phone:5550102#", "2"));
            engine.Caller.Init(init);
            for (int i = 0; i < 50 && CallerServiceHost.manager.NumberOfRequests == 0; i++) Thread.Sleep(100);
            Thread.Sleep(500);
            Assert.Equal(1, CallerServiceHost.manager.NumberOfRequests);
            init.SetDictionary(Settings());
            engine.Caller.Init(init);
            Assert.Equal("1 removed", engine.Caller.TerminateCallsByWorkflowId(0));
        }

        [Fact]
        public void NscSpeechRecognitionReportsTheWordsHeard()
        {
            var engine = InitEngine("1");
            engine.Caller.MakeCall(Dial("5550100", 71, 18));
            var session = engine.WaitFor(Of<DialActionResult>(71)).AttachedCallSession;
            engine.Caller.AddCallerActions(new List<CallerAction>
            {
                new RecognizeSpeechAction(session, new RecognitionParameters(200, 0, 0, 0, 0, 0), TimeSpan.FromSeconds(10)),
                new DisconnectAction(session, TimeSpan.FromSeconds(10)),
            });
            Assert.Equal("yes", engine.WaitFor(Of<RecognizeSpeechActionResult>(71)).RecognitionResult);
            engine.WaitFor(Of<DisconnectActionResult>(71));
        }
    }
}
