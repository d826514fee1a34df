// Stand-in for xsp4, whose Debian 12 build does not start with its Mono:
// serves one ASP.NET site on 127.0.0.1 through System.Web's own hosting.
// Usage: MONO_PATH=<this folder> mono WebHost.exe <site folder> <port>
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Web;
using System.Web.Hosting;

public class Site : MarshalByRefObject
{
    public static void Main(string[] args)
    {
        var site = (Site)ApplicationHost.CreateApplicationHost(typeof(Site), "/", Path.GetFullPath(args[0]));
        site.Serve(int.Parse(args[1]));
    }

    public void Serve(int port)
    {
        var listener = new HttpListener();
        listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
        listener.Start();
        Console.WriteLine("listening on port " + port);
        while (true)
        {
            var context = listener.GetContext();
            using (var output = new StreamWriter(context.Response.OutputStream, new UTF8Encoding(false)))
                HttpRuntime.ProcessRequest(new Request(context, output));
            context.Response.Close();
        }
    }

    public override object InitializeLifetimeService() { return null; }
}

class Request : SimpleWorkerRequest
{
    readonly HttpListenerContext context;
    readonly byte[] body;

    public Request(HttpListenerContext context, TextWriter output)
        : base(context.Request.Url.AbsolutePath.TrimStart('/'), context.Request.Url.Query.TrimStart('?'), output)
    {
        this.context = context;
        var buffer = new MemoryStream();
        context.Request.InputStream.CopyTo(buffer);
        body = buffer.ToArray();
    }

    public override string GetHttpVerbName() { return context.Request.HttpMethod; }
    public override string GetKnownRequestHeader(int index) { return context.Request.Headers[GetKnownRequestHeaderName(index)]; }
    public override string GetUnknownRequestHeader(string name) { return context.Request.Headers[name]; }
    public override byte[] GetPreloadedEntityBody() { return body; }
    public override bool IsEntireEntityBodyIsPreloaded() { return true; }
    public override void SendStatus(int statusCode, string statusDescription) { context.Response.StatusCode = statusCode; }

    /// <summary>
    /// Only Content-Type and Location reach the response here, and every other header ASP.NET sets,
    /// such as Set-Cookie, is dropped. This is unlike xsp4, which sends them all.
    /// </summary>
    public override void SendKnownResponseHeader(int index, string value)
    {
        if (index == HeaderContentType) context.Response.ContentType = value;
        else if (index == HeaderLocation) context.Response.RedirectLocation = value;
    }
}
