/*
 * Drives the application server from outside, the way the client does. xUnit builds one
 * ServerFixture for the whole class, which starts a server process and hands out remote proxies,
 * and each test calls the server's objects through them. Because the same server serves every test
 * in the class, anything a test writes stays for the tests that run after it. That includes the
 * saved connection list and the Finnish language file, both of which land in the fixture's
 * temporary copy of the server.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Text;
using ValleRo;
using Xunit;

namespace AppServer.Tests
{
    /// <summary>
    /// The server's jobs as a client reaches them: over TCP remoting on loopback to the running
    /// "ELVILIX Server" process.
    /// </summary>
    public class AppServerTests : IClassFixture<ServerFixture>
    {
        /// <summary>
        /// The one fixture xUnit creates for this class; it is passed to every test's constructor.
        /// </summary>
        private readonly ServerFixture _server;

        public AppServerTests(ServerFixture server)
        {
            _server = server;
        }

        [Fact]
        public void DatabaseListIsReadAndSaved()
        {
            BrideLia.ClientServices services = _server.ClientServices();
            ConnectionList list = services.GetAvailableDatabases();
            // The shipped count is recorded first, so the later check depends only on the one
            // added connection and not on how many the build contains.
            int shipped = list.Count();
            Assert.NotNull(list.GetConnectionByName("ELVILIX"));

            list.AddConnection(new Connection("Second", "dbhost", Connection.SqlServerProvider, "user", "pw", "SECOND", false));
            services.SaveConnectionList(list);

            // These values are read back through new server calls rather than from the local list,
            // so they show what the server actually stored.
            Assert.Equal(shipped + 1, services.GetAvailableDatabases().Count());
            Connection saved = services.GetDatabaseConnection("Second");
            Assert.Equal("dbhost", saved.Host);
            Assert.Equal("SECOND", saved.DbName);
        }

        [Fact]
        public void ClientVersionCheckAcceptsNewerAndRefusesOlder()
        {
            BrideLia.ClientServices services = _server.ClientServices();
            // 2.11.3 is the lowest version accepted. A higher minor or major part passes even when
            // the later parts are lower, as 2.12.0 and 3.0.0 show.
            services.VerifyClientVersionNumberCompability("2.11.3");
            services.VerifyClientVersionNumberCompability("2.12.0");
            services.VerifyClientVersionNumberCompability("3.0.0");

            // 2.11.2 fails on the last part, while 2.10.9 fails on the minor part despite its
            // higher last part. So the parts are compared in order, not as one number.
            BxErrorMessageException refused = Assert.Throws<BxErrorMessageException>(() => services.VerifyClientVersionNumberCompability("2.11.2"));
            Assert.Equal("Client version too old for the application server. Please update your client to version 2.11.3 or newer.", refused.Message);
            Assert.Throws<BxErrorMessageException>(() => services.VerifyClientVersionNumberCompability("2.10.9"));
        }

        [Fact]
        public void BuiltClientsVersionPassesTheVersionCheck()
        {
            // The version the client gives at login (Application.ProductVersion).
            string client = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "031_BriraVio", "src", "bin", "Debug", "BriraVio.exe");
            // Nothing is asserted: the test passes as long as the check throws nothing for the
            // ProductVersion of the client built in Debug beside this project.
            _server.ClientServices().VerifyClientVersionNumberCompability(FileVersionInfo.GetVersionInfo(client).ProductVersion);
        }

        [Fact]
        public void UITextFileIsReadInTheLanguageAskedForWithEnglishFallback()
        {
            const string fileName = "TalbedexUILangData.xml";
            // The XML declares utf-16 and is written with Encoding.Unicode (UTF-16) to match, so
            // the server's string answer can be compared with the exact text.
            string finnish = "<?xml version=\"1.0\" encoding=\"utf-16\"?><BXBLANG version=\"2.11.3\" language=\"Finnish\"><SERVER_SIDE /><CLIENT_SIDE /></BXBLANG>";
            // The folder is made inside the fixture's copy of the server; CreateDirectory does
            // nothing if the folder already exists.
            string dir = Path.Combine(_server.ServerDir, "Languages", "Finnish");
            Directory.CreateDirectory(dir);
            File.WriteAllText(Path.Combine(dir, fileName), finnish, Encoding.Unicode);

            BrideLia.ClientServices services = _server.ClientServices();
            Assert.Equal(finnish, services.ReadTextFileFromServer(fileName, "Finnish"));

            // No German file is written, so the answer is expected to be the English file, and it
            // must match that file's text in the server's copy exactly.
            string english = services.ReadTextFileFromServer(fileName, "German");
            Assert.Contains("language=\"English\"", english);
            Assert.Equal(english, File.ReadAllText(Path.Combine(_server.ServerDir, "Languages", "English", fileName), Encoding.Unicode));
        }

        [Fact]
        public void LicenseSessionLogsInQueuesMessagesAndIsForcedToClose()
        {
            BrideLia.LicenseSession session = _server.NewLicenseSession();
            ValleRo.RenleRo.User user = new ValleRo.RenleRo.User("Test User", 7);
            user.UserID = "tuser";
            session.Login(user, "ELVILIX", "tcp://client");

            Assert.Equal("tuser", session.User.UserID);
            Assert.Equal("ELVILIX", session.DatabaseName);
            Assert.Equal("tcp://client", session.ClientURL);
            // ToString shows the user ID in brackets followed by the database name.
            Assert.Contains("[tuser] / ELVILIX", session.ToString());

            // Messages come back first in, first out, and TakeClientMessage gives null once the
            // queue is empty.
            session.ShowClientMessage("first");
            session.ShowClientMessage("second");
            Assert.Equal("first", session.TakeClientMessage());
            Assert.Equal("second", session.TakeClientMessage());
            Assert.Null(session.TakeClientMessage());

            Assert.False(session.ForcedToClose);
            // Forcing a close only sets the flag and keeps the text; the session can still be read
            // afterwards.
            session.ForceIdleClientToClose("Closed by the administrator");
            Assert.True(session.ForcedToClose);
            Assert.Equal("Closed by the administrator", session.ForcedToCloseMessage);
        }

        [Fact]
        public void ProtectionKeyEvaluationOptionsAreReadThroughClientServices()
        {
            // With the shipped setup the server reports that no license key is present, and it
            // gives fixed position and function counts rather than unlimited ones.
            VeltaRia.TOptions options = _server.ClientServices().GetSAMModuleOptions();
            Assert.True(options.NoLicenseKey);
            Assert.Equal(15, options.PositionCount);
            Assert.Equal(20, options.FunctionCount);
            Assert.True(options.ELVILIX);
            Assert.False(options.InfinitePositionsAndFunctions);
        }
    }
}
