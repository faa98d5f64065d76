using System;
using System.Data;

namespace eyeShareService.DataEntities
{
    /// <summary>
    /// A duty with its members (Accounts), its definition (Duty), shifts (DutyDetails), memberships
    /// (Duty_Users) and time frames, as stp_FillDutyDataByDutyId returns them in that order.
    /// All times are UTC.
    /// </summary>
    [Serializable]
    public class dsDutyData : DataSet
    {
        public dsDutyData()
        {
            DataSetName = "dsDutyData";
            Tables.Add(new AccountsDataTable());
            Tables.Add(new DutyDataTable());
            Tables.Add(new DutyDetailsDataTable());
            Tables.Add(new Duty_UsersDataTable());
            Tables.Add(new DutyTimeFramesDataTable());
        }

        public AccountsDataTable Accounts { get { return (AccountsDataTable)Tables["Accounts"]; } }
        public DutyDataTable Duty { get { return (DutyDataTable)Tables["Duty"]; } }
        public DutyDetailsDataTable DutyDetails { get { return (DutyDetailsDataTable)Tables["DutyDetails"]; } }
        public Duty_UsersDataTable Duty_Users { get { return (Duty_UsersDataTable)Tables["Duty_Users"]; } }
        public DutyTimeFramesDataTable DutyTimeFrames { get { return (DutyTimeFramesDataTable)Tables["DutyTimeFrames"]; } }

        [Serializable]
        public class AccountsDataTable : TypedDataTable<AccountsRow>
        {
            public AccountsDataTable() : base("Accounts", b => new AccountsRow(b))
            {
                PrimaryKey = new[] { AddColumn("Unumber", typeof(int)) };
                foreach (string name in new[] { "Uname", "FName", "LName", "FullName", "Email", "Pnumber1", "Pnumber2", "HomePhoneNumber", "MobilePhoneNumber", "EmployeeNumber", "UserColor", "SiteName", "ZoneTime" })
                {
                    AddColumn(name, typeof(string));
                }
                foreach (string name in new[] { "Role", "Deleted", "Site", "SiteStatus", "PermissionId" })
                {
                    AddColumn(name, typeof(int));
                }
            }

            public DataColumn UnumberColumn { get { return Columns["Unumber"]; } }
            public DataColumn FullNameColumn { get { return Columns["FullName"]; } }

            public AccountsRow FindByUnumber(int unumber)
            {
                return (AccountsRow)Rows.Find(unumber);
            }
        }

        public class AccountsRow : TypedDataRow
        {
            internal AccountsRow(DataRowBuilder builder) : base(builder) { }

            public int Unumber { get { return Get<int>("Unumber"); } set { Set("Unumber", value); } }
            public string Uname { get { return Get<string>("Uname"); } set { Set("Uname", value); } }
            public string FName { get { return Get<string>("FName"); } set { Set("FName", value); } }
            public string LName { get { return Get<string>("LName"); } set { Set("LName", value); } }
            public string FullName { get { return Get<string>("FullName"); } set { Set("FullName", value); } }
            public string Email { get { return Get<string>("Email"); } set { Set("Email", value); } }
            public string Pnumber1 { get { return Get<string>("Pnumber1"); } set { Set("Pnumber1", value); } }
            public string Pnumber2 { get { return Get<string>("Pnumber2"); } set { Set("Pnumber2", value); } }
            public string HomePhoneNumber { get { return Get<string>("HomePhoneNumber"); } set { Set("HomePhoneNumber", value); } }
            public string MobilePhoneNumber { get { return Get<string>("MobilePhoneNumber"); } set { Set("MobilePhoneNumber", value); } }
            public string EmployeeNumber { get { return Get<string>("EmployeeNumber"); } set { Set("EmployeeNumber", value); } }
            public string UserColor { get { return Get<string>("UserColor"); } set { Set("UserColor", value); } }
            public string SiteName { get { return Get<string>("SiteName"); } set { Set("SiteName", value); } }
            public string ZoneTime { get { return Get<string>("ZoneTime"); } set { Set("ZoneTime", value); } }
            public int Role { get { return Get<int>("Role"); } set { Set("Role", value); } }
            public int Deleted { get { return Get<int>("Deleted"); } set { Set("Deleted", value); } }
            public int Site { get { return Get<int>("Site"); } set { Set("Site", value); } }
            public int SiteStatus { get { return Get<int>("SiteStatus"); } set { Set("SiteStatus", value); } }
            public int PermissionId { get { return Get<int>("PermissionId"); } set { Set("PermissionId", value); } }
        }

        [Serializable]
        public class DutyDataTable : TypedDataTable<DutyRow>
        {
            public DutyDataTable() : base("Duty", b => new DutyRow(b))
            {
                PrimaryKey = new[] { AddColumn("Dnumber", typeof(int)) };
                AddColumn("Dname", typeof(string));
                AddColumn("Ddescp", typeof(string));
                AddColumn("Site", typeof(int));
                AddColumn("FollowTheSun", typeof(int));
                AddColumn("DutyTimeFramesNumber", typeof(int));
            }
        }

        public class DutyRow : TypedDataRow
        {
            internal DutyRow(DataRowBuilder builder) : base(builder) { }

            public int Dnumber { get { return Get<int>("Dnumber"); } set { Set("Dnumber", value); } }
            public string Dname { get { return Get<string>("Dname"); } set { Set("Dname", value); } }
            public string Ddescp { get { return Get<string>("Ddescp"); } set { Set("Ddescp", value); } }
            public int Site { get { return Get<int>("Site"); } set { Set("Site", value); } }
            public int FollowTheSun { get { return Get<int>("FollowTheSun"); } set { Set("FollowTheSun", value); } }
            public int DutyTimeFramesNumber { get { return Get<int>("DutyTimeFramesNumber"); } set { Set("DutyTimeFramesNumber", value); } }
        }

        [Serializable]
        public class DutyDetailsDataTable : TypedDataTable<DutyDetailsRow>
        {
            public DutyDetailsDataTable() : base("DutyDetails", b => new DutyDetailsRow(b))
            {
                AddKeyColumn("ID");
                AddColumn("DutyId", typeof(int));
                AddColumn("UserId", typeof(int));
                AddColumn("UserLevel", typeof(int));
                AddColumn("StartTime", typeof(DateTime));
                AddColumn("EndTime", typeof(DateTime));
            }

            public DutyDetailsRow NewDutyDetailsRow() { return NewTypedRow(); }
            public void AddDutyDetailsRow(DutyDetailsRow row) { Rows.Add(row); }
            public void RemoveDutyDetailsRow(DutyDetailsRow row) { Rows.Remove(row); }
        }

        public class DutyDetailsRow : TypedDataRow
        {
            internal DutyDetailsRow(DataRowBuilder builder) : base(builder) { }

            public int ID { get { return Get<int>("ID"); } set { Set("ID", value); } }
            public int DutyId { get { return Get<int>("DutyId"); } set { Set("DutyId", value); } }
            public int UserId { get { return Get<int>("UserId"); } set { Set("UserId", value); } }
            public int UserLevel { get { return Get<int>("UserLevel"); } set { Set("UserLevel", value); } }
            public DateTime StartTime { get { return Get<DateTime>("StartTime"); } set { Set("StartTime", value); } }
            public DateTime EndTime { get { return Get<DateTime>("EndTime"); } set { Set("EndTime", value); } }
        }

        [Serializable]
        public class Duty_UsersDataTable : TypedDataTable<Duty_UsersRow>
        {
            public Duty_UsersDataTable() : base("Duty_Users", b => new Duty_UsersRow(b))
            {
                PrimaryKey = new[] { AddColumn("DutyId", typeof(int)), AddColumn("UserId", typeof(int)) };
                AddColumn("PermissionId", typeof(int));
                AddColumn("Deleted", typeof(int));
            }

            public DataColumn DutyIdColumn { get { return Columns["DutyId"]; } }
            public DataColumn DeletedColumn { get { return Columns["Deleted"]; } }

            public Duty_UsersRow NewDuty_UsersRow() { return NewTypedRow(); }
            public void AddDuty_UsersRow(Duty_UsersRow row) { Rows.Add(row); }
        }

        public class Duty_UsersRow : TypedDataRow
        {
            internal Duty_UsersRow(DataRowBuilder builder) : base(builder) { }

            public int DutyId { get { return Get<int>("DutyId"); } set { Set("DutyId", value); } }
            public int UserId { get { return Get<int>("UserId"); } set { Set("UserId", value); } }
            public int PermissionId { get { return Get<int>("PermissionId"); } set { Set("PermissionId", value); } }
            public int Deleted { get { return Get<int>("Deleted"); } set { Set("Deleted", value); } }
        }

        [Serializable]
        public class DutyTimeFramesDataTable : TypedDataTable<DutyTimeFramesRow>
        {
            public DutyTimeFramesDataTable() : base("DutyTimeFrames", b => new DutyTimeFramesRow(b))
            {
                PrimaryKey = new[] { AddColumn("DutyId", typeof(int)), AddColumn("TimeFrameIndex", typeof(int)) };
                AddColumn("StartTime", typeof(DateTime));
                AddColumn("EndTime", typeof(DateTime));
            }

            public DutyTimeFramesRow NewDutyTimeFramesRow() { return NewTypedRow(); }
            public void AddDutyTimeFramesRow(DutyTimeFramesRow row) { Rows.Add(row); }
        }

        public class DutyTimeFramesRow : TypedDataRow
        {
            internal DutyTimeFramesRow(DataRowBuilder builder) : base(builder) { }

            public int DutyId { get { return Get<int>("DutyId"); } set { Set("DutyId", value); } }
            public int TimeFrameIndex { get { return Get<int>("TimeFrameIndex"); } set { Set("TimeFrameIndex", value); } }
            public DateTime StartTime { get { return Get<DateTime>("StartTime"); } set { Set("StartTime", value); } }
            public DateTime EndTime { get { return Get<DateTime>("EndTime"); } set { Set("EndTime", value); } }
        }
    }
}
