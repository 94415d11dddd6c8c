// Licence web service stand-in (not the maker's service): answers the SOAP 1.1 contract of 007's client
// mx/com/minetra/www/Service.vb (namespace http://tempuri.org/, SOAPAction "http://tempuri.org/<operation>") on
// 127.0.0.1 at the port given on the command line. It refuses every call: a request for one of the contract's
// operations gets HTTP 500 with a soap:Server fault "Licencia rechazada..." (with the empty detail element that marks
// a fault of the body, not of a header); anything else gets a soap:Client fault.
// It keeps no licences, keys or projects, so nothing can pass the licence check through it.
using System;
using System.IO;
using System.Net;
using System.Security;
using System.Text;
using System.Xml;

namespace LicenseServiceStandIn
{
    static class Program
    {
        const string Tns = "http://tempuri.org/";
        const string SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";

        // The operations of Service.vb.
        static readonly string[] Operations =
        {
            "HelloWorld", "GetLicenseOwner", "CreateProject", "UpdateProjectVersion", "GetProjects", "GetLicense",
            "CanCreateNewProject", "VerifyLicenseExpiration", "SaveSecurityInfo", "RecoverSecurityCode",
            "GetMinetraConnectionInfo", "GetDatabaseUse", "DeleteProject", "GetProject", "GetProjectByCode",
            "LoadBlacklist", "ExistsRFC", "ListasRFC", "CreateDemoLicense", "GetSatelliteSerialKey", "RegisterSatellite",
            "UnregisterSatellite", "SatelliteSerialIsValidForRegister", "RegisterSatelliteSerialKey", "GetProjectSerialKey",
            "GetTrainingSatellites", "CreateTrainingProject", "GetObtenerVersion", "GetVersionByLicenseAndProject",
            "GetObtenerUrlDescarga", "GetFoliosLicense", "SetFoliosLicense", "GetFoliosDescargados", "SaveInfoCambioCFDI33",
        };

        static int Main(string[] args)
        {
            if (args.Length != 1 || !int.TryParse(args[0], out int port))
            {
                Console.Error.WriteLine("usage: LicenseServiceStandIn <port>");
                return 2;
            }
            var listener = new HttpListener();
            listener.Prefixes.Add($"http://127.0.0.1:{port}/");
            listener.Start();
            Console.WriteLine($"licence service stand-in on 127.0.0.1:{port}");
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                try { Answer(context); }
                catch (Exception ex) { Console.Error.WriteLine(ex.Message); }
                finally { context.Response.Close(); }
            }
        }

        static void Answer(HttpListenerContext context)
        {
            string action = (context.Request.Headers["SOAPAction"] ?? "").Trim('"');
            string operation = action.StartsWith(Tns) ? action.Substring(Tns.Length) : "";
            string body = new StreamReader(context.Request.InputStream, Encoding.UTF8).ReadToEnd();
            string fault;
            string code = "soap:Client";
            if (context.Request.HttpMethod != "POST" || Array.IndexOf(Operations, operation) < 0)
                fault = $"Operación desconocida: '{action}'";
            else if (BodyOperation(body) != operation)
                fault = $"El cuerpo del mensaje no corresponde a la operación {operation}";
            else
            {
                code = "soap:Server";
                fault = $"Licencia rechazada: este servicio de licencias no reconoce ninguna licencia ({operation})";
            }
            Console.WriteLine($"{operation}: {fault}");
            byte[] reply = Encoding.UTF8.GetBytes(
                "<?xml version=\"1.0\" encoding=\"utf-8\"?>" +
                $"<soap:Envelope xmlns:soap=\"{SoapNs}\"><soap:Body><soap:Fault>" +
                $"<faultcode>{code}</faultcode><faultstring>{SecurityElement.Escape(fault)}</faultstring><detail />" +
                "</soap:Fault></soap:Body></soap:Envelope>");
            context.Response.StatusCode = 500;
            context.Response.ContentType = "text/xml; charset=utf-8";
            context.Response.ContentLength64 = reply.Length;
            context.Response.OutputStream.Write(reply, 0, reply.Length);
        }

        // Local name of the first element in the SOAP body when it is in the contract's namespace, else "".
        static string BodyOperation(string envelope)
        {
            try
            {
                var doc = new XmlDocument();
                doc.LoadXml(envelope);
                var ns = new XmlNamespaceManager(doc.NameTable);
                ns.AddNamespace("soap", SoapNs);
                XmlNode first = doc.SelectSingleNode("/soap:Envelope/soap:Body/*", ns);
                return first != null && first.NamespaceURI == Tns ? first.LocalName : "";
            }
            catch (XmlException) { return ""; }
        }
    }
}
