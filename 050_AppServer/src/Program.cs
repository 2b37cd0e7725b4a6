using System;
using System.Collections;
using System.Configuration;
using System.Diagnostics;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Channels.Tcp;
using System.ServiceProcess;
using System.Threading;

namespace AppServer
{
    /// <summary>
    /// The application server "ELVILIX Server": opens the TCP remoting channel on the port of
    /// AppServer/TCPChannel and publishes BrideLia.ClientServices (a well-known singleton at
    /// "ClientServices") and BrideLia.LicenseSession (client-activated), the two types the client
    /// and the service manager connect to. Started by the service control manager it runs as the
    /// service; started from a console it runs until Ctrl+C.
    /// It also acts on the settings the service manager writes to the AppServer section: a timer
    /// disposes the license sessions of clients that stopped their KeepAlive and, with logoutDelay,
    /// asks sessions idle past logoutDelayMinutes to close; writeToEventLog writes the start, stop
    /// and errors to the event log, and with it writeLoginsToEventLog the logins and logouts.
    /// </summary>
    public class Program : ServiceBase
    {
        public const string ServerServiceName = "ELVILIX Server";

        /// <summary>How often the license sessions are checked.</summary>
        private static readonly TimeSpan SessionCheckPeriod = TimeSpan.FromSeconds(15);

        private TcpChannel _channel;
        private IDictionary _settings;
        private Timer _sessionTimer;

        public Program()
        {
            ServiceName = ServerServiceName;
            // The start and stop are written by OnStart and OnStop when writeToEventLog is on.
            AutoLog = false;
        }

        public static void Main(string[] args)
        {
            if (Environment.UserInteractive || Type.GetType("Mono.Runtime") != null)
            {
                Program server = new Program();
                ManualResetEvent stopped = new ManualResetEvent(false);
                Console.CancelKeyPress += (sender, e) => { e.Cancel = true; stopped.Set(); };
                server.OnStart(args);
                Console.WriteLine("{0} listening on port {1}", ServerServiceName, server.Port);
                stopped.WaitOne();
                server.OnStop();
            }
            else
            {
                ServiceBase.Run(new Program());
            }
        }

        public int Port { get; private set; }

        protected override void OnStart(string[] args)
        {
            IDictionary settings = (IDictionary)ConfigurationManager.GetSection("AppServer");
            _settings = settings;
            AppDomain.CurrentDomain.UnhandledException += (sender, e) => WriteEventLog(e.ExceptionObject.ToString(), EventLogEntryType.Error);
            Port = Convert.ToInt32(settings["TCPChannel"]);

            Hashtable props = new Hashtable();
            props["port"] = Port;
            if (settings["useIpAddress"] != null)
                props["useIpAddress"] = settings["useIpAddress"];

            Hashtable formatter = new Hashtable();
            formatter["typeFilterLevel"] = "Full";
            BinaryServerFormatterSinkProvider serverSink = new BinaryServerFormatterSinkProvider(formatter, null);
            _channel = new TcpChannel(props, new BinaryClientFormatterSinkProvider(), serverSink);
            ChannelServices.RegisterChannel(_channel, false);

            RemotingConfiguration.RegisterWellKnownServiceType(typeof(BrideLia.ClientServices), "ClientServices", WellKnownObjectMode.Singleton);
            RemotingConfiguration.RegisterActivatedServiceType(typeof(BrideLia.LicenseSession));

            BrideLia.LicenseSession.SessionListChanged += OnSessionListChanged;
            _sessionTimer = new Timer(CheckSessions, null, SessionCheckPeriod, SessionCheckPeriod);
            WriteEventLog(ServerServiceName + " started on port " + Port, EventLogEntryType.Information);
        }

        protected override void OnStop()
        {
            if (_sessionTimer != null)
            {
                _sessionTimer.Dispose();
                _sessionTimer = null;
            }
            BrideLia.LicenseSession.SessionListChanged -= OnSessionListChanged;
            if (_channel != null)
            {
                ChannelServices.UnregisterChannel(_channel);
                _channel = null;
            }
            WriteEventLog(ServerServiceName + " stopped", EventLogEntryType.Information);
        }

        /// <summary>A setting of the AppServer section that is on; a missing key is off.</summary>
        private bool Setting(string key)
        {
            return Convert.ToBoolean(_settings[key] ?? false);
        }

        /// <summary>
        /// A client keeps its session alive every 5 seconds: a session without KeepAlive for over a
        /// minute belongs to a client that ended without logging off, and Dispose takes it off the
        /// list. With logoutDelay on, a logged-in session idle past logoutDelayMinutes is asked to
        /// close; the client shows the message and ends.
        /// </summary>
        private void CheckSessions(object state)
        {
            try
            {
                int minutes = Convert.ToInt32(_settings["logoutDelayMinutes"]);
                foreach (BrideLia.LicenseSession session in BrideLia.LicenseSession.GetSessionList().ToArray())
                {
                    if (session.MinutesSinceLastKeepAlive > 1)
                        session.Dispose();
                    else if (Setting("logoutDelay") && session.User != null && session.IdleTime > minutes)
                        session.ForceIdleClientToClose("You have been logged out by the " + ServerServiceName + ": the session was not used for more than " + minutes + " min.");
                }
            }
            catch (Exception ex)
            {
                WriteEventLog(ex.ToString(), EventLogEntryType.Error);
            }
        }

        private void OnSessionListChanged(ArrayList sessionList, BrideLia.LicenseSession session, bool login)
        {
            if (Setting("writeLoginsToEventLog") && session.User != null)
                WriteEventLog((login ? "Login: " : "Logout: ") + session + ", sessions: " + sessionList.Count, EventLogEntryType.Information);
        }

        private void WriteEventLog(string message, EventLogEntryType type)
        {
            if (Setting("writeToEventLog"))
                EventLog.WriteEntry(message, type);
        }
    }
}
