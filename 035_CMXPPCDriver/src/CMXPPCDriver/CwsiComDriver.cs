/*
 * Stores and reads the device's XML files through the IComDriver interface, using fixed file names
 * and one shared CommonInterface object. Each store method turns a list into XML, encodes it as
 * UTF-8 and passes the bytes to SetFileData. Each get method fetches the bytes, picks the encoding
 * from a byte order mark, decodes and parses them, and throws "UPDATECMX" when the version check
 * says the file is newer. Existence checks fetch the whole file list, so every guarded read or
 * delete makes a listing call first. The async signatures are met with Task.FromResult, so all the
 * work runs synchronously on the calling thread.
 */
using System;
using System.Linq;
using System.Text;

using ValleRo;
using ValleRo.Communication;

using TeldaBex;
using ValtaRa;

namespace CMXPPCDriver
{
    public sealed class CommunicationDriver : IComDriver // IComDriver interface. All DevComm functions
    {
        /// <summary>
        /// Every file operation in this class goes through this object, and only the constructor
        /// assigns it.
        /// </summary>
        private CommonInterface m_CommonInterface;

        // file list
        private const string procListFn = "ProcedureList.xml";
        /// <summary>
        /// These names carry no folder part: they are passed as they are to the common interface
        /// and matched against the names its file list returns.
        /// </summary>
        private const string eventResultsFn = "EventResults.xml";
        private const string unitListFn = "UnitList.xml";
        private const string uiTextFn = "UITexts.xml";
        private const string calibratorListFn = "CalibratorList.xml";
        private const string weightSetListFn = "WeightSetList.xml";
        private const string userListFn = "UserList.xml";
        private const string ctsListFn = "TemperatureSensorList.xml";

        /// <summary>
        /// No null check is made, so a null argument only shows up as a NullReferenceException on
        /// the first file operation.
        /// </summary>
        public CommunicationDriver(CommonInterface commonInterface)
        {
            m_CommonInterface = commonInterface;
        }

        // implement IComDriver definitions here

        async System.Threading.Tasks.Task<bool> IComDriver.ProceduresExistsAsync()
        {
            // Any exception from listing files is swallowed, so a communication failure looks the
            // same as a missing procedure file.
            try
            {
                return await System.Threading.Tasks.Task.FromResult(FileExists(procListFn));
            }
            catch (Exception)
            {
            }

            return await System.Threading.Tasks.Task.FromResult(false);
        }

        /// <summary>
        /// Same pattern as the procedure check: an error while listing files gives false rather
        /// than an exception.
        /// </summary>
        async System.Threading.Tasks.Task<bool> IComDriver.ResultsExistsAsync()
        {
            try
            {
                return await System.Threading.Tasks.Task.FromResult(FileExists(eventResultsFn));
            }
            catch (Exception)
            {
            }

            return await System.Threading.Tasks.Task.FromResult(false);
        }

        /// <summary>
        /// This method is not async, so the connection is closed before the finished task is
        /// returned, and an exception from CloseAndEndConnection reaches the caller directly
        /// instead of through the task.
        /// </summary>
        System.Threading.Tasks.Task IComDriver.DisconnectAsync()
        {
            // Disconnect COM connections when ending connection
            this.m_CommonInterface.CloseAndEndConnection();

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        /// <summary>
        /// The procedure file is read without an existence check first, and the age comparison is
        /// left to CalnProcsList.
        /// </summary>
        async System.Threading.Tasks.Task<bool> IComDriver.ProcedureXMLFileIsOlderThanCurrentAsync()
        {
            return await System.Threading.Tasks.Task.FromResult(CalnProcsList.XmlFileIsOlderThanELVILIX(this.GetXmlFileData(procListFn)));
        }

        /// <summary>
        /// Like the other store methods, this is not marked async, so a failure in GetXml or
        /// SetXmlFileData is thrown at the call itself and no faulted task is returned.
        /// </summary>
        System.Threading.Tasks.Task IComDriver.StoreProceduresAsync(CalnProcsList calnProcs)
        {
            try
            {
                string xml = calnProcs.GetXml();
                this.SetXmlFileData(procListFn, xml);
            }
            catch (Exception)
            {
                throw;
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        System.Threading.Tasks.Task IComDriver.StoreUnitListAsync(MeasUnitsList unitList)
        {
            try
            {
                string xml = unitList.GetXml();
                this.SetXmlFileData(unitListFn, xml);
            }
            catch (Exception)
            {
                throw;
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        System.Threading.Tasks.Task IComDriver.StoreCalibratorListAsync(CalibratorList calibratorList)
        {
            try
            {
                string xml = calibratorList.GetXml();
                this.SetXmlFileData(calibratorListFn, xml);
            }
            catch (Exception)
            {
                throw;
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        /// <summary>
        /// Weight sets use the same CalibratorList type as calibrators; only the target file name
        /// differs.
        /// </summary>
        System.Threading.Tasks.Task IComDriver.StoreWeightSetListAsync(CalibratorList calibratorList)
        {
            try
            {
                string xml = calibratorList.GetXml();
                this.SetXmlFileData(weightSetListFn, xml);
            }
            catch (Exception)
            {
                throw;
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        System.Threading.Tasks.Task IComDriver.StoreUserListAsync(UserList userList)
        {
            try
            {
                string xml = userList.GetXml();
                this.SetXmlFileData(userListFn, xml);
            }
            catch (Exception)
            {
                throw;
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        System.Threading.Tasks.Task IComDriver.StoreCTSListAsync(CTSensorList ctsList)
        {
            try
            {
                string xml = ctsList.GetXml();
                this.SetXmlFileData(ctsListFn, xml);
            }
            catch (Exception)
            {
                throw;
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        /// <summary>
        /// The caller supplies finished XML, and it is written without being parsed or checked.
        /// </summary>
        System.Threading.Tasks.Task IComDriver.StoreTextFileAsync(string sXml)
        {
            try
            {                
                this.SetXmlFileData(uiTextFn, sXml);
            }
            catch (Exception)
            {
                throw;
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        /// <summary>
        /// If the temporary copy is not listed after writing, the method still completes without
        /// error and the real file is never written. If the real file is not listed afterwards,
        /// EventResults.xml.temp is left on the device.
        /// </summary>
        System.Threading.Tasks.Task IComDriver.StoreResultsAsync(EventResultsList resultsList)
        {
            // Avoid bad data by handling storage in two steps.
            // In case of any problem, the current file will be intact.
            string tempDeviceFilePath = eventResultsFn + ".temp";
            // Serialising before the try block means a GetXml failure happens before anything is
            // written to the device.
            string xml = resultsList.GetXml();
            
            try
            {
                this.SetXmlFileData(tempDeviceFilePath, xml);

                // Throws exception if something goes wrong
                if (this.FileExists(tempDeviceFilePath))
                {
                    // Exception thrown if the storage operation fails
                    this.SetXmlFileData(eventResultsFn, xml);

                    if (this.FileExists(eventResultsFn))
                    {
                        // New file is in place, remove the temporary file
                        this.DeleteFileData(tempDeviceFilePath);
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        /// <summary>
        /// The version check runs on the raw XML before parsing, so a file reported as newer is
        /// rejected with "UPDATECMX" and never parsed. Because the method is async, that exception
        /// is delivered through the returned task.
        /// </summary>
        async System.Threading.Tasks.Task<CalnProcsList> IComDriver.GetProceduresAsync()
        {
            string xml = this.GetXmlFileData(procListFn);

            if (CalnProcsList.XmlFileIsNewerThanELVILIX(xml))
            {
                throw new ApplicationException("UPDATECMX");
            }

            return await System.Threading.Tasks.Task.FromResult(CalnProcsList.CreateNewFromXml(xml));
        }
        
        /// <summary>
        /// Same version check and parse as for procedures. The results file is read without
        /// checking first that it exists.
        /// </summary>
        async System.Threading.Tasks.Task<EventResultsList> IComDriver.GetResultsAsync()
        {
            string xml = this.GetXmlFileData(eventResultsFn);

            if (EventResultsList.XmlFileIsNewerThanELVILIX(xml))
            {
                throw new ApplicationException("UPDATECMX");
            }

            return await System.Threading.Tasks.Task.FromResult(EventResultsList.CreateNewFromXml(xml));
        }

        /// <summary>
        /// Builds one EventResult per procedure in the procedure file and copies into it the
        /// repeats of every stored result whose procedure equals it. Example: procedures A and B
        /// with stored results A (2 repeats, cert X) and A (1 repeat, cert Y) give A with 3 repeats
        /// and cert Y, plus an empty result for B. Stored results for procedures not in the list
        /// are dropped.
        /// </summary>
        async System.Threading.Tasks.Task<EventResultsList> IComDriver.GetProceduresAndResultsAsync()
        {
            EventResultsList tempResultsList = null;

            // Get results
            if (this.FileExists(eventResultsFn))
            {
                string resultsXml = this.GetXmlFileData(eventResultsFn);

                if (EventResultsList.XmlFileIsNewerThanELVILIX(resultsXml))
                {
                    throw new ApplicationException("UPDATECMX");
                }

                tempResultsList = EventResultsList.CreateNewFromXml(resultsXml);
            }

            // Get procedures
            string procXml = this.GetXmlFileData(procListFn);

            if (CalnProcsList.XmlFileIsNewerThanELVILIX(procXml))
            {
                throw new ApplicationException("UPDATECMX");
            }

            CalnProcsList procList = CalnProcsList.CreateNewFromXml(procXml);
            
            // Instantiate an event result list variable
            EventResultsList resultsList = new EventResultsList();

            // GetEventResultsByCalProc scans the whole stored list once per procedure. A stored
            // result with no procedure therefore throws on the first procedure, unless the
            // procedure list is empty.
            if (tempResultsList != null && tempResultsList.Count > 0)
            {
                // For each calcultion procedure, check if it contains event results
                foreach (CalnProcedure calcProc in procList)
                {
                    // Of the stored results, only their repeats and CertNo are carried over. When
                    // several match, CertNo ends as the last one's in stored order; with no match
                    // it keeps whatever the new EventResult starts with.
                    EventResult anEventResult = new EventResult(calcProc);
                    // Get an event results list for each procedure
                    foreach (EventResult resultEventResult in GetEventResultsByCalProc(calcProc, tempResultsList))
                    {
                        // Add repeats from each result event to the calculated result fot the event
                        foreach (CalnRepeatResult repeat in resultEventResult.Repeats)
                        {
                            anEventResult.Repeats.Add(repeat);
                        }

                        // use cert no from result
                        anEventResult.CertNo = resultEventResult.CertNo;
                    }
                    
                    // Add calculated new event result to result list
                    resultsList.Add(anEventResult);
                }
            }
            else
            {
                // If no existing results exist, just create empty EventResult for procedures
                foreach (CalnProcedure calcProc in procList)
                {
                    resultsList.Add(new EventResult(calcProc));
                }
            }
            
            return await System.Threading.Tasks.Task.FromResult(resultsList);
        }

        /// <summary>
        /// Returns a new list of the stored results whose CalnProcedure equals the given one, in
        /// stored order, and a null input gives an empty list. Any stored result without a
        /// procedure throws ApplicationException, even after earlier entries have matched.
        /// </summary>
        public static EventResultsList GetEventResultsByCalProc(CalnProcedure calnProc, EventResultsList eventResultsList)
        {
            EventResultsList returnList = new EventResultsList();

            if (eventResultsList != null)
            {
                foreach(EventResult eventResult in eventResultsList)
                { 
                    if (eventResult.CalnProcedure != null)
                    {
                        if (eventResult.CalnProcedure.Equals(calnProc))
                        {
                            returnList.Add(eventResult);
                        }
                    }
                    else
                    {
                        throw new ApplicationException("Illegal Event Result data: " + eventResult.ToString());
                    }
                }
            }

            return returnList;
        }
        
        /// <summary>
        /// Returns null, not an empty list, when the file is absent. Otherwise it makes two calls
        /// to the common interface: it lists the files, then reads this one.
        /// </summary>
        async System.Threading.Tasks.Task<CalibratorList> IComDriver.GetCalibratorListAsync()
        {
            if (this.FileExists(calibratorListFn))
            {
                return await System.Threading.Tasks.Task.FromResult(CalibratorList.CreateNewFromXml(this.GetXmlFileData(calibratorListFn)));
            }
            else
            {
                return await System.Threading.Tasks.Task.FromResult((CalibratorList)null);
            }
        }

        async System.Threading.Tasks.Task<CalibratorList> IComDriver.GetWeightSetListAsync()
        {
            if (this.FileExists(weightSetListFn))
            {
                return await System.Threading.Tasks.Task.FromResult(CalibratorList.CreateNewFromXml(this.GetXmlFileData(weightSetListFn)));
            }
            else
            {
                return await System.Threading.Tasks.Task.FromResult((CalibratorList)null);
            }
        }

        /// <summary>
        /// Deleting an absent file does nothing. Any exception from listing or removing is rethrown
        /// as BxErrorMessageException with only the original message, so the original type and
        /// stack trace are not passed on.
        /// </summary>
        System.Threading.Tasks.Task IComDriver.DeleteProceduresAsync()
        {
            try
            {
                if (this.FileExists(procListFn))
                {
                    this.DeleteFileData(procListFn);
                }
            }
            catch (Exception ex)
            {
                throw new BxErrorMessageException(ex.Message);
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        /// <summary>
        /// Same check-then-delete and exception wrapping as DeleteProceduresAsync, and the
        /// exception is thrown at the call because the method is not async.
        /// </summary>
        System.Threading.Tasks.Task IComDriver.DeleteResultsAsync()
        {
            try
            {
                if (this.FileExists(eventResultsFn))
                {
                    this.DeleteFileData(eventResultsFn);
                }
            }
            catch (Exception ex)
            {
                throw new BxErrorMessageException(ex.Message);
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        System.Threading.Tasks.Task IComDriver.DeleteUnitListAsync()
        {
            try
            {
                if (this.FileExists(unitListFn))
                {
                    this.DeleteFileData(unitListFn);
                }
            }
            catch (Exception ex)
            {
                throw new BxErrorMessageException(ex.Message);
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        System.Threading.Tasks.Task IComDriver.DeleteCalibratorListAsync()
        {
            try
            {
                if (this.FileExists(calibratorListFn))
                {
                    this.DeleteFileData(calibratorListFn);
                }
            }
            catch (Exception ex)
            {
                throw new BxErrorMessageException(ex.Message);
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        System.Threading.Tasks.Task IComDriver.DeleteWeightSetListAsync()
        {
            try
            {
                if (this.FileExists(weightSetListFn))
                {
                    this.DeleteFileData(weightSetListFn);
                }
            }
            catch (Exception ex)
            {
                throw new BxErrorMessageException(ex.Message);
            }

            return System.Threading.Tasks.Task.FromResult<object>(null);
        }

        // Private implementation methods
        private string GetXmlFileData(string fileName)
        {
            // Convert to string with correct encoding
            byte[] bytes = m_CommonInterface.GetFileData(fileName);
            // Example: bytes EF BB BF followed by the XML text match the UTF-8 preamble, so offset
            // becomes 3 and decoding starts after the mark. With no mark, the UTF-8 fallback is
            // used and offset stays 0.
            var encoding = DetectEncodingFromBom(bytes);
            var preamble = encoding.GetPreamble();
            // The preamble is checked again here because the detector may have returned the
            // fallback, whose preamble is not in the data. An empty preamble also gives offset 0.
            int offset = preamble.Length <= bytes.Length && preamble.SequenceEqual(bytes.Take(preamble.Length)) ? preamble.Length : 0;
            return encoding.GetString(bytes, offset, bytes.Length - offset);
        }

        /// <summary>
        /// Always writes UTF-8 without a byte order mark, because GetBytes emits none. Reading
        /// these files back therefore relies on the UTF-8 fallback in DetectEncodingFromBom.
        /// </summary>
        private void SetXmlFileData(string fileName, string sXml)
        {
            // Convert to byte array from string  
            byte[] fileDataBuff = Encoding.UTF8.GetBytes(sXml);

            m_CommonInterface.SetFileData(fileName, fileDataBuff);
        }

        private void DeleteFileData(string fileName)
        {
            m_CommonInterface.RemoveFile(fileName);
        }

        // Returns true if the specified file exists
        bool FileExists(string fileName)
        {
            // The whole file list is fetched on every call and membership is tested with Contains.
            return m_CommonInterface.GetFileList().Contains(fileName);
        }

        /// <summary>
        /// Returns the first encoding, in Encoding.GetEncodings order, whose non-empty preamble
        /// matches the start of data; encodings without a preamble are skipped, since they would
        /// match any input. Where preambles overlap, that list order decides which one wins. If
        /// none matches, UTF-8 is assumed.
        /// </summary>
        private static Encoding DetectEncodingFromBom(byte[] data)
        {
            foreach (var ei in Encoding.GetEncodings())
            {
                var preamble = ei.GetEncoding().GetPreamble();

                if (preamble.Length > 0 &&
                    preamble.Length <= data.Length &&
                    preamble.SequenceEqual(data.Take(preamble.Length)))
                {
                    return ei.GetEncoding();
                }
            }

            return Encoding.UTF8;
        }
    }

    /// <summary>
    /// Carries no data of its own beyond what the parameterless ApplicationException constructor
    /// sets.
    /// </summary>
    public class InstrumentsExistsException : ApplicationException
    {
        public InstrumentsExistsException() : base()
        {
        }
    }
}
