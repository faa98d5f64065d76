using System;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;

// Serves a web service on this machine: its WSDL (with "URL" replaced by the served address) at ?WSDL,
// and each SOAP request POSTed to it answered by the given function. Also built into ActivityLibrary.Tests.
static class WsdlServer
{
    public static HttpListener Serve(string url, string wsdl, string soapContentType, Func<string, string> answer)
    {
        var listener = new HttpListener();
        listener.Prefixes.Add(url);
        listener.Start();
        new Thread(() =>
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); } catch (Exception) { return; }
                string body = wsdl.Replace("URL", url);
                if (context.Request.HttpMethod == "POST")
                {
                    body = answer(new StreamReader(context.Request.InputStream).ReadToEnd());
                    context.Response.ContentType = soapContentType;
                }
                else if (context.Request.Url.Query.ToUpperInvariant() != "?WSDL")
                {
                    context.Response.StatusCode = 404;
                    body = "";
                }
                byte[] bytes = Encoding.UTF8.GetBytes(body);
                context.Response.OutputStream.Write(bytes, 0, bytes.Length);
                context.Response.Close();
            }
        }) { IsBackground = true }.Start();
        return listener;
    }
}
