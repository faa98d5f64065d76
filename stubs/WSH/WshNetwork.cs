// Stand-in for the Windows Script Host's WshNetwork (IWshRuntimeLibrary), which is COM and can't be had
// here: only a share of this machine can be mapped; any other host cannot be reached.
using System;
using System.IO;

namespace IWshRuntimeLibrary
{
    public interface WshNetwork
    {
        void MapNetworkDrive(string localName, string remoteName, object updateProfile, object userName, object password);
    }

    public class WshNetworkClass : WshNetwork
    {
        public void MapNetworkDrive(string localName, string remoteName, object updateProfile, object userName, object password)
        {
            string host = remoteName.TrimStart('\\').Split('\\')[0].ToLowerInvariant();
            if (host != "localhost" && host != "127.0.0.1" && host != "." && host != Environment.MachineName.ToLowerInvariant())
                throw new IOException("The network path " + remoteName + " was not found");
        }
    }
}
