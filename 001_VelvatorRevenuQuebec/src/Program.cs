/*
 * Sends one data file to a remote filing service from the command line and prints the result to
 * the console and, optionally, to a file. It reads command-line options, then pulls every setting
 * from an XML configuration file and a few header values from the XML data file. Three web-service
 * calls run in a fixed order. A directory service returns the URLs of the other two services, the
 * key service issues a transmission key for the file's MD5 hash, and the upload sends the raw file
 * bytes with that key. The optional output writer is passed to every print helper so console
 * output is mirrored.
 */
namespace Velvator.RevenuQuebec
{
    using Mono.Options;
    using System;
    using System.IO;
    using System.Net;
    using System.Security.Cryptography;
    using System.Text;
    using System.Windows.Forms;
    using System.Xml;
    using System.Xml.Serialization;

    static class Program
    {
        [STAThread]
        static void Main(string[] args)
        {
            // Options start as empty strings so that an option left out passes the later length
            // and IsNullOrEmpty checks as absent rather than null.
            string filename = string.Empty;
            string configFile = string.Empty;
            bool verbose = false;
            bool showhelp = false;
            string outputFile = string.Empty;
            StreamWriter oSWOutFile = null;

            // Names ending in "=" take a value that the lambda stores; the others are flags that
            // only set their bool.
            OptionSet p = new OptionSet()
              {
                  { "h|help", "Help, ",v => showhelp = true},
                  { "f|filename=", "Data Filename", v=> filename = v},
                  { "c|config=", "Configuration Filename", v=> configFile = v},
                  { "v|verbose", "Verbose, ",v => verbose = true},
                  { "o|output=", "Output file", v=> outputFile = v}
              };

            // Parse returns the arguments it did not recognise, and this call discards them.
            p.Parse(args);

            // Running with no arguments at all also prints the help, even without -h.
            if (showhelp || args.Length == 0)
            {
                Console.WriteLine("Intended usage:");
                p.WriteOptionDescriptions(Console.Out);

                return;
            }

            // Without -o, oSWOutFile stays null and the print helpers write to the console only.
            if (0 < outputFile.Length)
            {
                // A file that already exists at this path is overwritten.
                oSWOutFile = new StreamWriter(outputFile);
                // Output is written directly to the file when AutoFlush
                oSWOutFile.AutoFlush = true;
            }

            if (verbose) ConsoleOutputWriteLine(oSWOutFile, "Solutions Velvator, Communication Bridge with MRQ, v" + Application.ProductVersion);
            // Both files are required, but these checks run after the banner so that verbose mode
            // still shows the version.
            if (string.IsNullOrEmpty(filename))
            {
                ConsoleOutputWriteLine(oSWOutFile, "Data File was not specified.");

                return;
            }

            if (string.IsNullOrEmpty(configFile))
            {
                ConsoleOutputWriteLine(oSWOutFile, "Configuration File was not specified.");

                return;
            }

            //Read configuration
            string noTed = ReadParameter(configFile, "NoTed");
            // The same two values serve as network credentials and as session-context fields on
            // every service client below; a missing parameter throws from ReadParameter and ends
            // the run.
            string noUsager = ReadParameter(configFile, "NoUsager");

            if (verbose) ConsoleOutputWriteLine(oSWOutFile, "Loading XML file...");

            // Read xml file
            XmlDocument doc = new XmlDocument();
            // With no resolver, loading the data file fetches no external DTDs or entities.
            doc.XmlResolver = null;
            XmlNamespaceManager nsMgr = new XmlNamespaceManager(doc.NameTable);
            // XPath 1.0 does not apply a default namespace to unprefixed names, so the data file's
            // namespace is bound to the prefix m for the two queries below.
            nsMgr.AddNamespace("m", "http://www.mrq.gouv.qc.ca/T5");
            doc.Load(filename);
            // If the root is not m:Transmission, or it has no m:P child, the element is null and
            // the first later use throws.
            XmlElement oRootXmlElement = (XmlElement)doc.SelectSingleNode("m:Transmission", nsMgr);
            XmlElement oXmlElementP = (XmlElement)oRootXmlElement.SelectSingleNode("m:P", nsMgr);

            if (verbose) ConsoleOutputWriteLine(oSWOutFile, "Getting URLs from MRQ...");

            // Get URL from Annuaire
            Velvator.RevenuQuebec.Webservice.Annuaire.AnnuaireLogicielWse oAnnuaireWse
                = new Webservice.Annuaire.AnnuaireLogicielWse();
            // The directory URL comes from configuration, replacing whatever default the client
            // holds.
            oAnnuaireWse.Url = ReadParameter(configFile, "UrlAnnuaire");
            oAnnuaireWse.Credentials = new NetworkCredential(noTed, noUsager);
            oAnnuaireWse.ContexteSessionValue =
                new Webservice.Annuaire.ContexteSession();
            oAnnuaireWse.ContexteSessionValue.NoTed = noTed;
            oAnnuaireWse.ContexteSessionValue.NoUsager = noUsager;
            // The directory session uses the SystemSession code, while the key client below uses
            // the code of the service it calls.
            oAnnuaireWse.ContexteSessionValue.CodeService = ReadParameter(configFile, "SystemSession");
            oAnnuaireWse.ContexteSessionValue.NoVersionService = ReadParameter(configFile, "NoVersionService");
            oAnnuaireWse.ContexteSessionValue.IdPartenaire = ReadParameter(configFile, "IdPartenaire");
            oAnnuaireWse.ContexteSessionValue.IdLogiciel = ReadParameter(configFile, "IdLogiciel");
            oAnnuaireWse.ContexteSessionValue.NoSerieLogiciel = ReadParameter(configFile, "NoSerieLogiciel");

            // Both URLs are requested in one call, and the replies are matched back by CodeService
            // rather than by position.
            Webservice.Annuaire.ObtenirUrlService_IN oObtenirUrlServiceInKeyTransmission =
                new Webservice.Annuaire.ObtenirUrlService_IN()
                {
                    CodeService = ReadParameter(configFile, "SystemCleTransmission")
                };

            Webservice.Annuaire.ObtenirUrlService_IN oObtenirUrlServiceInFileTransmission =
                new Webservice.Annuaire.ObtenirUrlService_IN()
                {
                    CodeService = ReadParameter(configFile, "SystemTransmissionReleve")
                };

            Webservice.Annuaire.ObtenirUrlService_OUT[] oObtenirUrlServiceOuts = null;

            // The directory call is the only one wrapped in a handler; the key and upload calls
            // let exceptions escape Main.
            try
            {
                oObtenirUrlServiceOuts = oAnnuaireWse.ObtenirUrlsServices(
                    new Webservice.Annuaire.ObtenirUrlService_IN[] {
                    oObtenirUrlServiceInKeyTransmission, oObtenirUrlServiceInFileTransmission });
            }
            catch (System.Exception ex)
            {
                ConsoleOutputWriteLine(oSWOutFile, "Erreur lors de l'appel de Annuaire.AnnuaireLogicielWSE.ObtenirUrlsServices");
                ConsoleOutputWriteLine(oSWOutFile, "Source: " + ex.Source);
                ConsoleOutputWriteLine(oSWOutFile, "Message: " + ex.Message);

                return;
            }

            string noURLKeyTransmission = string.Empty;
            string noURLFileTransmission = string.Empty;
            // A code with no matching reply leaves its URL empty, and if a code comes back twice
            // the last reply wins.
            foreach (Webservice.Annuaire.ObtenirUrlService_OUT oObtenirUrlServiceOut in oObtenirUrlServiceOuts)
            {
                // Each comparison reloads the configuration file, because ReadParameter parses the
                // file anew on every call.
                if (oObtenirUrlServiceOut.CodeService == ReadParameter(configFile, "SystemCleTransmission"))
                    noURLKeyTransmission = oObtenirUrlServiceOut.UrlService;
                if (oObtenirUrlServiceOut.CodeService == ReadParameter(configFile, "SystemTransmissionReleve"))
                    noURLFileTransmission = oObtenirUrlServiceOut.UrlService;
            }

            if (verbose) ConsoleOutputWriteLine(oSWOutFile, "Requesting Transmission Key...");

            // Key Transmission
            Velvator.RevenuQuebec.Webservice.ObtentionCleTransmissionFichierCL.ObtentionCleTransmissionFichierCLWse oObtentionCleTransmissionFichierCLWse
                = new Webservice.ObtentionCleTransmissionFichierCL.ObtentionCleTransmissionFichierCLWse();
            oObtentionCleTransmissionFichierCLWse.Url = noURLKeyTransmission;
            oObtentionCleTransmissionFichierCLWse.Credentials = new NetworkCredential(noTed, noUsager);
            oObtentionCleTransmissionFichierCLWse.ContexteSessionValue =
                new Webservice.ObtentionCleTransmissionFichierCL.ContexteSession();
            oObtentionCleTransmissionFichierCLWse.ContexteSessionValue.NoTed = noTed;
            oObtentionCleTransmissionFichierCLWse.ContexteSessionValue.NoUsager = noUsager;
            oObtentionCleTransmissionFichierCLWse.ContexteSessionValue.CodeService = ReadParameter(configFile, "SystemCleTransmission");
            oObtentionCleTransmissionFichierCLWse.ContexteSessionValue.NoVersionService = ReadParameter(configFile, "NoVersionService");
            oObtentionCleTransmissionFichierCLWse.ContexteSessionValue.IdPartenaire = ReadParameter(configFile, "IdPartenaire");
            oObtentionCleTransmissionFichierCLWse.ContexteSessionValue.IdLogiciel = ReadParameter(configFile, "IdLogiciel");
            oObtentionCleTransmissionFichierCLWse.ContexteSessionValue.NoSerieLogiciel = ReadParameter(configFile, "NoSerieLogiciel");

            Velvator.RevenuQuebec.Webservice.ObtentionCleTransmissionFichierCL.ObtentionCle_IN oObtentionCleIN = new Webservice.ObtentionCleTransmissionFichierCL.ObtentionCle_IN();
            oObtentionCleIN.InfoFichier = new Webservice.ObtentionCleTransmissionFichierCL.InfoFichier();
            // The file name is sent exactly as typed on the command line, including any directory
            // part.
            oObtentionCleIN.InfoFichier.NomFichier = filename;
            // The hash is taken over the same ReadFile bytes that are uploaded later, so the file
            // must not change between the two reads.
            oObtentionCleIN.InfoFichier.MD5Fichier = CalculateMD5(filename);

            oObtentionCleIN.ED400 = new Webservice.ObtentionCleTransmissionFichierCL.ED400();
            // GetElementsByTagName matches on qualified name at any depth under P and takes the
            // first match; a missing element makes the index return null and the call throw.
            oObtentionCleIN.ED400.AnImpo = oXmlElementP.GetElementsByTagName("Annee")[0].InnerText;
            // Both the preparer's name and number come from the first Preparateur element under P.
            oObtentionCleIN.ED400.NomPrep
                = ((XmlElement)oXmlElementP.GetElementsByTagName("Preparateur")[0]).GetElementsByTagName("Nom1")[0].InnerText;
            oObtentionCleIN.ED400.NomRess = ReadParameter(configFile, "Ed400NomRess");
            oObtentionCleIN.ED400.NoPoste = ReadParameter(configFile, "Ed400NoPoste");
            oObtentionCleIN.ED400.NoPrep
                = ((XmlElement)oXmlElementP.GetElementsByTagName("Preparateur")[0]).GetElementsByTagName("No")[0].InnerText;
            oObtentionCleIN.ED400.NoTel = ReadParameter(configFile, "Ed400NoTel");
            oObtentionCleIN.ED400.TypeEnvoi = oXmlElementP.GetElementsByTagName("TypeEnvoi")[0].InnerText;
            oObtentionCleIN.ED400.TypeRelev = ReadParameter(configFile, "Ed400TypeRelev");

            if (verbose) ConsoleOutputWriteLine(oSWOutFile, "Using File Hash [" + oObtentionCleIN.InfoFichier.MD5Fichier + "]");

            Velvator.RevenuQuebec.Webservice.ObtentionCleTransmissionFichierCL.ObtentionCle_OUT oObtentionCleOUT
                = oObtentionCleTransmissionFichierCLWse.ObtenirCleTransmissionFichierCL(oObtentionCleIN);

            // A non-empty Messages array counts as refusal: each message is printed and nothing is
            // uploaded. A null or empty array lets the upload proceed.
            if (null != oObtentionCleOUT.Messages)
                if (0 < oObtentionCleOUT.Messages.Length)
                {
                    foreach (Webservice.ObtentionCleTransmissionFichierCL.Message oObtentionCLMessage in oObtentionCleOUT.Messages)
                        ConsoleOutputWriteLine
                            (
                                oSWOutFile,
                                "Id: " + oObtentionCLMessage.Id + Environment.NewLine
                                + "Type: " + oObtentionCLMessage.Type + Environment.NewLine
                                + oObtentionCLMessage.DescriptionFr
                            );

                    return;
                }

            if (verbose) ConsoleOutputWriteLine(oSWOutFile, "Transmitting file [" + oObtentionCleIN.InfoFichier.NomFichier + "]");

            // File Transmission
            Velvator.RevenuQuebec.Webservice.TransmissionFichierReleveCL.TransmissionFichierRelevesCLWse oTransmissionFichierRelevesCLWse
                = new Webservice.TransmissionFichierReleveCL.TransmissionFichierRelevesCLWse();
            oTransmissionFichierRelevesCLWse.RequireMtom = true;
            oTransmissionFichierRelevesCLWse.Url = noURLFileTransmission;
            oTransmissionFichierRelevesCLWse.Credentials = new NetworkCredential(noTed, noUsager);

            // In the shown @string type, Text is written as the XML text of a CleTransmission
            // element, so the key travels as a one-item array.
            oTransmissionFichierRelevesCLWse.CleTransmission = new Webservice.TransmissionFichierReleveCL.@string();
            oTransmissionFichierRelevesCLWse.CleTransmission.Text = new string[] { oObtentionCleOUT.CleTransmission };
            // The return code is not used; the outcome is judged only from the out parameters.
            String noCodeRetour
                = oTransmissionFichierRelevesCLWse.TransmettreFichierReleveCL
                (
                    ReadFile(filename),
                    out Velvator.RevenuQuebec.Webservice.TransmissionFichierReleveCL.Reference oReference,
                    out Velvator.RevenuQuebec.Webservice.TransmissionFichierReleveCL.Message[] oMessages
                );

            // Any non-null Messages array, even an empty one, takes this branch, so nothing else
            // is printed and the reference is skipped.
            if (null != oMessages)
                foreach (Velvator.RevenuQuebec.Webservice.TransmissionFichierReleveCL.Message oMessage in oMessages)
                    ConsoleOutputWriteLine
                        (
                            oSWOutFile,
                            "Id: " + oMessage.Id + Environment.NewLine
                            + "Type: " + oMessage.Type + Environment.NewLine
                            + oMessage.DescriptionFr
                        );
            else
            {
                if (verbose)
                {
                    ConsoleOutputWriteLine(oSWOutFile, "Success.");
                    ConsoleOutputWrite(oSWOutFile, "Reference Time: ");
                }

                // The reference time and number are printed even without verbose mode; verbose
                // adds labels with Write so each label shares a line with its value.
                ConsoleOutputWriteLine(oSWOutFile, oReference.DateHeureReference.ToString());

                if (verbose) ConsoleOutputWrite(oSWOutFile, "Reference Number: ");

                ConsoleOutputWriteLine(oSWOutFile, oReference.NoReference);
            }
        }

        /// <summary>
        /// Each call loads the whole file, takes the first Configuration element at any depth, and
        /// returns the text of its first descendant named parameter. For example,
        /// &lt;Configuration&gt;&lt;NoTed&gt;123&lt;/NoTed&gt;&lt;/Configuration&gt; gives "123"
        /// for "NoTed". A missing parameter throws ApplicationException, and a missing
        /// Configuration element throws on null.
        /// </summary>
        private static string ReadParameter(string filename, string parameter)
        {
            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            doc.Load(filename);
            XmlElement rootConfiguration = (XmlElement)doc.GetElementsByTagName("Configuration")[0];
            if (0 < rootConfiguration.GetElementsByTagName(parameter).Count)
            {
                return rootConfiguration.GetElementsByTagName(parameter)[0].InnerText;
            }
            else
                throw new ApplicationException("Parameter [" + parameter + "] does not exist.");
        }

        private static string CalculateMD5(byte[] content)
        {
            using (MD5 md5 = MD5.Create())
            {
                // Compute hash
                byte[] hash = md5.ComputeHash(content);

                // Hex export
                StringBuilder sb = new StringBuilder();
                // Each byte becomes two uppercase hex digits that are then lowercased, so 0xAB
                // gives "ab" and the 16-byte MD5 gives 32 characters.
                for (int i = 0; i < hash.Length; i++)
                    sb.Append(hash[i].ToString("X2"));

                return sb.ToString().ToLower();
            }
        }

        /// <summary>
        /// Reads go straight to BaseStream in 512-byte chunks, so the encoding argument never
        /// decodes anything and the bytes, including any byte-order mark, come out unchanged. For
        /// example, a 1300-byte file reads as 512, 512 and 276 bytes, then 0.
        /// </summary>
        private static byte[] ReadFile(string filename)
        {
            using (StreamReader sr = new StreamReader(filename, Encoding.GetEncoding("ISO-8859-1"), true))
            {
                using (MemoryStream ms = new MemoryStream())
                {
                    byte[] buffer = new byte[512];
                    int count = 0;
                    while ((count = sr.BaseStream.Read(buffer, 0, buffer.Length)) > 0)
                    {
                        ms.Write(buffer, 0, count);
                    }
                    return ms.ToArray();
                }
            }
        }

        private static String CalculateMD5(String filename)
        {
            // Hashes the same bytes ReadFile returns, not text decoded from them.
            return CalculateMD5(ReadFile(filename));
        }

        /// <summary>
        /// Every line goes to the console and, when an output file was opened, to that file as
        /// well; AutoFlush makes the file copy appear at once.
        /// </summary>
        private static void ConsoleOutputWriteLine(StreamWriter oSWOutFile, String text)
        {
            Console.WriteLine(text);
            if (null != oSWOutFile)
            {
                oSWOutFile.WriteLine(text);
            }
        }

        /// <summary>
        /// This helper mirrors output in the same way without a newline, so a label and the value
        /// printed after it share one line.
        /// </summary>
        private static void ConsoleOutputWrite(StreamWriter oSWOutFile, String text)
        {
            Console.Write(text);
            if (null != oSWOutFile)
            {
                oSWOutFile.Write(text);
            }
        }
    }
}
