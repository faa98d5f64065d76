// Stand-in for an Operations Manager server (its management group), which can't be had here: the
// group of a server is a folder on this machine, <temp>/brilavik-scom/<server>, that holds one file per
// alert (name=value lines) and one file per connector. A server without its folder cannot be reached.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace OperationsManager
{
    public class ManagementGroup
    {
        public static readonly string Root = Path.Combine(Path.GetTempPath(), "brilavik-scom");
        private readonly string folder;

        public ManagementGroup(string server, string domain, string userName, string password)
        {
            folder = Path.Combine(Root, server ?? "");
            if (string.IsNullOrEmpty(server) || !Directory.Exists(folder))
                throw new IOException("The Operations Manager server " + server + " cannot be reached");
        }

        /// <summary>Sets up the group of a server on this machine.</summary>
        public static void Install(string server)
        {
            Directory.CreateDirectory(Path.Combine(Root, server, "connectors"));
        }

        public bool HasConnector(string name)
        {
            return File.Exists(ConnectorFile(name));
        }

        public void AddConnector(string name)
        {
            File.WriteAllText(ConnectorFile(name), DateTime.Now.ToString("s"));
        }

        public void RemoveConnector(string name)
        {
            File.Delete(ConnectorFile(name));
        }

        /// <summary>A new open alert; its fields are Id, Name, Description, Severity, ResolutionState, ConnectorId and the custom fields.</summary>
        public Dictionary<string, string> AddAlert(string name, string description, string severity)
        {
            var alert = new Dictionary<string, string>
            {
                ["Id"] = Guid.NewGuid().ToString(), ["Name"] = name, ["Description"] = description,
                ["Severity"] = severity, ["ResolutionState"] = "New", ["ConnectorId"] = "",
                ["TimeRaised"] = DateTime.Now.ToString("s")
            };
            Update(alert);
            return alert;
        }

        public List<Dictionary<string, string>> GetAlerts()
        {
            return Directory.GetFiles(folder, "*.alert").OrderBy(File.GetCreationTimeUtc).Select(file =>
                File.ReadAllLines(file).Select(line => line.Split(new[] { '=' }, 2)).Where(pair => pair.Length == 2)
                    .ToDictionary(pair => pair[0], pair => pair[1])).ToList();
        }

        public void Update(Dictionary<string, string> alert)
        {
            File.WriteAllLines(Path.Combine(folder, alert["Id"] + ".alert"), alert.Select(field => field.Key + "=" + field.Value.Replace("\r", " ").Replace("\n", " ")));
        }

        private string ConnectorFile(string name)
        {
            return Path.Combine(folder, "connectors", name);
        }
    }
}
