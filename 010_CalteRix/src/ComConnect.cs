/*
 * Holds the other half of the connection control: the events it raises to its host, the red marker
 * drawn on its own surface, and the protocol predicates that compare cboProtocol's selected item
 * with the protocol texts. It also filters the common-interface device list per protocol and
 * implements the ICommonInterfaceUser callbacks, which turn the common interface's progress into
 * SendReceive events.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.IO.Ports;
using System.Threading.Tasks;
using System.Security.Authentication;

#pragma warning disable 1591
#pragma warning disable 0168

namespace CalteRix
{
    public partial class ComConnect : System.Windows.Forms.UserControl, TeldaBex.ICommonInterfaceUser
    {
        /// <summary>
        /// Position and size of the last marker drawn, replayed by Paint; Resize may update the
        /// width.
        /// </summary>
        private int rectangle_x { get; set; }
        private int rectangle_y { get; set; }
        private int rectangle_width { get; set; }
        private int rectangle_height { get; set; }

        public event IPC.ConnectionClosedDelegate ConnectionClosed;
        /// <summary>
        /// Progress events carry the instrument, its position in the sent or received list, its
        /// channel and, for serial send confirmations, the BCPIK XML. A null instrument at position
        /// 0 marks a report for the whole transfer.
        /// </summary>
        public event SendProgressDelegate SendReceiveOK;
        public event SendProgressDelegate SendReceiveStart;
        public event SendProgressDelegate SendReceiveError;
        /// <summary>
        /// Carries the port, calibrator and manufacturer texts after a selection change.
        /// </summary>
        public event SelectionChangedDelegate SelectionChanged;
        public event CboCalibratorIndexChangedDelegate cboCalibratorIndexChanged;
        public event InstrumentListDelegate InstrumentListEvent;
        public event ReceiveInstrumentDelegate ReceiveInstrumentEvent;
        public event ReceiveEventResultsListDelegate ReceiveEventResultsList;
        public event ReceiveEventResultsItemListDelegate ReceiveEventResultsItemList;
        public event IPC.CalInfoDelegate CalibratorInfoEvent;
        public event CalInfoDelegateCI CalibratorInfoEventCI;
        public event ProtocolChangedDelegate ProtocolChanged;

        /// <summary>
        /// Replaces any earlier marker, then draws and remembers the new rectangle in control
        /// coordinates. Drawing through CreateGraphics does not survive a repaint, so Paint repeats
        /// it.
        /// </summary>
        private void DrawRectangle(int x, int y, int width, int height)
        {
            DisposeRectangle();
            _graphics = CreateGraphics();
            _graphics.DrawRectangle(pen, rectangle_x = x, rectangle_y = y, rectangle_width = width, rectangle_height = height);
        }

        /// <summary>
        /// Clears the whole control surface to BackColor, not just the marker, and disposes the
        /// Graphics. If clearing fails, the Graphics is still disposed and released.
        /// </summary>
        private void DisposeRectangle()
        {
            if (_graphics != null)
            {
                try { _graphics.Clear(BackColor); _graphics.Dispose(); _graphics = null; }
                catch (Exception)
                {
                    _graphics.Dispose();
                    _graphics = null;
                }
            }
        }

        /// <summary>
        /// Only the serial and field-interface protocols use a port, and the known others disable
        /// it. An unknown protocol leaves the port controls unchanged.
        /// </summary>
        private void SetPortEnabledBasedOnProtocol()
        {
            if (IsCommonInterfaceDevice())
            {
                lblPort.Enabled = false;
                cboPort.Enabled = false;
            }
            else if (IsActiveSyncDevice())
            {
                lblPort.Enabled = false;
                cboPort.Enabled = false;
            }
            else if (IsCalibint())
            {
                lblPort.Enabled = true;
                cboPort.Enabled = true;
            }
            else if (IsFcintf())
            {
                lblPort.Enabled = true;
                cboPort.Enabled = true;
            }
            else if (IsSendToFile())
            {
                lblPort.Enabled = false;
                cboPort.Enabled = false;
            }
            else if (IsWebService())
            {
                lblPort.Enabled = false;
                cboPort.Enabled = false;
            }
        }

        /// <summary>
        /// Filters the devices reported by the common interface. USB keeps items with an empty
        /// driver_clsid; the field interface keeps specific communication ids for each enabled
        /// manufacturer option, plus one entry rebuilt from a found item under another manufacturer
        /// and model name; handheld keeps all. Other protocols throw NotSupportedException. It runs
        /// synchronously and returns a completed task.
        /// </summary>
        private Task<DordaLixInterface.CalibratorListItem[]> GetAvailableCommonInterfaceDevices()
        {
            var list = new List<DordaLixInterface.CalibratorListItem>();
            DordaLixInterface.CalibratorListItem[] tmp = _commonInterface.GetAvailableDevices(IsActiveSyncDevice());
            if (IsCommonInterfaceDevice())
            {
                foreach (DordaLixInterface.CalibratorListItem it in tmp)
                {
                    if (it.driver_clsid == "")
                    {
                        list.Add(it);
                    }
                }
            }
            else if (IsFcintf())
            {
                DordaLixInterface.CalibratorListItem it;
                if (_options.OptionFlukeComm)
                {
                    it = CalibratorExistsInItems(tmp, "Fluke74x.1");
                    if (it != null) list.Add(it);
                    it = CalibratorExistsInItems(tmp, "Fluke75x.1");
                    if (it != null) list.Add(it);
                    it = CalibratorExistsInItems(tmp, "Fluke74x.1");
                    if (it != null)
                    {
                        list.Add(new DordaLixInterface.CalibratorListItem(it.CommunicationID, it.DriverPath, "Honeywell", "Honeywell Loveland 2020", it.CalSerialNumber, it.driver_clsid));
                    }
                }
                if (_options.OptionDruckComm)
                {
                    it = CalibratorExistsInItems(tmp, "Druck.DPI325.1");
                    if (it != null) list.Add(it);
                    it = CalibratorExistsInItems(tmp, "Druck.DPI335.1");
                    if (it != null) list.Add(it);
                    it = CalibratorExistsInItems(tmp, "Druck.DPI615.1");
                    if (it != null) list.Add(it);
                    it = CalibratorExistsInItems(tmp, "DPI620.DruckDpi620.1");
                    if (it != null) list.Add(it);
                }
            }
            else if (IsActiveSyncDevice())
            {
                foreach (DordaLixInterface.CalibratorListItem it in tmp)
                {
                    list.Add(it);
                }
            }
            else
            {
                throw new NotSupportedException("Not applicable for protocol.");
            }
            return Task.FromResult(list.ToArray());
        }

        /// <summary>
        /// Returns the first item whose CommunicationID matches, or null.
        /// </summary>
        private DordaLixInterface.CalibratorListItem CalibratorExistsInItems(DordaLixInterface.CalibratorListItem[] originalList, string communicationID)
        {
            foreach (DordaLixInterface.CalibratorListItem it in originalList)
            {
                if (it.CommunicationID == communicationID)
                {
                    return it;
                }
            }
            return null;
        }

        /// <summary>
        /// Appends a colon to each name, so COM3 becomes COM3:, the form the port parsing expects.
        /// </summary>
        private string[] GetSerialPorts()
        {
            List<string> list = new List<string>();
            foreach (string p in SerialPort.GetPortNames())
            {
                list.Add(p + ":");
            }
            return list.ToArray();
        }

        /// <summary>
        /// Each of these predicates needs a selected protocol, because Equals is called on
        /// SelectedItem.
        /// </summary>
        internal bool IsActiveSyncDevice()
        {
            return cboProtocol.SelectedItem.Equals(ACTIVE_SYNC_PROTOCOL);
        }

        internal bool IsSendToFile()
        {
            return cboProtocol.SelectedItem.Equals(FILE_PROTOCOL);
        }

        internal bool IsCommonInterfaceDevice()
        {
            return cboProtocol.SelectedItem.Equals(USB_PROTOCOL);
        }

        /// <summary>
        /// Matches by substring of the selected calibrator's display text, and returns false when
        /// nothing is selected.
        /// </summary>
        internal bool IsMC6()
        {
            if (cboCalibrator.SelectedItem == null)
            {
                return false;
            }
            return cboCalibrator.SelectedItem.ToString().Contains("MC6");
        }

        internal bool IsFcintf()
        {
            return cboProtocol.SelectedItem.Equals(FCINTF_PROTOCOL);
        }

        internal bool IsWebService()
        {
            return cboProtocol.SelectedItem.Equals(WEB_SERVICE_PROTOCOL);
        }

        /// <summary>
        /// Safe with no calibrator selected; true only for a web-service item flagged as a handheld
        /// device.
        /// </summary>
        internal bool IsWebServiceAndPocketPc()
        {
            return cboProtocol.SelectedItem.Equals(WEB_SERVICE_PROTOCOL)
                && cboCalibrator.SelectedItem != null
                && cboCalibrator.SelectedItem is TeldaBex.CWSICalibratorListItem
                && ((TeldaBex.CWSICalibratorListItem)cboCalibrator.SelectedItem).IsPocketPc;
        }

        internal bool IsCalibint()
        {
            return cboProtocol.SelectedItem.Equals(SERIAL_PORT_PROTOCOL);
        }

        /// <summary>
        /// The file protocol needs no calibrator, so it always counts as selected.
        /// </summary>
        internal bool IsCalibratorSelected()
        {
            return cboCalibrator.SelectedIndex > -1 || IsSendToFile();
        }

        /// <summary>
        /// The raw selected item; its type depends on the protocol, and callers' casts rely on
        /// that.
        /// </summary>
        internal object SelectedCalibrator
        {
            get { return cboCalibrator.SelectedItem; }
        }

        /// <summary>
        /// The ICommonInterfaceUser callbacks below are called by _commonInterface during a
        /// transfer and raise the matching progress events.
        /// </summary>
        public void CommonInterface_StartSending()
        {
            SendReceiveStart(this, null, 0, 0, null);
        }

        /// <summary>
        /// Success raises SendReceiveOK and failure SendReceiveError, each with the procedure's
        /// function and channel when both exist, or with no instrument and channel 0.
        /// </summary>
        public void CommonInterface_SendStatus(ValtaRa.CalnProcedure calnProcedure, int index, bool success)
        {
            if (success)
            {
                if (calnProcedure != null && calnProcedure.InstruFunction != null)
                {
                    SendReceiveOK(this, calnProcedure.InstruFunction, index, calnProcedure.InstruFunction.ChannelNumber, null);
                    return;
                }
                SendReceiveOK(this, null, index, 0, null);
                return;
            }
            if (calnProcedure != null && calnProcedure.InstruFunction != null)
            {
                SendReceiveError(this, calnProcedure.InstruFunction, index, calnProcedure.InstruFunction.ChannelNumber, null);
                return;
            }
            SendReceiveError(this, null, index, 0, null);
        }

        /// <summary>
        /// Receive progress callbacks are accepted but not forwarded.
        /// </summary>
        public void CommonInterface_StartReceiving()
        {
        }

        public void CommonInterface_ReceiveStatus(ValtaRa.EventResult eventResult, int index, bool success)
        {
        }

        /// <summary>
        /// Ending the process cancels the common interface's transfer.
        /// </summary>
        public void CommonInterface_EndProcess()
        {
            _commonInterface.CancelSendReceive();
        }

        /// <summary>
        /// Shows the overwrite question for a duplicate instrument, owned by the parent form, with
        /// the caption naming the instrument.
        /// </summary>
        public DialogResult ShowBxMessageBox(string caption)
        {
            string message = TalbedexLang.LangMan.GetDialogText("DataExistInPDA", "The instrument already exists in the device. Do you want to overwrite the existing instrument?");
            BxMessageBox box = new BxMessageBox(caption, message);
            return box.ShowDialog(this.ParentForm);
        }

        public DialogResult ShowMessageBox(string message, string caption, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            return MessageBox.Show(this.ParentForm, message, caption, buttons, icon);
        }

        /// <summary>
        /// Re-raises ProtocolChanged with the current protocol.
        /// </summary>
        public void RefreshProtocolSettings()
        {
            ProtocolChanged(this, cboProtocol.SelectedItem);
        }

        /// <summary>
        /// Every calibrator index change is forwarded to the host.
        /// </summary>
        private void cboCalibrator_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (cboCalibratorIndexChanged != null)
                cboCalibratorIndexChanged();
        }

        /// <summary>
        /// The calibrator, port and manufacturer lists change only by mouse selection: a typed
        /// key would jump the selection and start a new connection attempt.
        /// </summary>
        private void TestKeyPress(object sender, KeyPressEventArgs e)
        {
            e.Handled = true;
        }
    }
}
