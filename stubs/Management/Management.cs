// Stand-in for WMI (System.Management), which Mono does not implement: a scope connects to this machine
// only (any other server is unavailable), and its one class, StdRegProv, reads and deletes values of
// this machine's registry with the inputs and outputs of the Windows provider (hDefKey, sSubKeyName,
// sValueName; ReturnValue 0 when done, sValue or uValue).
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Microsoft.Win32;

namespace System.Management
{
    public enum ImpersonationLevel { Default, Anonymous, Identify, Impersonate, Delegate }

    public enum AuthenticationLevel { Default, None, Connect, Call, Packet, PacketIntegrity, PacketPrivacy, Unchanged }

    public class ManagementPath
    {
        public string Server { get; set; } = ".";
        public string NamespacePath { get; set; } = "";
    }

    public class ConnectionOptions
    {
        public bool EnablePrivileges { get; set; }
        public ImpersonationLevel Impersonation { get; set; }
        public AuthenticationLevel Authentication { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
    }

    public class ManagementScope
    {
        public ManagementPath Path { get; } = new ManagementPath();
        public ConnectionOptions Options { get; } = new ConnectionOptions();
        public bool IsConnected { get; private set; }

        public void Connect()
        {
            string server = (Path.Server ?? "").ToLowerInvariant();
            if (server != "" && server != "." && server != "localhost" && server != "127.0.0.1" && server != Environment.MachineName.ToLowerInvariant())
                throw new COMException("The RPC server is unavailable: " + Path.Server);
            IsConnected = true;
        }
    }

    public class PropertyData
    {
        public object Value { get; internal set; }
    }

    public class PropertyDataCollection
    {
        internal readonly Dictionary<string, PropertyData> Items = new Dictionary<string, PropertyData>();

        public PropertyData this[string name] => Items.TryGetValue(name, out PropertyData data) ? data : null;
    }

    public class ManagementBaseObject : System.ComponentModel.Component
    {
        public PropertyDataCollection Properties { get; } = new PropertyDataCollection();

        public void SetPropertyValue(string name, object value)
        {
            Properties.Items[name] = new PropertyData { Value = value };
        }

        internal object this[string name] => Properties[name]?.Value;
    }

    public class ManagementClass : System.ComponentModel.Component
    {
        private readonly string path;

        public ManagementClass(string path)
        {
            this.path = path;
        }

        public ManagementScope Scope { get; set; }

        public ManagementBaseObject GetMethodParameters(string methodName)
        {
            return new ManagementBaseObject();
        }

        public ManagementBaseObject InvokeMethod(string methodName, ManagementBaseObject inParameters, object options)
        {
            if (path != "StdRegProv" || Scope == null || !Scope.IsConnected)
                throw new InvalidOperationException("Not connected to " + path);
            var result = new ManagementBaseObject();
            uint returnValue = 2;
            RegistryKey key = Hive(Convert.ToInt64(inParameters["hDefKey"])).OpenSubKey((string)inParameters["sSubKeyName"], methodName == "DeleteValue");
            string name = (string)inParameters["sValueName"];
            if (key != null && methodName == "DeleteValue")
            {
                key.DeleteValue(name, false);
                returnValue = 0;
            }
            else if (key != null && key.GetValue(name) != null)
            {
                RegistryValueKind kind = key.GetValueKind(name);
                object value = key.GetValue(name, null, RegistryValueOptions.DoNotExpandEnvironmentNames);
                string output = null;
                if (methodName == "GetStringValue" && kind == RegistryValueKind.String || methodName == "GetExpandedStringValue" && kind == RegistryValueKind.ExpandString || methodName == "GetMultiStringValue" && kind == RegistryValueKind.MultiString)
                    output = "sValue";
                else if (methodName == "GetBinaryValue" && kind == RegistryValueKind.Binary || methodName == "GetDWORDValue" && kind == RegistryValueKind.DWord || methodName == "GetQWORDValue" && kind == RegistryValueKind.QWord)
                    output = "uValue";
                if (output != null)
                {
                    result.SetPropertyValue(output, kind == RegistryValueKind.DWord ? (object)unchecked((uint)(int)value) : kind == RegistryValueKind.QWord ? unchecked((ulong)(long)value) : value);
                    returnValue = 0;
                }
            }
            result.SetPropertyValue("ReturnValue", returnValue);
            return result;
        }

        private static RegistryKey Hive(long hDefKey)
        {
            switch (hDefKey)
            {
                case 0x80000000: return Registry.ClassesRoot;
                case 0x80000001: return Registry.CurrentUser;
                case 0x80000002: return Registry.LocalMachine;
                case 0x80000003: return Registry.Users;
                case 0x80000005: return Registry.CurrentConfig;
                default: throw new ArgumentException("Unknown hive " + hDefKey);
            }
        }
    }
}
