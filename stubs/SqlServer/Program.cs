// SQL Server stand-in: listens for TDS on 127.0.0.1 (setting "Port", 1433 by default) and keeps the database in SQLite.
// On first start, and when db/ changed, it creates the database from db/*.sql (in the order of their number prefix, 00_* first;
// batches separated by GO lines).
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text.RegularExpressions;
using System.Threading;
using Mono.Data.Sqlite;

namespace SqlServerStandIn
{
    public static class Program
    {
        static string dataFile;

        static string Setting(string env, string key, string def)
        {
            var v = Environment.GetEnvironmentVariable(env);
            if (string.IsNullOrEmpty(v)) v = ConfigurationManager.AppSettings[key];
            return string.IsNullOrEmpty(v) ? def : v;
        }

        static SqliteConnection Open()
        {
            // a write waits up to 20 s for another's lock, then fails: within SqlClient's 30 s command time-out
            var c = new SqliteConnection("Data Source=" + dataFile + ";Version=3;Journal Mode=WAL;Default Timeout=20;");
            c.Open();
            using (var cmd = c.CreateCommand()) { cmd.CommandText = "PRAGMA busy_timeout = 20000; PRAGMA journal_mode = WAL;"; cmd.ExecuteNonQuery(); }
            return c;
        }

        public static int Main(string[] args)
        {
            int port = int.Parse(Setting("SQLSTUB_PORT", "Port", "1433"));
            var home = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile);
            dataFile = Setting("SQLSTUB_DATA", "DataFile", Path.Combine(home, ".local", "share", "sqlstub", "sqlstub.db"));
            string scripts = Setting("SQLSTUB_SCRIPTS", "Scripts", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "db"));
            bool fresh = args.Contains("--fresh") || Environment.GetEnvironmentVariable("SQLSTUB_FRESH") == "1";
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(dataFile)));
            // the database is made again when db/ changed since it was made
            var files = Directory.GetFiles(scripts, "*.sql").OrderBy(x => int.TryParse(new string(Path.GetFileName(x).TakeWhile(char.IsDigit).ToArray()), out int n) ? n : int.MaxValue)
                .ThenBy(x => Path.GetFileName(x), StringComparer.Ordinal).ToList();
            string stamp = string.Join(";", files.Select(f => Path.GetFileName(f) + ":" + BitConverter.ToString(System.Security.Cryptography.MD5.Create().ComputeHash(File.ReadAllBytes(f)))));
            string stampFile = dataFile + ".scripts";
            if (!fresh && File.Exists(dataFile) && (!File.Exists(stampFile) || File.ReadAllText(stampFile) != stamp)) fresh = true;
            if (fresh) foreach (var f in new[] { "", "-wal", "-shm" }) File.Delete(dataFile + f);
            if (!File.Exists(dataFile)) { Create(files); File.WriteAllText(stampFile, stamp); }
            using (var db = Open())
            using (var cmd = db.CreateCommand())
            {
                cmd.CommandText = "SELECT p.name, MIN(p.type LIKE '%char%' OR p.type LIKE '%text%') FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type = 'table' GROUP BY p.name COLLATE NOCASE";
                using (var r = cmd.ExecuteReader()) while (r.Read()) if (r.GetInt64(1) == 1) Translator.TextColumns.Add(r.GetString(0));
            }
            var l = new TcpListener(IPAddress.Loopback, port);
            l.Start();
            Console.WriteLine("SQL Server stand-in on 127.0.0.1:" + port + ", data " + dataFile);
            while (true)
            {
                var c = l.AcceptTcpClient();
                c.NoDelay = true;
                new Thread(() => new Session(c, Open).Serve()) { IsBackground = true }.Start();
            }
        }

        // Runs db/*.sql into a new data file.
        static void Create(List<string> files)
        {
            using (var db = Open())
            {
                var r = new Runner(db);
                r.Plain("CREATE TABLE __procs (name TEXT PRIMARY KEY COLLATE NOCASE, src TEXT)");
                r.Plain("CREATE VIEW sys_databases AS SELECT 'eyeShare' AS name UNION ALL SELECT 'brilaVik' UNION ALL SELECT 'master'");
                r.Plain("CREATE VIEW sys_objects AS SELECT name, type AS type_desc, CASE type WHEN 'table' THEN 'U' WHEN 'view' THEN 'V' ELSE 'X' END AS type FROM sqlite_master");
                foreach (var f in files)
                    foreach (var batch in Regex.Split(File.ReadAllText(f), @"^\s*GO\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
                    {
                        if (batch.Trim().Length == 0) continue;
                        try { r.RunBatch(batch, new Runner.Ctx()); }
                        catch (Exception e) { Console.Error.WriteLine(Path.GetFileName(f) + ": " + e.Message); }
                    }
            }
        }
    }
}
