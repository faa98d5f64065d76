namespace DialogicCaller
{
    using AbstractCaller;

    using DIVASDKLib;

    public class DialogicCallManager : CallManager
    {
        public DialogicCallManager()
            : base()
        {
        }


        private DivaSystem SysObj;

        /// <summary>
        /// Each host is built with the given id and system instance; isRecording is not passed on,
        /// so every Dialogic host is created as non-recording.
        /// </summary>
        protected override AbstractCaller.CallHost CreateCallHost(int hostId, bool isRecording, object systemInstance, AbstractCaller.CallManager owner)
        {
            var host = new DialogicCallHost(hostId, systemInstance, owner);
            return host;
        }

        /// <summary>
        /// One Diva system and one instance for all hosts; each host's handler makes its call from it.
        /// </summary>
        protected override object CreateSystemInstance()
        {
            SysObj = new DivaSystem();
            return SysObj.CreateInstance(0, NumberOfCallHosts, 0, 0);
        }
    }
}
