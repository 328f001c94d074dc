// Stand-in for the appointments web service that Global.AppService calls (Debian's xsp4 does not
// start): answers the SOAP 1.1 calls Retrieve(name) and Store(newDS) of http://tempuri.org/ with an
// HttpListener on 127.0.0.1. Store keeps the dataset under its DataSetName; Retrieve returns it.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Net;
using System.Security;
using System.Text;
using System.Threading;
using System.Xml;

namespace AppServiceStandIn
{
    public class Server
    {
        const string Tempuri = "http://tempuri.org/", Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        readonly Dictionary<string, DataSet> kept = new Dictionary<string, DataSet>();
        readonly HttpListener listener = new HttpListener();

        public Server(int port)
        {
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
        }

        static void Main(string[] args)
        {
            new Server(int.Parse(args[0])).Start();
            Console.WriteLine("Listening on 127.0.0.1:" + args[0]);
            Thread.Sleep(Timeout.Infinite);
        }

        public void Start()
        {
            listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        public void Stop()
        {
            listener.Close();
        }

        void Serve()
        {
            while (true)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (Exception) { return; }
                try { Answer(context); }
                catch (Exception e) { Reply(context, 500, "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" + SecurityElement.Escape(e.Message) + "</faultstring></soap:Fault>"); }
            }
        }

        void Answer(HttpListenerContext context)
        {
            XmlDocument request = new XmlDocument();
            request.Load(context.Request.InputStream);
            XmlElement call = (XmlElement)request.GetElementsByTagName("Body", Soap)[0].FirstChild;
            string body;
            if (call.LocalName == "Store")
            {
                // newDS holds the dataset's schema, then its rows as a diffgram.
                XmlElement newDS = call["newDS", Tempuri];
                DataSet ds = new DataSet();
                ds.ReadXmlSchema(new XmlNodeReader(newDS["schema", "http://www.w3.org/2001/XMLSchema"]));
                ds.ReadXml(new XmlNodeReader(newDS["diffgram", "urn:schemas-microsoft-com:xml-diffgram-v1"]), XmlReadMode.DiffGram);
                lock (kept) kept[ds.DataSetName] = ds;
                body = "<StoreResponse xmlns=\"" + Tempuri + "\" />";
            }
            else if (call.LocalName == "Retrieve")
            {
                DataSet ds;
                lock (kept) kept.TryGetValue(call["name", Tempuri].InnerText, out ds);
                // A prefix, not a default namespace, so that the dataset's own elements keep none.
                body = "<t:RetrieveResponse xmlns:t=\"" + Tempuri + "\"><t:RetrieveResult>" + (ds == null ? "" : Write(ds)) + "</t:RetrieveResult></t:RetrieveResponse>";
            }
            else
            {
                throw new InvalidOperationException("Unknown call " + call.LocalName);
            }
            Reply(context, 200, body);
        }

        static void Reply(HttpListenerContext context, int status, string body)
        {
            context.Response.StatusCode = status;
            byte[] bytes = Encoding.UTF8.GetBytes("<?xml version=\"1.0\" encoding=\"utf-8\"?><soap:Envelope xmlns:soap=\"" + Soap + "\"><soap:Body>" + body + "</soap:Body></soap:Envelope>");
            context.Response.ContentType = "text/xml; charset=utf-8";
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }

        // The dataset as a web service sends it: its schema, then its rows as a diffgram.
        static string Write(DataSet ds)
        {
            StringWriter schema = new StringWriter(), rows = new StringWriter();
            using (XmlWriter writer = XmlWriter.Create(schema, new XmlWriterSettings { OmitXmlDeclaration = true }))
                ds.WriteXmlSchema(writer);
            using (XmlWriter writer = XmlWriter.Create(rows, new XmlWriterSettings { OmitXmlDeclaration = true }))
                ds.WriteXml(writer, XmlWriteMode.DiffGram);
            return schema.ToString() + rows.ToString();
        }
    }
}
