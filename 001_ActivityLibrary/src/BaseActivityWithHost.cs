/*
 * Adds a target host to an activity, kept both as a name and as a database id. Each setter looks
 * up the other value through DAL, so the two stay paired. Negative ids act as markers: -1 stands
 * for the "%hostname%" placeholder and -2 for a name the lookup did not find.
 */
using System.ComponentModel;
using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    public class BaseActivityWithHost : BaseActivity
    {
        #region "Variables"

        private int hostId;
        private string hostName;

        #endregion

        #region "Constructor"

        public BaseActivityWithHost()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        } 

        #endregion

        #region "Properties"

        [Browsable(false)]
        public int HostId
        {
            get { return hostId; }
            set 
            { 
                hostId = value;
                // Setting a real id calls the HostName setter, which looks the id up again from
                // the returned name and overwrites hostId with that result.
                using (DAL dal = new DAL(1))
                {
                    //search the local host id...
                    if (hostId != -1 && hostId != -2)
                    {
                        HostName = dal.GetHostName(hostId);

                    }
                }
            }
        }

        [Browsable(false)]
        public string HostName
        {
            get { return hostName; }
            set
            {
                hostName = value;
                // The comparison ignores case, so "%Hostname%" and "%HOSTNAME%" both give -1
                // without a database call; the value must be non-null because ToLower is called on
                // it.
                if (hostName.ToLower() == "%hostname%")
                {
                    hostId = -1;
                    return;
                }
                using (DAL dal = new DAL(1))
                {
                    //let's search for this one...
                    hostId = dal.GetHostId(hostName);
                    // The lookup reports an unknown name as -1, which is remapped to -2 so it is
                    // not confused with the placeholder.
                    if (hostId == -1)
                    {
                        hostId = -2;
                    }
                }
            }
        }

        #endregion

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "BaseActivityWithHost";
        }
    }
}
