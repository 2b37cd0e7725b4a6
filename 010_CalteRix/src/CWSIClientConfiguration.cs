/*
 * Builds the settings a CWSI websocket client needs from saved service connection settings and a
 * user name. The constructor composes the endpoint address, reads the server and client API
 * versions from assembly attributes, fills the custom header list and copies the reconnect limits.
 * Secret is read back from that header list.
 */
using System.Linq;
using System.Collections.Generic;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using Vellelia.CWSI.Domain.CommonApi.Assembly;
using Vellelia.CWSI.Infrastructure.Configuration.Utilities;

namespace CalteRix
{
    public class CWSIClientConfiguration : ICWSIClientConfiguration
    {
        public CWSIClientConfiguration(ServiceConnectionSettings settings, string userName)
        {
            string prefix;
            
            if (settings.SecureConnection)
            {
                prefix = "wss";
            }
            else
            {
                prefix = "ws";
            }

            var server = settings.Server.Split('/')[0];
            var port = settings.Port.ToString();
            string path;

            var pathStartIndex = settings.Server.IndexOf('/');

            if (pathStartIndex != -1)
            {
                path = settings.Server.Substring(pathStartIndex);
            }
            else
            {
                path = "";
            }

            Location = string.Format("{0}://{1}:{2}{3}", prefix, server, port, path);

            // The server version must be set here, before the headers are built, because its
            // string form becomes the ServerApiVersion header below.
            ServerApiVersion = AssemblyAttributeResolver<ServerApiVersionAttribute>.GetAttributeFromAssembly(typeof(ServerApiVersionAttribute).Assembly).Version;
            ClientApiVersion = AssemblyAttributeResolver<Vellelia.CWSI.Domain.ClientApi.Assembly.ClientApiVersionAttribute>.GetAttributeFromAssembly(typeof(Vellelia.CWSI.Domain.ClientApi.Assembly.ClientApiVersionAttribute).Assembly).Version;

            CustomHeaders = new List<KeyValuePair<string, string>>();
            KeyValuePair<string, string> keyvaluepair = new KeyValuePair<string, string>("UserName", userName);
            CustomHeaders.Add(keyvaluepair);

            keyvaluepair = new KeyValuePair<string, string>("ClientType", "Elvilix");
            CustomHeaders.Add(keyvaluepair);

            keyvaluepair = new KeyValuePair<string, string>("Description", "ELVILIX CWSI");
            CustomHeaders.Add(keyvaluepair);

            keyvaluepair = new KeyValuePair<string, string>("ServerApiVersion", ServerApiVersion.ToString());
            CustomHeaders.Add(keyvaluepair);

            keyvaluepair = new KeyValuePair<string, string>("Secret", "");
            CustomHeaders.Add(keyvaluepair);

            ReconnectAttempts = settings.ReconnectAttempts;
            ReconnectTimeout = settings.ReconnectTimeout;
        }

        public string Location { get; private set; }

        public string SubProtocol
        {
            get
            {
                return "cwsi";
            }
        }

        public List<KeyValuePair<string, string>> CustomHeaders { get; private set; }

        public byte ServerApiVersion { get; private set; }

        public string ClientApiVersion { get; private set; }

        public string Secret
        {
            get
            {
                // If no "Secret" entry is in the list, FirstOrDefault returns a default pair, so
                // this yields null.
                return CustomHeaders.FirstOrDefault(p => p.Key == "Secret").Value;
            }
        }

        public int ReconnectAttempts { get; private set; }
        public int ReconnectTimeout { get; private set; }
    }
}
