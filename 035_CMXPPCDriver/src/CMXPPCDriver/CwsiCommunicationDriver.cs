/*
 * Stores and reads fixed XML file names on one destination, reached through a CWSI object; the
 * stored Guid is passed with every call. Store methods turn a list into XML and send it as UTF-8
 * bytes. Get methods fetch the bytes, pick the encoding from a byte order mark, decode them,
 * reject files the version check reports as newer with "UPDATECMX", and parse the rest. Existence
 * checks fetch the destination's full file list and treat a null list as empty, so guarded reads
 * and deletes await two remote calls in order. Merging procedures with stored results also marks
 * each copied repeat as created by synchronisation.
 */
using System;
using System.Linq;
using System.Text;
using System.Threading.Tasks;

using ValleRo;
using ValleRo.Communication;

using ValtaRa;
using Constants = ValtaRa.Constants;

using TeldaBex;

namespace CMXPPCDriver
{
    public sealed class CwsiCommunicationDriver : IComDriver
    {
        /// <summary>
        /// Both fields are fixed at construction, and every remote call passes _destinationId, so
        /// one driver instance only ever touches a single destination.
        /// </summary>
        private readonly CWSI _cwsi;
        private readonly System.Guid _destinationId;

        /// <summary>
        /// Bare names with no folder part, sent as they are to CWSI and matched against the names
        /// its file list returns.
        /// </summary>
        private const string ProcListFn = "ProcedureList.xml";
        private const string EventResultsFn = "EventResults.xml";
        private const string UnitListFn = "UnitList.xml";
        private const string UiTextFn = "UITexts.xml";
        private const string CalibratorListFn = "CalibratorList.xml";
        private const string WeightSetListFn = "WeightSetList.xml";
        private const string UserListFn = "UserList.xml";
        private const string CtsListFn = "TemperatureSensorList.xml";

        public CwsiCommunicationDriver(CWSI cwsi, Guid destinationId)
        {
            _cwsi = cwsi;
            _destinationId = destinationId;
        }

        // Part of interface

        async Task<bool> IComDriver.ProceduresExistsAsync()
        {
            // A failure while listing files is not caught, so it faults the returned task rather
            // than giving false.
            return await FileExists(ProcListFn);
        }

        async Task<bool> IComDriver.ResultsExistsAsync()
        {
            return await FileExists(EventResultsFn);
        }

        /// <summary>
        /// The close is awaited, so any failure faults the returned task instead of being thrown at
        /// the call.
        /// </summary>
        async Task IComDriver.DisconnectAsync()
        {
            await _cwsi.CloseAndEndConnection(_destinationId);
        }

        /// <summary>
        /// The procedure file is read without an existence check first, and the age comparison is
        /// left to CalnProcsList.
        /// </summary>
        async Task<bool> IComDriver.ProcedureXMLFileIsOlderThanCurrentAsync()
        {
            return await Task.FromResult(CalnProcsList.XmlFileIsOlderThanELVILIX(await GetXmlFileData(ProcListFn)));
        }

        /// <summary>
        /// Because this method is async, any exception, including one from GetXml, is stored in the
        /// returned task and only surfaces when the task is awaited.
        /// </summary>
        async Task IComDriver.StoreProceduresAsync(CalnProcsList calnProcs)
        {
            try
            {
                string xml = calnProcs.GetXml();
                await SetXmlFileData(ProcListFn, xml);
            }
            catch (Exception)
            {
                throw;
            }
        }

        async Task IComDriver.StoreUnitListAsync(MeasUnitsList unitList)
        {
            try
            {
                string xml = unitList.GetXml();
                await SetXmlFileData(UnitListFn, xml);
            }
            catch (Exception)
            {
                throw;
            }
        }

        async Task IComDriver.StoreCalibratorListAsync(CalibratorList calibratorList)
        {
            try
            {
                string xml = calibratorList.GetXml();
                await SetXmlFileData(CalibratorListFn, xml);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Weight sets use the same CalibratorList type as calibrators; only the target file name
        /// differs.
        /// </summary>
        async Task IComDriver.StoreWeightSetListAsync(CalibratorList calibratorList)
        {
            try
            {
                string xml = calibratorList.GetXml();
                await SetXmlFileData(WeightSetListFn, xml);
            }
            catch (Exception)
            {
                throw;
            }
        }

        async Task IComDriver.StoreUserListAsync(UserList userList)
        {
            try
            {
                string xml = userList.GetXml();
                await SetXmlFileData(UserListFn, xml);
            }
            catch (Exception)
            {
                throw;
            }
        }

        async Task IComDriver.StoreCTSListAsync(CTSensorList ctsList)
        {
            try
            {
                string xml = ctsList.GetXml();
                await SetXmlFileData(CtsListFn, xml);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// The caller's XML is sent without being parsed or checked.
        /// </summary>
        async Task IComDriver.StoreTextFileAsync(string sXml)
        {
            try
            {
                await SetXmlFileData(UiTextFn, sXml);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// If the temporary copy is not listed after writing, the method completes without ever
        /// writing EventResults.xml. If the real file is not listed afterwards, the temporary copy
        /// stays on the destination.
        /// </summary>
        async Task IComDriver.StoreResultsAsync(EventResultsList resultsList)
        {
            // Avoid bad data by handling storage in two steps.
            // In case of any problem, the current file will be intact.
            string tempDeviceFilePath = "EventResults.xml.temp";
            // Serialising before any remote call means a GetXml failure leaves the destination
            // untouched.
            string xml = resultsList.GetXml();

            try
            {
                await SetXmlFileData(tempDeviceFilePath, xml);

                // Throws exception if something goes wrong
                if (await FileExists(tempDeviceFilePath))
                {
                    // Exception thrown if the storage operation fails
                    await SetXmlFileData(EventResultsFn, xml);

                    if (await FileExists(EventResultsFn))
                    {
                        // New file is in place, remove the temporary file
                        await DeleteFileData(tempDeviceFilePath);
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// The version check runs on the raw XML before parsing, so a file reported as newer faults
        /// the task with "UPDATECMX" and is never parsed.
        /// </summary>
        async Task<CalnProcsList> IComDriver.GetProceduresAsync()
        {
            string xml = await GetXmlFileData(ProcListFn);

            if (CalnProcsList.XmlFileIsNewerThanELVILIX(xml))
            {
                throw new ApplicationException("UPDATECMX");
            }

            return await Task.FromResult(CalnProcsList.CreateNewFromXml(xml));
        }

        async Task<EventResultsList> IComDriver.GetResultsAsync()
        {
            string xml = await GetXmlFileData(EventResultsFn);

            if (EventResultsList.XmlFileIsNewerThanELVILIX(xml))
            {
                throw new ApplicationException("UPDATECMX");
            }

            return await Task.FromResult(EventResultsList.CreateNewFromXml(xml));
        }

        /// <summary>
        /// Gives one EventResult per procedure, filled with the repeats of every matching stored
        /// result. Example: procedures A and B with stored results A (2 repeats, cert X) and A (1
        /// repeat, cert Y) give A with 3 repeats and cert Y, plus an empty result for B. Stored
        /// results for unknown procedures are dropped, and only the procedure file is required to
        /// exist.
        /// </summary>
        async Task<EventResultsList> IComDriver.GetProceduresAndResultsAsync()
        {
            EventResultsList tempResultsList = null;

            // Get results
            if (await FileExists(EventResultsFn))
            {
                string resultsXml = await GetXmlFileData(EventResultsFn);

                if (EventResultsList.XmlFileIsNewerThanELVILIX(resultsXml))
                {
                    throw new ApplicationException("UPDATECMX");
                }

                tempResultsList = EventResultsList.CreateNewFromXml(resultsXml);
            }

            // Get procedures
            string procXml = await GetXmlFileData(ProcListFn);

            if (CalnProcsList.XmlFileIsNewerThanELVILIX(procXml))
            {
                throw new ApplicationException("UPDATECMX");
            }

            var procList = CalnProcsList.CreateNewFromXml(procXml);

            // Instantiate an event result list variable
            var resultsList = new EventResultsList();

            // A missing or empty results file takes the else branch. The helper scans the stored
            // list once per procedure, so a stored result with no procedure throws on the first
            // procedure.
            if (tempResultsList != null && tempResultsList.Count > 0)
            {
                // For each calcultion procedure, check if it contains event results
                foreach (CalnProcedure calcProc in procList)
                {
                    // Only repeats and CertNo are taken from stored results. With several matches,
                    // CertNo ends as the last one's in stored order.
                    EventResult anEventResult = new EventResult(calcProc);
                    // Get an event results list for each procedure
                    foreach (EventResult aEventResult in GetEventResultsByCalProc(calcProc, tempResultsList))
                    {
                        // Add repeats from each event result to the calculated result for the event
                        foreach (CalnRepeatResult repeat in aEventResult.Repeats)
                        {
                            // This changes the repeat objects of the parsed stored list in place,
                            // so every copied repeat is marked as created by synchronisation,
                            // whatever source it had in the file.
                            repeat.SaveSource = Constants.SaveSources.CreatedBySyncronization;
                            anEventResult.Repeats.Add(repeat);
                        }
                        // use cert no from result
                        anEventResult.CertNo = aEventResult.CertNo;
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

            return await Task.FromResult(resultsList);
        }

        /// <summary>
        /// Returns a new list of the stored results whose CalnProcedure equals the given one, in
        /// stored order, and a null input gives an empty list. Any entry without a procedure throws
        /// ApplicationException.
        /// </summary>
        public static EventResultsList GetEventResultsByCalProc(CalnProcedure calnProc, EventResultsList eventResultsList)
        {
            var returnList = new EventResultsList();

            if (eventResultsList != null)
            {
                foreach (EventResult eventResult in eventResultsList)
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
                        throw new ApplicationException("Illegal Event Result data: " + eventResult);
                    }
                }
            }

            return returnList;
        }

        /// <summary>
        /// Returns null, not an empty list, when the file is absent. Otherwise the listing and the
        /// read are awaited one after the other.
        /// </summary>
        async Task<CalibratorList> IComDriver.GetCalibratorListAsync()
        {
            if (await FileExists(CalibratorListFn))
            {
                return await Task.FromResult(CalibratorList.CreateNewFromXml(await GetXmlFileData(CalibratorListFn)));
            }
            else
            {
                return await Task.FromResult((CalibratorList)null);
            }
        }

        async Task<CalibratorList> IComDriver.GetWeightSetListAsync()
        {
            if (await FileExists(WeightSetListFn))
            {
                return await Task.FromResult(CalibratorList.CreateNewFromXml(await GetXmlFileData(WeightSetListFn)));
            }
            else
            {
                return await Task.FromResult((CalibratorList)null);
            }
        }

        /// <summary>
        /// Deleting an absent file does nothing. Any exception is rethrown as
        /// BxErrorMessageException with only the original message, so its type and stack trace are
        /// not passed on.
        /// </summary>
        async Task IComDriver.DeleteProceduresAsync()
        {
            try
            {
                if (await FileExists(ProcListFn))
                {
                    await DeleteFileData(ProcListFn);
                }
            }
            catch (Exception ex)
            {
                throw new BxErrorMessageException(ex.Message);
            }
        }

        /// <summary>
        /// Same check-then-delete and exception wrapping as DeleteProceduresAsync.
        /// </summary>
        async Task IComDriver.DeleteResultsAsync()
        {
            try
            {
                if (await FileExists(EventResultsFn))
                {
                    await DeleteFileData(EventResultsFn);
                }
            }
            catch (Exception ex)
            {
                throw new BxErrorMessageException(ex.Message);
            }
        }

        async Task IComDriver.DeleteUnitListAsync()
        {
            try
            {
                if (await FileExists(UnitListFn))
                {
                    await DeleteFileData(UnitListFn);
                }
            }
            catch (Exception ex)
            {
                throw new BxErrorMessageException(ex.Message);
            }
        }

        async Task IComDriver.DeleteCalibratorListAsync()
        {
            try
            {
                if (await FileExists(CalibratorListFn))
                {
                    await DeleteFileData(CalibratorListFn);
                }
            }
            catch (Exception ex)
            {
                throw new BxErrorMessageException(ex.Message);
            }
        }

        async Task IComDriver.DeleteWeightSetListAsync()
        {
            try
            {
                if (await FileExists(WeightSetListFn))
                {
                    await DeleteFileData(WeightSetListFn);
                }
            }
            catch (Exception ex)
            {
                throw new BxErrorMessageException(ex.Message);
            }
        }

        // Private implementation methods

        private async Task<string> GetXmlFileData(string fileName)
        {
            // Convert to string with correct encoding
            byte[] bytes = await _cwsi.GetFileData(fileName, _destinationId);
            var encoding = DetectEncodingFromBom(bytes);
            var preamble = encoding.GetPreamble();
            // Skips bytes only for a non-empty preamble that is really present. Example: EF BB BF
            // followed by the XML gives skip 3, while the UTF-8 fallback applied to data with no
            // mark gives 0.
            int skip = preamble.Length > 0 && preamble.Length <= bytes.Length && preamble.SequenceEqual(bytes.Take(preamble.Length)) ? preamble.Length : 0;

            return encoding.GetString(bytes, skip, bytes.Length - skip);
        }

        /// <summary>
        /// Writes UTF-8 with no byte order mark, because GetBytes emits none, so reading these
        /// files back relies on the UTF-8 fallback.
        /// </summary>
        private async Task SetXmlFileData(string fileName, string sXml)
        {
            // Convert to byte array from string  
            byte[] fileDataBuff = Encoding.UTF8.GetBytes(sXml);

            await _cwsi.SetFileData(fileName, fileDataBuff, _destinationId);
        }

        private async Task DeleteFileData(string fileName)
        {
            await _cwsi.RemoveFile(fileName, _destinationId);
        }

        // Returns true if the specified file exists
        private async Task<bool> FileExists(string fileName)
        {
            // The full list is fetched with a remote call on every existence check.
            var fileList = await _cwsi.GetFileList(_destinationId);
            // fileList can be null if no files exist.
            return (fileList != null && fileList.Contains(fileName));
        }

        /// <summary>
        /// Returns the first encoding, in Encoding.GetEncodings order, whose non-empty preamble
        /// matches the start of data, and falls back to UTF-8. Encodings without a preamble are
        /// skipped, since they would match any input.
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
}
