namespace CommonInfrastructure.Enums
{
    /// <summary>
    /// Expiry type. This is used to specify what kind of expirty value is
    /// stored in a cache.
    /// </summary>
    public enum ExpiryType : int
    {
        /// <summary>
        /// Values match the switch cases in CacheHelper.AddObjectInCache; any other value is
        /// treated as DateTime.
        /// </summary>
        None = 0,
        DateTime = 1,
        TimeSpan = 2
    }

    /// <summary>
    /// GroupCode
    /// </summary>
    public enum GroupCode : int
    {
        /// <summary>
        /// Default/ None Value
        /// </summary>
        None = 0,

        /// <summary>
        /// GroupCode=1, DutyDetails
        /// </summary>
        DutyDetails = 1,

        /// <summary>
        /// Group code=2, AccountDetails
        /// </summary>
        AccountDetails = 2,
        Accounts = AccountDetails,

        /// <summary>
        /// Group code=3, Duty
        /// </summary>
        Duty = 3,

        /// <summary>
        /// Group code=4, Duty Users
        /// </summary>
        DutyUsers = 4,
        Duty_Users = DutyUsers,

        /// <summary>
        /// Group code=5, Duty Time Frames
        /// </summary>
        DutyTimeFrames = 5,
    }

    /// <summary>
    /// Permission level which is used to determine what permissions user has 
    /// for some admin module
    /// </summary>
    public enum PermissionLevel : int
    {
        None = 0,
        Supervisor = 1,
        User = 2,
        NoAccess = None,
        // The duty's supervisor edits its schedule; its members are scheduled on it.
        Manager = Supervisor, Edit = Supervisor, EDIT = Supervisor,
        Scheduler = User, NotManager = User,
        // The reporting site's duty planner: the one who edits a duty's schedule.
        Write = Supervisor, DutyPlannerAndOrganizer = Supervisor,
        // A logged-in user who only views the duty, one refused the edit, and a guest.
        Read = 3, Forbidden = 4, Undefined = 5
    }

    /// <summary>
    /// Stored procedure type. Insert, update, and delete
    /// </summary>
    public enum StoredProcedureType : int
    {
        /// <summary>
        /// These numbers are compared against the StoredProcedureType column of the definitions
        /// table, so changing them changes which rows are matched.
        /// </summary>
        None = 0,
        Insert = 1,
        Update = 2,
        Delete = 3,
        Select = 4
    }

    /// <summary>
    /// User role
    /// </summary>
    public enum UserRole : int
    {
        None = 0,
        Administartor = 1,
        Operator = 2,
        AdvancedUser = 3,
        User = 4,
        Administrator = Administartor, Admin = Administartor,
        DutySupervisor = Operator, DutyViewer = AdvancedUser, ActiveUser = User,
        // The event center's operator, who signs in to the reporting site without a duty.
        LawDude = Operator
    }

    /// <summary>
    /// How much of a user's details a role sees, by the account's Role value.
    /// </summary>
    public enum ViewDetailsLevel : int
    {
        FULL = UserRole.Administartor,
        MEDIUM = UserRole.Operator,
        HIGH = UserRole.AdvancedUser,
        LOW = UserRole.User
    }
}
