/*
 * Contract for instrument definitions held in a calibrator: download, update, look up, check for
 * results, remove and list them, plus a memory-full check. Overloads with an out ResultListItem
 * also hand back the matching result-list entry. Removal accepts either an Instrument or such an
 * entry.
 */
namespace DordaLixInterface
{
    public interface ICalibratorDownload
    {
        byte[] DownloadInstrument(Instrument instr);
        byte[] DownloadInstrument(Instrument instr, out ResultListItem RLI);
        void UpdateInstrument(Instrument instr, ResultListItem resultListItem);
        Instrument IfInstrumentExistsInCalibrator(Instrument instr);
        Instrument IfInstrumentExistsInCalibrator(Instrument instr, out ResultListItem rli);
        bool InstrumentHasResults(Instrument instr);
        void RemoveInstrument(Instrument instr);
        void RemoveInstrument(ResultListItem resultListItem);
        Instrument[] GetInstrumentList();
        bool CalibratorMemoryIsFull();
        void UpdateInstrumentListInCalibrator();
    }
}
