// Stand-in for xsp4, Mono's ASP.NET web server: Debian's mono-xsp4 4.2 can't start on Mono 6.8 (it needs
// TLS types that Mono.Security no longer has). This serves one ASP.NET application folder over HTTP on
// this machine through System.Web's own hosting API (ApplicationHost and an HttpWorkerRequest over
// HttpListener), so its pages, web services and handlers run as under xsp4.
// Usage: mono WebServer.exe --root <application folder> [--port 8080] [--address 127.0.0.1]
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Threading;
using System.Web;
using System.Web.Hosting;

public static class WebServer
{
    public static void Main(string[] args)
    {
        string root = ".", address = "127.0.0.1";
        int port = 8080;
        for (int i = 0; i + 1 < args.Length; i += 2)
        {
            if (args[i] == "--root") root = args[i + 1];
            else if (args[i] == "--port") port = int.Parse(args[i + 1]);
            else if (args[i] == "--address") address = args[i + 1];
        }
        root = Path.GetFullPath(root);
        // The host type is loaded in the application's domain from its bin folder.
        string bin = Path.Combine(root, "bin");
        Directory.CreateDirectory(bin);
        string self = typeof(WebServer).Assembly.Location;
        File.Copy(self, Path.Combine(bin, Path.GetFileName(self)), true);
        var host = (ApplicationServer)ApplicationHost.CreateApplicationHost(typeof(ApplicationServer), "/", root);
        string prefix = string.Format("http://{0}:{1}/", address, port);
        host.Listen(prefix);
        Console.WriteLine("Serving {0} at {1}", root, prefix);
        Thread.Sleep(Timeout.Infinite);
    }
}

/// <summary>Lives in the application's domain: takes the requests and hands each to ASP.NET.</summary>
public class ApplicationServer : MarshalByRefObject
{
    HttpListener listener;

    public override object InitializeLifetimeService() { return null; }

    public void Listen(string prefix)
    {
        listener = new HttpListener();
        listener.Prefixes.Add(prefix);
        listener.Start();
        new Thread(() =>
        {
            while (listener.IsListening)
            {
                var context = listener.GetContext();
                ThreadPool.QueueUserWorkItem(_ => Serve(context));
            }
        }) { IsBackground = true }.Start();
    }

    static void Serve(HttpListenerContext context)
    {
        try { HttpRuntime.ProcessRequest(new ListenerWorkerRequest(context)); }
        catch (Exception e) { Console.Error.WriteLine(e); try { context.Response.Close(); } catch (Exception) { } }
    }
}

/// <summary>One HTTP request as ASP.NET reads it, and its response written back to the listener.</summary>
public class ListenerWorkerRequest : HttpWorkerRequest
{
    readonly HttpListenerContext context;
    readonly HttpListenerRequest request;
    readonly HttpListenerResponse response;

    public ListenerWorkerRequest(HttpListenerContext context)
    {
        this.context = context;
        request = context.Request;
        response = context.Response;
    }

    public override string GetUriPath() { return request.Url.AbsolutePath; }
    public override string GetQueryString() { return request.Url.Query.TrimStart('?'); }
    public override string GetRawUrl() { return request.RawUrl; }
    public override string GetHttpVerbName() { return request.HttpMethod; }
    public override string GetHttpVersion() { return "HTTP/" + request.ProtocolVersion; }
    public override string GetRemoteAddress() { return request.RemoteEndPoint.Address.ToString(); }
    public override int GetRemotePort() { return request.RemoteEndPoint.Port; }
    public override string GetLocalAddress() { return request.LocalEndPoint.Address.ToString(); }
    public override int GetLocalPort() { return request.LocalEndPoint.Port; }
    public override string GetServerName() { return request.Url.Host; }
    public override string GetAppPath() { return HttpRuntime.AppDomainAppVirtualPath; }
    public override string GetAppPathTranslated() { return HttpRuntime.AppDomainAppPath; }
    public override string GetFilePath() { return request.Url.AbsolutePath.Substring(0, FileEnd()); }
    public override string GetFilePathTranslated() { return MapPath(GetFilePath()); }
    public override string GetPathInfo() { return request.Url.AbsolutePath.Substring(FileEnd()); }

    /// <summary>Where the file's part of the path ends: at the slash after its first dotted segment, as
    /// in "/Services/Service.asmx/Method", whose path info "/Method" names the web method.</summary>
    int FileEnd()
    {
        string path = request.Url.AbsolutePath;
        int dot = path.IndexOf('.');
        int slash = dot < 0 ? -1 : path.IndexOf('/', dot);
        return slash < 0 ? path.Length : slash;
    }

    public override string MapPath(string virtualPath)
    {
        string relative = virtualPath.StartsWith(GetAppPath(), StringComparison.Ordinal) ? virtualPath.Substring(GetAppPath().Length) : virtualPath;
        return Path.Combine(GetAppPathTranslated(), relative.TrimStart('/').Replace('/', Path.DirectorySeparatorChar));
    }

    public override string GetKnownRequestHeader(int index) { return request.Headers[GetKnownRequestHeaderName(index)]; }
    public override string GetUnknownRequestHeader(string name) { return request.Headers[name]; }

    public override string[][] GetUnknownRequestHeaders()
    {
        var headers = new List<string[]>();
        foreach (string name in request.Headers.AllKeys)
            if (GetKnownRequestHeaderIndex(name) < 0) headers.Add(new[] { name, request.Headers[name] });
        return headers.ToArray();
    }

    public override byte[] GetPreloadedEntityBody() { return null; }
    public override bool IsEntireEntityBodyIsPreloaded() { return false; }
    public override int ReadEntityBody(byte[] buffer, int size) { return request.InputStream.Read(buffer, 0, size); }

    public override void SendStatus(int statusCode, string statusDescription)
    {
        response.StatusCode = statusCode;
        response.StatusDescription = statusDescription;
    }

    public override void SendKnownResponseHeader(int index, string value) { SendUnknownResponseHeader(GetKnownResponseHeaderName(index), value); }

    public override void SendUnknownResponseHeader(string name, string value)
    {
        if (string.Equals(name, "Content-Length", StringComparison.OrdinalIgnoreCase)) return;
        if (string.Equals(name, "Content-Type", StringComparison.OrdinalIgnoreCase)) response.ContentType = value;
        else if (string.Equals(name, "Location", StringComparison.OrdinalIgnoreCase)) response.RedirectLocation = value;
        else response.Headers.Add(name, value);
    }

    public override void SendResponseFromMemory(byte[] data, int length) { response.OutputStream.Write(data, 0, length); }

    public override void SendResponseFromFile(string filename, long offset, long length)
    {
        using (var file = File.OpenRead(filename))
        {
            file.Seek(offset, SeekOrigin.Begin);
            var buffer = new byte[64 * 1024];
            for (long left = length < 0 ? file.Length - offset : length; left > 0;)
            {
                int n = file.Read(buffer, 0, (int)Math.Min(buffer.Length, left));
                if (n <= 0) break;
                response.OutputStream.Write(buffer, 0, n);
                left -= n;
            }
        }
    }

    public override void SendResponseFromFile(IntPtr handle, long offset, long length) { throw new NotSupportedException(); }
    public override void FlushResponse(bool finalFlush) { response.OutputStream.Flush(); }
    public override void EndOfRequest() { response.Close(); }
}
