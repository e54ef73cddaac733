// Stand-in for the maker's web services, which can't be had here. One console program on loopback serves:
//  - the shop, product and licence SOAP service (WebApi, contract WebApiServiceSoap, namespace
//    http://weatherdata.example/), see Shop.cs;
//  - the weather-data SOAP service (JalroniaWebApi, contract IWebApi, namespace http://tempuri.org/), see
//    Weather.cs;
//  - plain HTTP GET for the files under data/www (update listing and update files), see Serve below.
// Both SOAP services take SOAP 1.1 envelopes (BasicHttpBinding) on any path and are told apart by the body element.
//
// Start:  dotnet WebServices.dll <port> [<data folder>]
// It listens on http://127.0.0.1:<port>/, prints "listening <port>" once ready, then one line per call (the SOAP
// operation, or GET and the path). The data folder defaults to the "data" folder beside the program. A POST to
// /pay/<order id> (a test's own call) marks an order paid; nothing else does.
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml.Linq;

namespace WebServices
{
    internal sealed class ServiceFault : Exception
    {
        public ServiceFault(string message) : base(message) { }
    }

    internal static class Program
    {
        private static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        private static string dataPath;
        private static string baseAddress;
        private static Shop shop;
        private static Weather weather;

        private static int Main(string[] args)
        {
            int port = int.Parse(args[0], CultureInfo.InvariantCulture);
            dataPath = args.Length > 1 ? args[1] : Path.Combine(AppContext.BaseDirectory, "data");
            baseAddress = "http://127.0.0.1:" + port + "/";
            shop = new Shop(dataPath, baseAddress);
            weather = new Weather(dataPath);
            var listener = new HttpListener();
            listener.Prefixes.Add(baseAddress);
            listener.Start();
            new Thread(() =>
            {
                while (true)
                {
                    HttpListenerContext context = listener.GetContext();
                    ThreadPool.QueueUserWorkItem(_ => Serve(context));
                }
            }) { IsBackground = true }.Start();
            Console.WriteLine("listening " + port);
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }

        private static void Serve(HttpListenerContext context)
        {
            HttpListenerRequest request = context.Request;
            HttpListenerResponse response = context.Response;
            try
            {
                if (request.HttpMethod == "POST" && request.Url.AbsolutePath.StartsWith("/pay/", StringComparison.Ordinal))
                {
                    shop.SetPaid(Guid.Parse(request.Url.AbsolutePath.Substring(5)));
                    Send(response, 200, "text/plain", Encoding.UTF8.GetBytes("paid"));
                }
                else if (request.HttpMethod == "POST")
                    Send(response, 200, "text/xml; charset=utf-8", Encoding.UTF8.GetBytes(Dispatch(XDocument.Load(request.InputStream))));
                else
                {
                    Console.WriteLine("GET " + request.Url.AbsolutePath);
                    SendFile(response, request.Url.AbsolutePath.TrimStart('/'));
                }
            }
            catch (Exception ex)
            {
                var fault = new XElement(Soap + "Fault",
                    new XElement("faultcode", ex is ServiceFault ? "s:Client" : "s:Server"),
                    new XElement("faultstring", ex.Message));
                Send(response, 500, "text/xml; charset=utf-8", Encoding.UTF8.GetBytes(Envelope(fault)));
            }
        }

        // One operation per envelope: the body's first element names it, its children are the parameters.
        private static string Dispatch(XDocument envelope)
        {
            XElement call = envelope.Root.Element(Soap + "Body").Elements().First();
            string operation = call.Name.LocalName;
            Console.WriteLine(operation);
            var arguments = new Arguments(call);
            byte[] result;
            if (call.Name.Namespace == Shop.Namespace) result = shop.Call(operation, arguments);
            else if (call.Name.Namespace == Weather.Namespace) result = weather.Call(operation, arguments);
            else throw new ServiceFault("Unknown service " + call.Name.Namespace);
            XNamespace ns = call.Name.Namespace;
            return Envelope(new XElement(ns + (operation + "Response"),
                new XElement(ns + (operation + "Result"), Convert.ToBase64String(result))));
        }

        private static string Envelope(XElement body) =>
            new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "s", Soap), new XElement(Soap + "Body", body)).ToString(SaveOptions.DisableFormatting);

        // Files under data/www. Update files (www/updates) go out packed, as the client decrypts them; text files
        // have "{base}" replaced by this service's address.
        private static void SendFile(HttpListenerResponse response, string relativePath)
        {
            string root = Path.GetFullPath(Path.Combine(dataPath, "www"));
            string path = Path.GetFullPath(Path.Combine(root, relativePath));
            if (!path.StartsWith(root + Path.DirectorySeparatorChar, StringComparison.Ordinal) || !File.Exists(path))
            {
                Send(response, 404, "text/plain", Encoding.UTF8.GetBytes("not found"));
                return;
            }
            byte[] content = File.ReadAllBytes(path);
            if (path.EndsWith(".txt", StringComparison.Ordinal))
                content = Encoding.UTF8.GetBytes(Encoding.UTF8.GetString(content).Replace("{base}", baseAddress));
            if (relativePath.StartsWith("updates/", StringComparison.Ordinal)) content = Packing.Encrypt(content);
            Send(response, 200, "application/octet-stream", content);
        }

        private static void Send(HttpListenerResponse response, int status, string contentType, byte[] content)
        {
            response.StatusCode = status;
            response.ContentType = contentType;
            response.ContentLength64 = content.Length;
            response.OutputStream.Write(content, 0, content.Length);
            response.Close();
        }
    }

    // The parameters of a call: elements in the service's namespace, by name. An element left out (a Nothing
    // argument), or in another namespace, reads as null.
    internal sealed class Arguments
    {
        private readonly XElement call;

        public Arguments(XElement call) { this.call = call; }

        public string Text(string name) => call.Element(call.Name.Namespace + name)?.Value;

        public byte[] Bytes(string name) => Text(name) is string text ? Convert.FromBase64String(text) : null;

        public string Packed(string name) => Packing.Unpack(Bytes(name) ?? throw new ServiceFault(name + " is missing."));

        public Guid PackedGuid(string name) => Guid.Parse(Packed(name));
    }
}
