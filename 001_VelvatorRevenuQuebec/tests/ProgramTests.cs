/*
 * Each test starts the services program with mono on an unused loopback port and waits for its
 * first output line. It then writes a temp copy of Configuration.xml whose ":8080/" addresses
 * point at that port. Each case runs Velvator.RevenuQuebec.exe with the arguments joined by spaces
 * and checks only what it prints to standard output. Dispose kills the server after each test.
 * DataFile and ConfigurationFor edit temp copies, so the shared Releves.xml and Configuration.xml
 * stay unchanged.
 */
namespace Velvator.RevenuQuebec.Tests
{
    using System;
    using System.Diagnostics;
    using System.IO;
    using System.Net;
    using System.Net.Sockets;
    using System.Text;
    using Xunit;

    // Runs the built Velvator.RevenuQuebec.exe against the stand-in services on a free loopback port.
    public class ProgramTests : IDisposable
    {
        static readonly Encoding Latin1 = Encoding.GetEncoding("ISO-8859-1");
        readonly Process server;
        readonly string config;

        public ProgramTests()
        {
            int port = FreePort();
            server = Start("RevenuQuebecServices.exe", port.ToString());
            // The server prints its line only after the listener has started, so blocking here
            // keeps the client from calling before the port answers.
            server.StandardOutput.ReadLine();
            config = ConfigurationFor(port);
        }

        public void Dispose()
        {
            server.Kill();
        }

        [Fact]
        public void HelpIsShownWithNoArgumentsOrWithH()
        {
            Assert.StartsWith("Intended usage:" + Environment.NewLine + "  -h, --help", Run());
            // -h wins even when a data file is also given.
            Assert.StartsWith("Intended usage:", Run("-h", "-f", "Releves.xml"));
        }

        [Fact]
        public void TransmissionPrintsTheReference()
        {
            string output = Path.GetTempFileName();
            string printed = Run("-f", "Releves.xml", "-c", config, "-o", output);
            string[] lines = printed.Split(new[] { Environment.NewLine }, StringSplitOptions.RemoveEmptyEntries);
            Assert.Equal(2, lines.Length);
            // The first printed line must parse as a date and the second holds the reference
            // number; the file given with -o must hold exactly what was printed.
            DateTime.Parse(lines[0]);
            Assert.Equal(printed, File.ReadAllText(output));

            // The server numbers uploads in sequence, so this second upload on the same server
            // must print a different reference number from the first.
            string verbose = Run("-v", "-f", DataFile("<Annee>2026", "<Annee>2025"), "-c", config);
            Assert.StartsWith("Solutions Velvator, Communication Bridge with MRQ, v", verbose);
            Assert.Contains("Requesting Transmission Key..." + Environment.NewLine, verbose);
            Assert.Contains("Success." + Environment.NewLine + "Reference Time: ", verbose);
            Assert.DoesNotContain("Reference Number: " + lines[1], verbose);
            Assert.Contains("Reference Number: ", verbose);
        }

        [Fact]
        public void MissingFilesAreReported()
        {
            Assert.Equal("Data File was not specified.", Run("-c", config).Trim());
            Assert.Equal("Configuration File was not specified.", Run("-f", "Releves.xml").Trim());
        }

        [Fact]
        public void KeyServiceMessagesStopTheUpload()
        {
            // Emptying the <No> element leaves NoPrep blank, so the key service answers with one
            // E002 message and only that message is printed.
            string printed = Run("-f", DataFile("<No>NP000001</No>", "<No></No>"), "-c", config);
            Assert.Equal("Id: E002" + Environment.NewLine + "Type: Erreur" + Environment.NewLine
                + "Le champ NoPrep de l'ED400 est obligatoire." + Environment.NewLine, printed);
        }

        [Fact]
        public void UnreachableDirectoryIsReported()
        {
            // A freshly freed port has no listener, so the directory call fails;
            // StringSplitOptions.None keeps the line positions fixed for the checks below.
            string[] lines = Run("-f", "Releves.xml", "-c", ConfigurationFor(FreePort())).Split(new[] { Environment.NewLine }, StringSplitOptions.None);
            Assert.Equal("Erreur lors de l'appel de Annuaire.AnnuaireLogicielWSE.ObtenirUrlsServices", lines[0]);
            Assert.StartsWith("Source: ", lines[1]);
            Assert.StartsWith("Message: ", lines[2]);
        }

        static int FreePort()
        {
            // Port 0 lets the system pick a free port, which is released again so the server can
            // bind it.
            TcpListener listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        static string ConfigurationFor(int port)
        {
            string path = Path.GetTempFileName();
            // Only ":8080/" is rewritten, so every service address in Configuration.xml must use
            // that port for this to take effect.
            File.WriteAllText(path, File.ReadAllText("Configuration.xml").Replace(":8080/", ":" + port + "/"));
            return path;
        }

        static string DataFile(string from, string to)
        {
            string path = Path.GetTempFileName();
            // Reading and writing as ISO-8859-1 keeps each accented character as one unchanged
            // byte.
            File.WriteAllText(path, File.ReadAllText("Releves.xml", Latin1).Replace(from, to), Latin1);
            return path;
        }

        static Process Start(string exe, string arguments)
        {
            // The working directory is the test output folder, so relative names such as
            // Releves.xml and the executables resolve there; arguments are joined unquoted, so
            // none may contain a space.
            ProcessStartInfo startInfo = new ProcessStartInfo("mono", exe + " " + arguments)
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
            };
            return Process.Start(startInfo);
        }

        static string Run(params string[] args)
        {
            using (Process program = Start("Velvator.RevenuQuebec.exe", string.Join(" ", args)))
            {
                // All output is read before waiting for exit, so the child cannot stall on a full
                // output pipe.
                string printed = program.StandardOutput.ReadToEnd();
                program.WaitForExit();
                return printed;
            }
        }
    }
}
