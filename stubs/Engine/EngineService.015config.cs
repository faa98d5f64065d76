// Stand-in for the engine server (see EngineServer.cs): the console's Active Directory connect and sync (015's
// Settings screen). The engine checks the stored administrator against the directory and imports the users of the
// chosen units and groups into accounts through 035, writing its answer to ExecutionLog, which the console polls.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using eyeShareActiveDirectory;

namespace EngineStandIn
{
    public partial class EngineServer
    {
        const int ADConnectCommand = 99999999, ADSyncCommand = 99999998;

        static Dictionary<string, string> ADSettings()
        {
            var settings = new Dictionary<string, string>();
            foreach (DataRow row in Db.Query("SELECT Name, Value FROM tbl_settings WHERE Name LIKE 'ActiveDirectory%'").Rows)
                settings[(string)row["Name"]] = row["Value"] as string ?? "";
            settings["ActiveDirectoryPassword"] = ModuleLinks.Deco(settings["ActiveDirectoryPassword"]);
            return settings;
        }

        static void ADResult(int command, string eventNumber, string result)
        {
            Db.Execute("INSERT INTO ExecutionLog (Commandnumber, Eventnumber, [Date], Result) VALUES (@p0, @p1, GETDATE(), @p2)", command, eventNumber, "$%^" + result + "$%^");
        }

        public bool ADConnection(string EventNumber)
        {
            string answer;
            try
            {
                var s = ADSettings();
                answer = new ActiveDirectory().IsUserAuthenticated(s["ActiveDirectoryDomain"], s["ActiveDirectoryAdministrator"], s["ActiveDirectoryPassword"], s["ActiveDirectoryServerIP"]);
            }
            catch (Exception e) { answer = e.Message; Console.WriteLine("AD connection: " + e); }
            ADResult(ADConnectCommand, EventNumber, answer == "True" ? "Domain Connection Established" : "Unable to connect to active directory");
            return true;
        }

        /// <summary>Adds or updates the accounts of the chosen units' and groups' users; other directory accounts are deleted.</summary>
        public bool SyncActiveDirectory(string EventNumber)
        {
            var s = ADSettings();
            var directory = new ActiveDirectory();
            Func<string, List<string>> chosen = name => s[name].Split(new[] { "<Value>" }, StringSplitOptions.RemoveEmptyEntries).ToList();
            var users = new List<ActiveDirectory.UsersInformation>();
            if (chosen("ActiveDirectoryOus").Count > 0)
                users.AddRange(directory.GetOUUsers(chosen("ActiveDirectoryOus"), s["ActiveDirectoryDomain"], s["ActiveDirectoryAdministrator"], s["ActiveDirectoryPassword"], s["ActiveDirectoryServerIP"]));
            if (chosen("ActiveDirectoryGroups").Count > 0)
                users.AddRange(directory.GetGroupUsers(chosen("ActiveDirectoryGroups"), s["ActiveDirectoryDomain"], s["ActiveDirectoryAdministrator"], s["ActiveDirectoryPassword"], s["ActiveDirectoryServerIP"]));
            Func<string, string, string> imported = (flag, value) => s.ContainsKey(flag) && s[flag] == "1" ? value ?? "" : "";
            var kept = new List<string>();
            // a user is known by its objectGUID, or by its distinguished name where the directory gives no GUID
            foreach (var user in users.GroupBy(u => string.IsNullOrEmpty(u._objectGUID) ? u._distinguishedName : u._objectGUID).Select(g => g.First()))
            {
                string id = string.IsNullOrEmpty(user._objectGUID) ? user._distinguishedName : user._objectGUID;
                kept.Add(id);
                var values = new object[] { user._Username, user._Givenname ?? "", user._Name ?? "", imported("ActiveDirectoryImportEmail", user._mail), imported("ActiveDirectoryImportOfficePhone", user._telephoneNumber),
                    imported("ActiveDirectoryImportMobile", user._mobile), imported("ActiveDirectoryImportHomePhone", user._Homephone), imported("ActiveDirectoryImportOffice", user._physicalDeliveryOfficeName),
                    imported("ActiveDirectoryImportDescription", user._Description), id };
                if (Db.Execute("UPDATE accounts SET Uname = @p0, FName = @p1, LName = @p2, Email = @p3, WorkPhoneNumber = @p4, MobilePhoneNumber = @p5, HomePhoneNumber = @p6, Office = @p7, Descp = @p8, Deleted = 0 WHERE ActiveDirectoryID = @p9", values) == 0)
                    Db.Execute("INSERT INTO accounts (Uname, FName, LName, Email, WorkPhoneNumber, MobilePhoneNumber, HomePhoneNumber, Office, Descp, ActiveDirectoryID, Role, Deleted, Site) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, 2, 0, 0)", values);
            }
            foreach (DataRow row in Db.Query("SELECT Unumber, ActiveDirectoryID FROM accounts WHERE Deleted = 0 AND ActiveDirectoryID <> ''").Rows)
                if (!kept.Contains((string)row["ActiveDirectoryID"]))
                    Db.Execute("UPDATE accounts SET Deleted = 1 WHERE Unumber = @p0", row["Unumber"]);
            ADResult(ADSyncCommand, EventNumber, "Users synchronization completed: " + kept.Count + " users");
            return true;
        }
    }
}
