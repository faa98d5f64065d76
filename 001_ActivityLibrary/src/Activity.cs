/*
 * Declares activity classes that hold designer-hidden settings for SQL, file system, folder rename
 * and assignment steps. Each constructor calls its own private InitializeComponent to set Name. A
 * derived constructor runs after its base constructor, so the most derived class's Name is the one
 * that remains. FolderRename and BaseActivityWithHostAndTimeout keep a host id and a host name
 * matched through DAL lookups. They use -1 for the "%hostname%" placeholder and -2 when GetHostId
 * returns -1 for a name. BaseActivityWithUser fills a read-only user name from its user id in the
 * same way.
 */
using System.ComponentModel;
using System.Drawing;
using System.IO;

namespace ActivityLibrary
{
    /// <summary>
    /// SQL Base Activity: Has common properties for all SQL derieved activities
    /// </summary>
    public class SQL : BaseActivity
    {
        #region Component Designer generated code
        [System.Diagnostics.DebuggerNonUserCode()]
        private void InitializeComponent()
        {
            Name = "SQL";
            Description = "";
        }
        #endregion

        public SQL()
        {
            InitializeComponent();
        }

        [Browsable(false)]
        public string Query { get; set; }

        [Browsable(false)]
        public string ConnectionString { get; set; }

    }

    /// <summary>
    /// SQLQuery activity
    /// </summary>
    public class SQLQuery : SQL
    {
        /// <summary>
        /// The SQL base constructor runs first and sets Name to "SQL" and Description to "". This
        /// call then changes Name to "SQLQuery", and Description stays empty.
        /// </summary>
        public SQLQuery()
        {
            InitializeComponent();
        }

        [Browsable(false)]
        public bool EyeShareConnectionString { get; set; }

        #region Component Designer generated code
        [System.Diagnostics.DebuggerNonUserCode()]
        private void InitializeComponent()
        {
            Name = "SQLQuery";
        }
        #endregion
    }

    /// <summary>
    /// Base activity for file system activities.
    /// This activity adds Path and credentials properties to BaseActivityWithHost.
    /// </summary>
    public class FileSystem : BaseActivityWithHost
    {
        public FileSystem()
            : base()
        {
            InitializeComponent();
        }

        [Browsable(false)]
        public string Path { get; set; }

        /// <summary>
        /// Used by activities with credentials
        /// </summary>
        [Browsable(false)]
        public string Password { get; set; }

        /// <summary>
        /// Used by activities with credentials
        /// </summary>
        [Browsable(false)]
        public string UserName { get; set; }

        #region Component Designer generated code

        [System.Diagnostics.DebuggerNonUserCode()]
        private void InitializeComponent()
        {
            this.Name = "FileSystem";
        }
        #endregion
    }

    /// <summary>
    /// Renames an existing Folder
    /// </summary>
    [ToolboxBitmap(typeof(FolderRename), "Resources.file.png"), Designer(typeof(FolderRenameTheme))]
    public class FolderRename : BaseActivity
    {
        /// <summary>
        /// Starts at 0, which is neither sentinel. srcHostName stays null until one of the two
        /// setters runs.
        /// </summary>
        private int srcHostId = 0;
        private string srcHostName;

        public FolderRename()
        {
            InitializeComponent();
        }

        [Browsable(false)]
        public int HostId
        {
            get { return srcHostId; }
            set
            {
                // The id is stored first. Only real ids, meaning not -1 or -2, are looked up. For
                // a sentinel the previous name is kept, so a placeholder name set through HostName
                // survives.
                srcHostId = value;
                using (DAL dal = new DAL(1))
                {
                    if (srcHostId != -1 && srcHostId != -2)
                    {
                        // Writes the field directly rather than the HostName property, so this
                        // lookup does not trigger a reverse id lookup.
                        this.srcHostName = dal.GetHostName(srcHostId);
                    }
                }
            }
        }

        [Browsable(false)]
        public string HostName
        {
            get { return srcHostName; }
            set
            {
                this.srcHostName = value;
                // The comparison ignores case, so "%HOSTNAME%" also maps to -1 without calling the
                // DAL.
                if (this.srcHostName.ToLower() == "%hostname%")
                {
                    srcHostId = -1;
                }
                else
                {
                    using (DAL dal = new DAL(1))
                    {
                        srcHostId = dal.GetHostId(srcHostName);
                        // GetHostId's -1 is moved to -2 so that an unmatched name is not read as
                        // the placeholder. For example, an unknown "srv01" gives -2, while
                        // "%hostname%" gives -1.
                        if (srcHostId == -1)
                        {
                            srcHostId = -2;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Used by activities with credentials
        /// </summary>
        [Browsable(false)]
        public string UserName { get; set; }

        /// <summary>
        /// Used by activities with credentials
        /// </summary>
        [Browsable(false)]
        public string Password { get; set; }

        [Browsable(false)]
        public string Path { get; set; }

        [Browsable(false)]
        public string FolderName { get; set; }

        [Browsable(false)]
        public string NewFolderName { get; set; }

        #region Component Designer generated code

        [System.Diagnostics.DebuggerNonUserCode()]
        private void InitializeComponent()
        {
            Name = "FolderRename";
            this.TypeName = this.GetType().Name;
            Description = "Rename a folder";
        }
        #endregion
    }

    /// <summary>
    /// Base class for all activities with Host Id property and timeout property.
    /// </summary>
    public class BaseActivityWithHostAndTimeout : BaseActivityWithTimeout
    {
        /// <summary>
        /// hostId and hostName are each written only through the property setters below, and each
        /// setter updates the other value.
        /// </summary>
        private int hostId = 0;
        private string hostName;

        #region Component Designer generated code

        [System.Diagnostics.DebuggerNonUserCode()]
        private void InitializeComponent()
        {
            this.Name = "BaseActivityWithHostAndTimeout";
        }
        #endregion

        public BaseActivityWithHostAndTimeout()
            : base()
        {
            InitializeComponent();
        }

        [Browsable(false)]
        public int HostId
        {
            get { return hostId; }
            set
            {
                hostId = value;
                using (DAL dal = new DAL(1))
                {
                    if (hostId != -1 && hostId != -2)
                    {
                        // Unlike FolderRename, this assigns through the HostName property. The
                        // fetched name therefore passes through that setter, which looks up the id
                        // again and overwrites hostId with the DAL result. If that lookup returns
                        // -1, hostId becomes -2.
                        this.HostName = dal.GetHostName(hostId);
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
                this.hostName = value;
                if (this.hostName.ToLower() == "%hostname%")
                {
                    hostId = -1;
                }
                else
                {
                    using (DAL dal = new DAL(1))
                    {
                        // This may be entered from the HostId setter, so a single HostId
                        // assignment can open two DAL instances, one inside the other.
                        hostId = dal.GetHostId(hostName);
                        if (hostId == -1)
                        {
                            hostId = -2;
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Base class which contains UserId and UserName property.
    /// </summary>
    public class BaseActivityWithUser : BaseActivity
    {
        #region Component Designer generated code

        [System.Diagnostics.DebuggerNonUserCode()]
        private void InitializeComponent()
        {
            this.Name = "BaseActivityWithUser";
        }
        #endregion

        public BaseActivityWithUser()
            : base()
        {
            InitializeComponent();
        }

        /// <summary>
        /// 0 by default. Assigning -1 stores the id without a lookup and leaves userName as it was.
        /// </summary>
        private int userId = 0;
        [Browsable(false)]
        public int UserId
        {
            get { return userId; }
            set 
            { 
                userId = value;
                using (DAL dal = new DAL(1))
                {
                    if (userId != -1)
                    {
                        // Writes the backing field because UserName has no setter, so the user
                        // name can only change through UserId.
                        userName = dal.GetUserName(userId);
                    }
                }
            }
        }

        private string userName;
        [Browsable(false)]
        public string UserName
        {
            get { return userName; }
        }
    }

    /// <summary>
    /// Assignment action activity.
    /// </summary>
    public class AssignmentAction : BaseActivityWithUser
    {
        #region Component Designer generated code

        [System.Diagnostics.DebuggerNonUserCode()]
        private void InitializeComponent()
        {
            this.Name = "AssignmentAction";
            Description = "";
        }
        #endregion

        /// <summary>
        /// The BaseActivityWithUser constructor first sets Name to "BaseActivityWithUser". This
        /// call then replaces it with "AssignmentAction" and clears Description.
        /// </summary>
        public AssignmentAction()
        {
            InitializeComponent();
        }
    }
}
