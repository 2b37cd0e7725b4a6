/*
 * Tests CommonInterface with a driver it loads by reflection from the file named in the selected
 * device, here this test assembly. Driver's static Files and Opens show what passed through that
 * driver. User answers every callback without doing anything: message boxes return OK so no UI
 * blocks, and Ended counts end-of-process calls. Connect prepares a CommonInterface with cleared
 * files and a selected device, and the last test layers the CMXPPC communication driver on top of
 * it.
 */
using System;
using System.Text;
using System.Windows.Forms;
using DordaLixInterface;
using TeldaBex;
using ValtaRa;
using ValleRo.Communication;
using Xunit;

namespace Calibrator.Tests
{
    public class CommonInterfaceTests
    {
        private sealed class User : ICommonInterfaceUser
        {
            /// <summary>
            /// Counts CommonInterface_EndProcess calls; closing a connection is expected to raise
            /// it by exactly one.
            /// </summary>
            public int Ended;
            public void CommonInterface_StartSending() { }
            public void CommonInterface_SendStatus(CalnProcedure calnProcedure, int index, bool success) { }
            public void CommonInterface_StartReceiving() { }
            public void CommonInterface_ReceiveStatus(EventResult eventResult, int index, bool success) { }
            public void CommonInterface_EndProcess() { Ended++; }
            public DialogResult ShowBxMessageBox(string caption) { return DialogResult.OK; }
            public DialogResult ShowMessageBox(string message, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) { return DialogResult.OK; }
        }

        private static TeldaBex.CommonInterface Connect(User user)
        {
            // Driver.Files is static and shared by every test, so it is cleared to give each test
            // an empty file store.
            Driver.Files.Clear();
            var ci = new TeldaBex.CommonInterface(user, null, null, null);
            // The second argument names this test assembly as the driver file that CommonInterface
            // loads.
            ci.SelectedDevice = new CalibratorListItem("1", "Calibrator.Tests.dll", "Maker", "CMXPPC", "SN1", null);
            return ci;
        }

        [Fact]
        public void LoadsTheSelectedDriverByReflectionAndMovesFilesThroughIt()
        {
            var user = new User();
            var ci = Connect(user);
            // Opens is static and never reset, so the test compares against a snapshot instead of
            // a fixed number.
            int opens = Driver.Opens;

            // There is no explicit open: the first file call loads and opens the driver, which
            // raises Opens by one.
            ci.SetFileData("a.xml", Encoding.UTF8.GetBytes("<a/>"));

            Assert.Equal(opens + 1, Driver.Opens);
            Assert.Equal(new[] { "a.xml" }, ci.GetFileList());
            Assert.Equal("<a/>", Encoding.UTF8.GetString(ci.GetFileData("a.xml")));
            ci.RemoveFile("a.xml");
            Assert.Empty(ci.GetFileList());

            ci.CloseAndEndConnection();
            Assert.Equal(1, user.Ended);
        }

        [Fact]
        public void RefusesDeviceCallsWithoutASelectedDevice()
        {
            var ci = new TeldaBex.CommonInterface(new User(), null, null, null);
            // Without a SelectedDevice, a device call throws CommunicationException instead of
            // loading any driver.
            Assert.Throws<CommunicationException>(() => ci.GetFileList());
        }

        [Fact]
        public void PocketPcDriverStoresAndReadsTheReferenceListOverCommonInterface()
        {
            IComDriver driver = new CMXPPCDriver.CommunicationDriver(Connect(new User()));
            var references = new CalibratorList();
            var calibrator = new ValtaRa.Calibrator();
            calibrator.Manufacturer = "Maker";
            calibrator.Model = "M1";
            calibrator.SerialNbr = "SN42";
            references.Add(calibrator);

            // Wait and Result block on the async calls. The list is stored as CalibratorList.xml
            // through CommonInterface into Driver.Files and read back from there.
            driver.StoreCalibratorListAsync(references).Wait();

            Assert.True(Driver.Files.ContainsKey("CalibratorList.xml"));
            CalibratorList back = driver.GetCalibratorListAsync().Result;
            Assert.Single(back);
            Assert.Equal("SN42", ((ValtaRa.Calibrator)back[0]).SerialNbr);
        }
    }
}
