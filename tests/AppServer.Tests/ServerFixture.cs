/*
 * Runs one application server process per fixture and gives tests remote proxies to it. The
 * constructor copies the built server to a new temporary folder and rewrites its config with the
 * port and any extra key/value pairs. It then starts the process and polls until the port accepts
 * connections. Only after that does it register the client TCP channel, which ClientServices,
 * NewLicenseSession and LoggedInSession all go through. Dispose undoes these steps in turn: it
 * unregisters the channel, ends the process and deletes the folder.
 */
using System;
using System.Collections;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Channels.Tcp;
using System.Threading;
using System.Xml;

namespace AppServer.Tests
{
    /// <summary>
    /// Starts the application server from a copy of its build output, with AppServer/TCPChannel
    /// set to a free loopback port, and opens the client's channel (typeFilterLevel Full, as the
    /// client has) so the tests reach the server's objects over TCP. Mono writes the server's
    /// event log to files under EventLogDir.
    /// </summary>
    public class ServerFixture : IDisposable
    {
        /// <summary>
        /// Handle to the server process; its output is drained while it runs, and Dispose ends it.
        /// </summary>
        private readonly Process _server;
        /// <summary>
        /// The channel is registered for the whole AppDomain, so Dispose must unregister it before
        /// another fixture's channel can take its place.
        /// </summary>
        private readonly TcpChannel _channel;

        public string ServerDir { get; }
        public int Port { get; }
        public string Url { get { return "tcp://localhost:" + Port; } }
        public string EventLogDir { get { return Path.Combine(ServerDir, "eventlog"); } }

        /// <summary>
        /// xUnit builds class fixtures through this parameterless constructor; it changes only the
        /// port in the shipped config.
        /// </summary>
        public ServerFixture() : this(new string[0])
        {
        }

        /// <param name="settings">AppServer keys and values set in the server's config.</param>
        protected ServerFixture(params string[] settings)
        {
            // Walks four folders up from the test output to the folder that holds 050_AppServer,
            // where the Debug build of the server is expected.
            string root = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."));
            string built = Path.Combine(root, "050_AppServer", "src", "bin", "Debug");
            // The "N" format gives 32 hex digits with no hyphens. Every fixture gets its own
            // folder, so config edits and server writes never touch the build output.
            ServerDir = Path.Combine(Path.GetTempPath(), "appserver-" + Guid.NewGuid().ToString("N"));
            CopyDirectory(built, ServerDir);

            Port = FreePort();
            string config = Path.Combine(ServerDir, "ELVILIX Server.exe.config");
            XmlDocument doc = new XmlDocument();
            doc.Load(config);
            ((XmlElement)doc.SelectSingleNode("/configuration/AppServer/add[@key='TCPChannel']")).SetAttribute("value", Port.ToString());
            // Settings come in key, value pairs; for example ("logoutDelay", "True") sets the
            // value of add[@key='logoutDelay'] to True. The array length must be even, and each
            // key must already exist in the config.
            for (int i = 0; i < settings.Length; i += 2)
                ((XmlElement)doc.SelectSingleNode("/configuration/AppServer/add[@key='" + settings[i] + "']")).SetAttribute("value", settings[i + 1]);
            doc.Save(config);

            string exe = Path.Combine(ServerDir, "ELVILIX Server.exe");
            // The Mono.Runtime type exists only under Mono, where the exe is run through the mono
            // host; the path is quoted because the file name has a space.
            ProcessStartInfo start = Type.GetType("Mono.Runtime") != null
                ? new ProcessStartInfo("mono", "\"" + exe + "\"")
                : new ProcessStartInfo(exe);
            start.WorkingDirectory = ServerDir;
            start.UseShellExecute = false;
            // Output and error are read asynchronously by no-op handlers, so the pipes keep
            // draining and the server never blocks on a full pipe.
            start.RedirectStandardOutput = true;
            start.RedirectStandardError = true;
            start.EnvironmentVariables["MONO_IOMAP"] = "all";
            start.EnvironmentVariables["MONO_EVENTLOG_TYPE"] = "local:" + EventLogDir;
            _server = Process.Start(start);
            _server.OutputDataReceived += (s, e) => { };
            _server.ErrorDataReceived += (s, e) => { };
            _server.BeginOutputReadLine();
            _server.BeginErrorReadLine();
            // The client channel is registered only once the server is listening; if the wait
            // throws, the constructor fails before any channel exists.
            WaitForPort();

            Hashtable props = new Hashtable();
            // Port 0 lets the channel listen on a port the OS picks, so the server can call back
            // into objects passed from the client. The name includes the server port so that two
            // fixtures alive in one process don't clash on channel names.
            props["port"] = 0;
            props["name"] = "client-" + Port;
            Hashtable formatter = new Hashtable();
            formatter["typeFilterLevel"] = "Full";
            _channel = new TcpChannel(props, new BinaryClientFormatterSinkProvider(), new BinaryServerFormatterSinkProvider(formatter, null));
            ChannelServices.RegisterChannel(_channel, false);
        }

        public BrideLia.ClientServices ClientServices()
        {
            // GetObject only builds a proxy to the object published at that URI; nothing crosses
            // the network until the first method call.
            return (BrideLia.ClientServices)Activator.GetObject(typeof(BrideLia.ClientServices), Url + "/ClientServices");
        }

        public BrideLia.LicenseSession NewLicenseSession()
        {
            // UrlAttribute makes this a client-activated creation on the server, so each call
            // yields a separate session object there.
            return (BrideLia.LicenseSession)Activator.CreateInstance(typeof(BrideLia.LicenseSession), null,
                new object[] { new System.Runtime.Remoting.Activation.UrlAttribute(Url) });
        }

        /// <summary>A new license session of the server, logged in as the user with this ID.</summary>
        public BrideLia.LicenseSession LoggedInSession(string userId)
        {
            BrideLia.LicenseSession session = NewLicenseSession();
            // Only the ID varies between callers, which lets session lists and log lines tell
            // sessions apart by the bracketed ID.
            ValleRo.RenleRo.User user = new ValleRo.RenleRo.User("Test User", 7);
            user.UserID = userId;
            session.Login(user, "ELVILIX", "tcp://client");
            return session;
        }

        private void WaitForPort()
        {
            // The budget is 60 seconds with a 200 ms pause after each refused attempt, which comes
            // to about 300 tries.
            DateTime until = DateTime.Now.AddSeconds(60);
            while (DateTime.Now < until)
            {
                // This is checked first on each round, so a server that crashed fails at once with
                // its exit code instead of after the full minute.
                if (_server.HasExited)
                    throw new InvalidOperationException("The server ended with code " + _server.ExitCode);
                try
                {
                    using (TcpClient client = new TcpClient())
                    {
                        // A connect that succeeds means the server is listening; disposing the
                        // client closes the probe connection.
                        client.Connect(IPAddress.Loopback, Port);
                        return;
                    }
                }
                catch (SocketException)
                {
                    Thread.Sleep(200);
                }
            }
            throw new TimeoutException("The server did not open port " + Port);
        }

        private static int FreePort()
        {
            // Binding to port 0 makes the OS assign a free port; the number is read back and the
            // listener stopped, so the server can bind that port.
            TcpListener listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        private static void CopyDirectory(string from, string to)
        {
            Directory.CreateDirectory(to);
            foreach (string file in Directory.GetFiles(from))
                File.Copy(file, Path.Combine(to, Path.GetFileName(file)));
            foreach (string dir in Directory.GetDirectories(from))
                CopyDirectory(dir, Path.Combine(to, Path.GetFileName(dir)));
        }

        public void Dispose()
        {
            ChannelServices.UnregisterChannel(_channel);
            try
            {
                if (!_server.HasExited)
                    _server.Kill();
                // Waits up to 5 seconds. InvalidOperationException, which Process throws when
                // there is no process to act on, is swallowed so that cleanup continues.
                _server.WaitForExit(5000);
            }
            catch (InvalidOperationException)
            {
            }
            try
            {
                // A folder that can't be deleted is left in the temp directory rather than failing
                // the run.
                Directory.Delete(ServerDir, true);
            }
            catch (IOException)
            {
            }
        }
    }
}
