/*
 * Declares the delegate signatures for events that pass protocols, calibrator choices, send
 * progress, received instruments and result lists between components, and an enum for the user's
 * answer about unmatched instruments.
 */
using System.Collections.Generic;

namespace CalteRix
{
    public delegate void ProtocolChangedDelegate(object sender, object protocol);
    /// <summary>
    /// Unlike the other delegates here, this one has no sender or arguments, so handlers get no
    /// data with the call.
    /// </summary>
    public delegate void CboCalibratorIndexChangedDelegate();
    /// <summary>
    /// Passes the instrument with an index, a channel id and an XML string.
    /// </summary>
    public delegate void SendProgressDelegate(object sender, ValtaRa.Instrument instrument, int index, int chnlId, string bcpikXML);
    public delegate void CalInfoDelegateCI(object sender, ValtaRa.Calibrator calibrator);
    public delegate void SelectionChangedDelegate(object sender, string port, string calibrator, string manufacturer);
    public delegate void ReceiveInstrumentDelegate(object sender, ValtaRa.EventResult result, Conversion.BCPIK ik);
    public delegate void ReceiveEventResultsListDelegate(object sender, ValtaRa.EventResultsList eventResultsList);
    public delegate void ReceiveEventResultsItemListDelegate(object sender, DordaLixInterface.ResultListItem[] rlil);

    public delegate void InstrumentListDelegate(object sender,
                                                Conversion.InstrumentIkCollection list);

    // List the different user response when a received instrument lacks its counterpart in the database
    internal enum WoDialogResults
    {
        Yes,
        YesToAll,
        No
    }

}
