// Stamping provider (PAC) stand-in for this machine: not a real PAC and not the SAT's service. Plain HTTP on
// 127.0.0.1 at the port given on the command line; the program (Dalvatix CLS_PacBAL) calls it at the setting PacUrl.
//   POST <PacUrl>timbrar   body: a sealed CFDI 3.3 (cfdi:Comprobante) or withholding voucher (retenciones:Retenciones).
//     It checks the voucher's seal (Sello) against the certificate the voucher carries (Certificado, or Cert), whose
//     number must be the voucher's NoCertificado (or NumCert), over the voucher's original string; it refuses a broken
//     seal and a voucher already stamped (one that has a stamp, or whose seal it stamped before). It answers the voucher
//     with a tfd:TimbreFiscalDigital 1.1 added to its Complemento: a new UUID, the stamping date, the voucher's seal,
//     this service's certificate number and its own seal (SelloSAT) over the stamp's original string.
//   POST <PacUrl>cancelar  body: <Cancelacion UUID="..."/>. Cancels, once, a UUID this service stamped; refuses any other.
//   GET  <PacUrl>certificado  this service's certificate (DER, base64), to check its seals.
// A refusal answers HTTP 400 with the reason as text. The original string: "||" + the values of the attributes in
// document order (seals and certificates left out, spaces collapsed, empty ones skipped; complements and addenda left
// out) joined by "|" + "||". Its key and self-signed certificate are made at start; the stamps live in memory.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;
using System.Xml.Linq;

namespace PacStandIn
{
    static class Program
    {
        static readonly XNamespace Tfd = "http://www.sat.gob.mx/TimbreFiscalDigital";
        static readonly XNamespace Xsi = "http://www.w3.org/2001/XMLSchema-instance";
        static readonly string[] Unsealed = { "Sello", "Certificado", "Cert", "SelloSAT" };
        const string ProviderRfc = "AAA010101AAA";

        static readonly RSA Key = RSA.Create(2048);
        static X509Certificate2 Certificate;
        static string CertificateNumber;
        // UUID stamped -> cancelled; the seals of the vouchers stamped
        static readonly Dictionary<string, bool> Stamps = new Dictionary<string, bool>();
        static readonly HashSet<string> Seals = new HashSet<string>();

        class Refusal : Exception
        {
            public Refusal(string message) : base(message) { }
        }

        static int Main(string[] args)
        {
            if (args.Length != 1 || !int.TryParse(args[0], out int port))
            {
                Console.Error.WriteLine("usage: PacStandIn <port>");
                return 2;
            }
            CertificateNumber = "2" + RandomNumberGenerator.GetInt32(100000000, 999999999) + "0000000000";
            var request = new CertificateRequest("CN=PAC de pruebas, O=PAC de pruebas", Key, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1);
            Certificate = request.Create(request.SubjectName, X509SignatureGenerator.CreateForRSA(Key, RSASignaturePadding.Pkcs1),
                                         DateTimeOffset.Now.AddDays(-1), DateTimeOffset.Now.AddYears(4), Encoding.ASCII.GetBytes(CertificateNumber));
            var listener = new HttpListener();
            listener.Prefixes.Add($"http://127.0.0.1:{port}/");
            listener.Start();
            Console.WriteLine($"PAC stand-in on 127.0.0.1:{port}, certificate {CertificateNumber}");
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
            string operation = context.Request.Url.AbsolutePath.TrimEnd('/');
            operation = operation.Substring(operation.LastIndexOf('/') + 1);
            string body = new StreamReader(context.Request.InputStream, Encoding.UTF8).ReadToEnd();
            int status = 200;
            string reply;
            try
            {
                reply = (context.Request.HttpMethod, operation) switch
                {
                    ("POST", "timbrar") => Stamp(XDocument.Parse(body)),
                    ("POST", "cancelar") => Cancel(XDocument.Parse(body)),
                    ("GET", "certificado") => Convert.ToBase64String(Certificate.RawData),
                    _ => throw new Refusal($"Operación desconocida: {context.Request.HttpMethod} {operation}"),
                };
            }
            catch (Exception ex) when (ex is Refusal || ex is XmlException || ex is FormatException || ex is CryptographicException)
            {
                status = 400;
                reply = ex.Message;
            }
            Console.WriteLine($"{operation}: {status} {(status == 200 ? "" : reply)}");
            byte[] bytes = Encoding.UTF8.GetBytes(reply);
            context.Response.StatusCode = status;
            context.Response.ContentType = (status == 200 && reply.StartsWith("<") ? "text/xml" : "text/plain") + "; charset=utf-8";
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
        }

        static string Stamp(XDocument document)
        {
            XElement root = document.Root;
            bool cfdi = root.Name.LocalName == "Comprobante";
            if (!cfdi && root.Name.LocalName != "Retenciones") throw new Refusal("El documento no es un CFDI ni un comprobante de retenciones.");
            string seal = Value(root, "Sello");
            string number = Value(root, cfdi ? "NoCertificado" : "NumCert");
            X509Certificate2 certificate = X509CertificateLoader.LoadCertificate(Convert.FromBase64String(Value(root, cfdi ? "Certificado" : "Cert")));
            if (SatNumber(certificate) != number)
                throw new Refusal($"El número de certificado {number} no es el del certificado del comprobante.");
            if (!certificate.GetRSAPublicKey().VerifyData(Encoding.UTF8.GetBytes(OriginalString(root)), Convert.FromBase64String(seal),
                                                          HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1))
                throw new Refusal("El sello del comprobante no corresponde a su cadena original y su certificado.");
            lock (Stamps)
            {
                if (root.Descendants(Tfd + "TimbreFiscalDigital").Any() || Seals.Contains(seal)) throw new Refusal("El comprobante ya fue timbrado.");
                string uuid = Guid.NewGuid().ToString().ToUpperInvariant();
                var stamp = new XElement(Tfd + "TimbreFiscalDigital", new XAttribute(XNamespace.Xmlns + "tfd", Tfd), new XAttribute(XNamespace.Xmlns + "xsi", Xsi),
                    new XAttribute(Xsi + "schemaLocation", "http://www.sat.gob.mx/TimbreFiscalDigital http://www.sat.gob.mx/sitio_internet/cfd/TimbreFiscalDigital/TimbreFiscalDigitalv11.xsd"),
                    new XAttribute("Version", "1.1"), new XAttribute("UUID", uuid), new XAttribute("FechaTimbrado", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")),
                    new XAttribute("RfcProvCertif", ProviderRfc), new XAttribute("SelloCFD", seal), new XAttribute("NoCertificadoSAT", CertificateNumber));
                stamp.Add(new XAttribute("SelloSAT", Convert.ToBase64String(Key.SignData(Encoding.UTF8.GetBytes(OriginalString(stamp)), HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1))));
                XElement complement = root.Element(root.Name.Namespace + "Complemento");
                if (complement == null)
                {
                    complement = new XElement(root.Name.Namespace + "Complemento");
                    XElement addenda = root.Element(root.Name.Namespace + "Addenda");
                    if (addenda != null) addenda.AddBeforeSelf(complement); else root.Add(complement);
                }
                complement.Add(stamp);
                Stamps[uuid] = false;
                Seals.Add(seal);
            }
            return "<?xml version=\"1.0\" encoding=\"UTF-8\"?>" + root.ToString(SaveOptions.DisableFormatting);
        }

        static string Cancel(XDocument document)
        {
            string uuid = Value(document.Root, "UUID").ToUpperInvariant();
            lock (Stamps)
            {
                if (!Stamps.TryGetValue(uuid, out bool cancelled)) throw new Refusal($"El UUID {uuid} no fue timbrado por este PAC.");
                if (cancelled) throw new Refusal($"El UUID {uuid} ya está cancelado.");
                Stamps[uuid] = true;
            }
            return new XElement("Acuse", new XAttribute("UUID", uuid), new XAttribute("Fecha", DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")),
                                new XAttribute("Estatus", "Cancelado")).ToString(SaveOptions.DisableFormatting);
        }

        static string Value(XElement element, string name)
        {
            string value = (string)element.Attribute(name);
            if (string.IsNullOrEmpty(value)) throw new Refusal($"Falta el atributo {name} en {element.Name.LocalName}.");
            return value;
        }

        // The SAT's number of a certificate: the characters of its serial's bytes when they are digits, else the serial in hexadecimal.
        static string SatNumber(X509Certificate2 certificate)
        {
            string text = Encoding.ASCII.GetString(certificate.SerialNumberBytes.Span);
            return text.All(char.IsDigit) ? text : certificate.SerialNumber;
        }

        static string OriginalString(XElement element)
        {
            var values = new List<string>();
            Collect(element, values);
            return "||" + string.Join("|", values) + "||";
        }

        static void Collect(XElement element, List<string> values)
        {
            foreach (XAttribute a in element.Attributes())
            {
                if (a.IsNamespaceDeclaration || a.Name.Namespace != XNamespace.None || Unsealed.Contains(a.Name.LocalName)) continue;
                string value = Regex.Replace(a.Value.Trim(), @"\s+", " ");
                if (value != "") values.Add(value);
            }
            foreach (XElement child in element.Elements())
                if (child.Name.LocalName != "Complemento" && child.Name.LocalName != "Addenda") Collect(child, values);
        }
    }
}
