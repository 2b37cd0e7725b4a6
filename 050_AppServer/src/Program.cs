using System;
using System.Collections;
using System.Configuration;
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
    /// </summary>
    public class Program : ServiceBase
    {
        public const string ServerServiceName = "ELVILIX Server";

        private TcpChannel _channel;

        public Program()
        {
            ServiceName = ServerServiceName;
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
        }

        protected override void OnStop()
        {
            if (_channel != null)
            {
                ChannelServices.UnregisterChannel(_channel);
                _channel = null;
            }
        }
    }
}
