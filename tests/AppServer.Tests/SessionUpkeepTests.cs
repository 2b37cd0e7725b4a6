using System;
using System.IO;
using System.Linq;
using System.Threading;
using Xunit;

namespace AppServer.Tests
{
    /// <summary>
    /// The server with what the manager's Settings can turn on: idle logout after 1 minute, and the
    /// event log with the logins.
    /// </summary>
    public sealed class SettingsOnServerFixture : ServerFixture
    {
        public SettingsOnServerFixture()
            : base("logoutDelay", "True", "logoutDelayMinutes", "1", "writeToEventLog", "True", "writeLoginsToEventLog", "True")
        {
        }
    }

    /// <summary>
    /// The server's timer over the license sessions, with the shipped settings (all off). A client
    /// sends KeepAlive every 5 seconds; these tests do it for the sessions that stay.
    /// </summary>
    public class SessionCleanupTests : IClassFixture<ServerFixture>
    {
        private readonly ServerFixture _server;

        public SessionCleanupTests(ServerFixture server)
        {
            _server = server;
        }

        [Fact]
        public void SessionOfAClientThatStoppedItsKeepAliveLeavesTheList()
        {
            BrideLia.LicenseSession gone = _server.LoggedInSession("gone");
            BrideLia.LicenseSession alive = _server.LoggedInSession("alive");
            BrideLia.ClientServices services = _server.ClientServices();
            Func<string> names = () => string.Join(",", services.GetLicenseSessionList().Cast<object>());

            DateTime until = DateTime.Now.AddMinutes(4);
            while (names().Contains("[gone]") && DateTime.Now < until)
            {
                alive.KeepAlive();
                Thread.Sleep(5000);
            }
            Assert.DoesNotContain("[gone]", names());
            Assert.Contains("[alive]", names());

            // Idle for over a minute, but logoutDelay and the event log are off.
            Assert.False(alive.ForcedToClose);
            Assert.False(Directory.Exists(_server.EventLogDir));
        }
    }

    public class SettingsOnTests : IClassFixture<SettingsOnServerFixture>
    {
        private readonly ServerFixture _server;

        public SettingsOnTests(SettingsOnServerFixture server)
        {
            _server = server;
        }

        [Fact]
        public void IdleSessionIsToldToClose()
        {
            BrideLia.LicenseSession session = _server.LoggedInSession("idle");
            DateTime until = DateTime.Now.AddMinutes(4);
            while (!session.ForcedToClose && DateTime.Now < until)
            {
                session.KeepAlive();
                Thread.Sleep(5000);
            }
            Assert.True(session.ForcedToClose);
            Assert.Equal("You have been logged out by the ELVILIX Server: the session was not used for more than 1 min.", session.ForcedToCloseMessage);
        }

        [Fact]
        public void StartLoginAndLogoutAreWrittenToTheEventLog()
        {
            _server.LoggedInSession("logged").Dispose();

            string log = string.Join("\n", Directory.GetFiles(_server.EventLogDir, "*.log", SearchOption.AllDirectories).Select(File.ReadAllText));
            Assert.Contains("ELVILIX Server started on port " + _server.Port, log);
            Assert.Contains("Login: Test User [logged] / ELVILIX", log);
            Assert.Contains("Logout: Test User [logged] / ELVILIX", log);
        }
    }
}
