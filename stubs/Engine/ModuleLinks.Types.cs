// Stand-in for the engine server (not part of the product): what a module's Init carries for its type.
// The console keeps in smtpserver, for an Operations Manager module (type 12) and a queue server module
// (type 13), the device number of the server the module reaches; the module gets that device's address.
using System.Collections.Generic;
using System.Data;

namespace EngineStandIn
{
    public partial class ModuleLinks
    {
        static void TypeSettings(DataRow module, Dictionary<string, string> settings)
        {
            int type = Db.Int(module["mtype"]);
            if (type != 12 && type != 13)
                return;
            DataTable host = Db.Query("SELECT IPAddress, hname FROM hosts WHERE hnumber = @p0", Db.Int(module["smtpserver"]));
            if (host.Rows.Count > 0)
                settings["ModuleSMTP"] = host.Rows[0][0].ToString() != "" ? host.Rows[0][0].ToString() : host.Rows[0][1].ToString();
        }
    }
}
