// Stand-in for the report server (SQL Server Reporting Services), which can't be had here. It answers
// URL access on 127.0.0.1 (setting Prefix): "?/path&rs:Command=ListChildren" gives the folder's catalog
// as XML (Folder and Report elements with Name, Path, Description), "?/path&rs:Command=CreateReport"
// (PUT, the definition as body, rs:Description) keeps a report definition, and
// "?/path&rs:Command=Render" runs the definition's data set on its shared data source and gives its
// fields as a plain HTML table. Definitions are kept as files under $REPORTSTUB_DATA
// (default ~/.local/share/reportstub).
using System;
using System.Configuration;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Web;
using System.Xml.Linq;

namespace ReportServerStandIn
{
    public static class Program
    {
        static string root;

        public static void Main()
        {
            root = Environment.GetEnvironmentVariable("REPORTSTUB_DATA");
            if (string.IsNullOrEmpty(root))
                root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".local/share/reportstub");
            Directory.CreateDirectory(root);
            HttpListener listener = new HttpListener();
            listener.Prefixes.Add(ConfigurationManager.AppSettings["Prefix"]);
            listener.Start();
            Console.WriteLine("report server stand-in on " + ConfigurationManager.AppSettings["Prefix"]);
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                try
                {
                    Answer(context);
                }
                catch (Exception exc)
                {
                    Console.WriteLine(exc);
                    Reply(context, 500, "text/plain", exc.Message);
                }
            }
        }

        static void Reply(HttpListenerContext context, int status, string type, string body)
        {
            byte[] bytes = Encoding.UTF8.GetBytes(body);
            context.Response.StatusCode = status;
            context.Response.ContentType = type + "; charset=utf-8";
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }

        static void Answer(HttpListenerContext context)
        {
            // The query is "/path&rs:Name=value...", as URL access writes it.
            string[] parts = context.Request.Url.Query.TrimStart('?').Split('&');
            string path = "/" + HttpUtility.UrlDecode(parts[0]).Trim('/');
            string command = null, description = null;
            foreach (string part in parts.Skip(1))
            {
                string[] pair = part.Split(new[] { '=' }, 2);
                string value = pair.Length > 1 ? HttpUtility.UrlDecode(pair[1]) : "";
                if (pair[0] == "rs:Command") command = value;
                if (pair[0] == "rs:Description") description = value;
            }
            if (path.Contains(".."))
            {
                Reply(context, 400, "text/plain", "bad path");
                return;
            }
            string file = Path.Combine(root, path.TrimStart('/'));
            Console.WriteLine(context.Request.HttpMethod + " " + command + " " + path);
            switch (command)
            {
                case "ListChildren":
                    if (!Directory.Exists(file))
                        Reply(context, 404, "text/plain", "no such folder: " + path);
                    else
                        Reply(context, 200, "text/xml", Catalog(file, path).ToString());
                    break;
                case "CreateReport":
                    Directory.CreateDirectory(Path.GetDirectoryName(file));
                    using (FileStream stream = File.Create(file + ".rdl"))
                        context.Request.InputStream.CopyTo(stream);
                    File.WriteAllText(file + ".description", description ?? "");
                    Reply(context, 200, "text/plain", "created " + path);
                    break;
                case "Render":
                    if (!File.Exists(file + ".rdl"))
                        Reply(context, 404, "text/plain", "no such report: " + path);
                    else
                        Reply(context, 200, "text/html", Render(XElement.Load(file + ".rdl"), Path.GetFileName(file)));
                    break;
                default:
                    Reply(context, 400, "text/plain", "unknown command: " + command);
                    break;
            }
        }

        static XElement Catalog(string folder, string path)
        {
            XElement element = new XElement("Folder", new XAttribute("Name", Path.GetFileName(folder.TrimEnd('/'))), new XAttribute("Path", path));
            string prefix = path == "/" ? "/" : path + "/";
            foreach (string sub in Directory.GetDirectories(folder).OrderBy(d => d))
                element.Add(Catalog(sub, prefix + Path.GetFileName(sub)));
            foreach (string rdl in Directory.GetFiles(folder, "*.rdl").OrderBy(f => f))
            {
                string name = Path.GetFileNameWithoutExtension(rdl);
                string descriptionFile = Path.ChangeExtension(rdl, ".description");
                string description = File.Exists(descriptionFile) ? File.ReadAllText(descriptionFile) : "";
                element.Add(new XElement("Report", new XAttribute("Name", name), new XAttribute("Path", prefix + name),
                    new XAttribute("Description", description)));
            }
            return element;
        }

        /// <summary>
        /// The first data set of the definition, run on its shared data source, as a table with one column
        /// per field.
        /// </summary>
        static string Render(XElement rdl, string name)
        {
            XElement dataSet = rdl.Descendants().First(e => e.Name.LocalName == "DataSet");
            string dataSource = dataSet.Descendants().First(e => e.Name.LocalName == "DataSourceName").Value;
            string reference = rdl.Descendants().Where(e => e.Name.LocalName == "DataSource" && (string)e.Attribute("Name") == dataSource)
                .Descendants().First(e => e.Name.LocalName == "DataSourceReference").Value;
            string query = dataSet.Descendants().First(e => e.Name.LocalName == "CommandText").Value;
            var fields = dataSet.Descendants().Where(e => e.Name.LocalName == "Field")
                .Select(f => new { Name = (string)f.Attribute("Name"), Column = f.Elements().First(e => e.Name.LocalName == "DataField").Value }).ToList();
            StringBuilder html = new StringBuilder();
            html.Append("<div class=\"report\"><h3>").Append(HttpUtility.HtmlEncode(name)).Append("</h3><table><tr>");
            foreach (var field in fields)
                html.Append("<th>").Append(HttpUtility.HtmlEncode(field.Name)).Append("</th>");
            html.Append("</tr>");
            using (SqlConnection connection = new SqlConnection(ConfigurationManager.AppSettings["DataSource:" + reference]))
            using (SqlCommand command = new SqlCommand(query, connection))
            {
                connection.Open();
                using (SqlDataReader reader = command.ExecuteReader())
                    while (reader.Read())
                    {
                        html.Append("<tr>");
                        foreach (var field in fields)
                            html.Append("<td>").Append(HttpUtility.HtmlEncode(Convert.ToString(reader[field.Column]))).Append("</td>");
                        html.Append("</tr>");
                    }
            }
            return html.Append("</table></div>").ToString();
        }
    }
}
