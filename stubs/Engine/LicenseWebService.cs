// Stand-in for the licence web service that the console calls (not part of the product): a SOAP 1.1
// endpoint on this machine for GenerateLicenseNew, UpdateProduct and ISRegisterUser. It always refuses:
// no licence is generated, no product update is registered, no user is registered.
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;

namespace EngineStandIn
{
    public static class LicenseWebService
    {
        const string Namespace = "http://RenvelinLicense.org/";

        public static void Start(string prefix)
        {
            HttpListener listener = new HttpListener();
            listener.Prefixes.Add(prefix);
            listener.Start();
            new Thread(delegate()
            {
                while (listener.IsListening)
                {
                    try
                    {
                        Answer(listener.GetContext());
                    }
                    catch (Exception e)
                    {
                        Console.WriteLine("licence service: " + e.Message);
                    }
                }
            }) { IsBackground = true }.Start();
        }

        public static string Refusal(string operation)
        {
            return operation == "GenerateLicenseNew" || operation == "GenerateLicense" ? "Incorrect License Key" : "False";
        }

        static void Answer(HttpListenerContext context)
        {
            // read to its end: the next request on a kept-alive connection starts after it
            using (StreamReader request = new StreamReader(context.Request.InputStream)) request.ReadToEnd();
            string operation = (context.Request.Headers["SOAPAction"] ?? "").Trim('"');
            operation = operation.Substring(operation.LastIndexOf('/') + 1);
            string body = operation == ""
                ? "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>No SOAPAction</faultstring></soap:Fault>"
                : "<" + operation + "Response xmlns=\"" + Namespace + "\"><" + operation + "Result>" + Refusal(operation) + "</" + operation + "Result></" + operation + "Response>";
            byte[] reply = Encoding.UTF8.GetBytes("<?xml version=\"1.0\" encoding=\"utf-8\"?><soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body>" + body + "</soap:Body></soap:Envelope>");
            context.Response.StatusCode = operation == "" ? 500 : 200;
            context.Response.ContentType = "text/xml; charset=utf-8";
            context.Response.ContentLength64 = reply.Length;
            context.Response.OutputStream.Write(reply, 0, reply.Length);
            context.Response.Close();
        }
    }
}
