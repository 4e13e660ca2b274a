// Stand-in for Revenu Québec's web services, which can't be had here: the directory (S300), the
// transmission key service (S301) and the relevés upload (S302). It listens on 127.0.0.1 at the
// port given on its command line, reads the plain SOAP messages that the Velvator.RevenuQuebec
// clients send and computes each answer from the request. Keys are kept in memory only.
namespace RevenuQuebecServices
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Net;
    using System.Security.Cryptography;
    using System.Text.RegularExpressions;
    using System.Xml;
    using System.Xml.Linq;

    static class Program
    {
        static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        static readonly string[] Services = { "S300", "S301", "S302" };
        static readonly string[] Ed400Required = { "AnImpo", "NomPrep", "NomRess", "NoPrep", "NoTel", "TypeEnvoi", "TypeRelev" };
        static readonly Dictionary<string, string> md5ByKey = new Dictionary<string, string>();
        static int lastReference;

        static void Main(string[] args)
        {
            string prefix = "http://127.0.0.1:" + args[0] + "/";
            HttpListener listener = new HttpListener();
            listener.Prefixes.Add(prefix);
            listener.Start();
            Console.WriteLine("Listening on " + prefix);
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                XDocument request = XDocument.Load(context.Request.InputStream);
                XElement body = request.Root.Element(Soap + "Body").Elements().First();
                XNamespace n = body.Name.Namespace;
                XElement answer;
                switch (context.Request.Url.AbsolutePath.Trim('/'))
                {
                    case "S300": answer = Directory(body, n, prefix); break;
                    case "S301": answer = Key(body, n); break;
                    default: answer = Upload(request, body, n); break;
                }
                context.Response.ContentType = "text/xml; charset=utf-8";
                using (XmlWriter writer = XmlWriter.Create(context.Response.OutputStream))
                    new XElement(Soap + "Envelope", new XElement(Soap + "Body", answer)).Save(writer);
                context.Response.Close();
            }
        }

        // Each known service code is answered with this server's own endpoint for it.
        static XElement Directory(XElement body, XNamespace n, string prefix)
        {
            return new XElement(n + "ObtenirUrlsServicesResponse", new XElement(n + "ObtenirUrlsServicesResult",
                body.Descendants(n + "CodeService").Select(code => code.Value).Where(Services.Contains)
                    .Select(code => new XElement(n + "ObtenirUrlService_OUT",
                        new XElement(n + "CodeService", code), new XElement(n + "UrlService", prefix + code)))));
        }

        static XElement Key(XElement body, XNamespace n)
        {
            string md5 = (string)body.Descendants(n + "MD5Fichier").FirstOrDefault() ?? string.Empty;
            List<XElement> messages = new List<XElement>();
            if (!Regex.IsMatch(md5, "^[0-9a-fA-F]{32}$"))
                messages.Add(Message(n, "E001", "MD5Fichier doit compter 32 chiffres hexadécimaux."));
            foreach (string field in Ed400Required)
                if (string.IsNullOrWhiteSpace((string)body.Descendants(n + field).FirstOrDefault()))
                    messages.Add(Message(n, "E002", "Le champ " + field + " de l'ED400 est obligatoire."));
            if (0 < messages.Count)
                return new XElement(n + "ObtentionCle_OUT", new XElement(n + "Messages", messages));

            string key = Guid.NewGuid().ToString("N");
            md5ByKey[key] = md5.ToLowerInvariant();
            return new XElement(n + "ObtentionCle_OUT", new XElement(n + "CleTransmission", key));
        }

        static XElement Upload(XDocument request, XElement body, XNamespace n)
        {
            string key = (string)request.Descendants(n + "CleTransmission").FirstOrDefault() ?? string.Empty;
            byte[] file = Convert.FromBase64String((string)body.Element(n + "Fichier"));
            string md5;
            using (MD5 hasher = MD5.Create())
                md5 = string.Concat(hasher.ComputeHash(file).Select(b => b.ToString("x2")));

            XElement message = null;
            if (!md5ByKey.ContainsKey(key))
                message = Message(n, "E003", "La clé de transmission est inconnue.");
            else if (md5ByKey[key] != md5)
                message = Message(n, "E004", "Le fichier reçu ne correspond pas au MD5 donné avec la clé.");
            if (null != message)
                return new XElement(n + "TransmissionFichier_OUT", new XElement(n + "Messages", message));

            return new XElement(n + "TransmissionFichier_OUT", new XElement(n + "Reference",
                new XElement(n + "NoReference", (++lastReference).ToString("D9")),
                new XElement(n + "DateHeureReference", XmlConvert.ToString(DateTime.Now, XmlDateTimeSerializationMode.Local))));
        }

        static XElement Message(XNamespace n, string id, string text)
        {
            return new XElement(n + "Message",
                new XElement(n + "Id", id), new XElement(n + "Type", "Erreur"), new XElement(n + "DescriptionFr", text));
        }
    }
}
