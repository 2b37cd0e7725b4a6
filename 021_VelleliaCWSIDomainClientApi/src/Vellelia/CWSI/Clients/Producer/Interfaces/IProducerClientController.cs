/*
 * Declares the calls a producer client makes against the server: client info and API version, then
 * calibrators and the instruments, results, data, files, users and references held under each
 * calibrator. Every method takes the caller's sourceGuid as its last argument. Calibrator-scoped
 * calls also take calibratorId, and item-scoped calls then take the item's id, with any payload
 * first. Calls return either ICWSIResponse, which carries only Status, or ICWSIResponse<T>, whose
 * DtoResult holds the returned entity.
 */
using Vellelia.CWSI.Domain.ClientApi.Entities;
using Vellelia.CWSI.Domain.ClientApi.Interfaces;
using System;

namespace Vellelia.CWSI.Clients.Producer.Interfaces {
    public interface IProducerClientController
    {
        ICWSIResponse<ClientInfo> GetClientInfo(Guid sourceGuid);
        ICWSIResponse SetApiVersion(ApiVersionInfo apiVersionInfo, Guid sourceGuid);

        /// <summary>
        /// This is the only calibrator call with no calibratorId, and it returns a collection
        /// rather than a single calibrator.
        /// </summary>
        ICWSIResponse<CalibratorInfoCollection> GetCalibratorInfoList(Guid sourceGuid);
        ICWSIResponse<CalibratorInfo> GetCalibratorInfo(string calibratorId, Guid sourceGuid);
        /// <summary>
        /// Reserve and Release return only Status, so success or refusal can only be read from it.
        /// </summary>
        ICWSIResponse ReserveCalibrator(string calibratorId, Guid sourceGuid);
        ICWSIResponse ReleaseCalibrator(string calibratorId, Guid sourceGuid);
        ICWSIResponse<Settings> GetCalibratorSettings(string calibratorId, Guid sourceGuid);
        ICWSIResponse UpdateCalibratorSettings(Settings settings, string calibratorId, Guid sourceGuid);
        ICWSIResponse SetCalibratorCommunication(Communication communication, string calibratorId, Guid sourceGuid);
        ICWSIResponse<Communication> GetCalibratorCommunication(string calibratorId, Guid sourceGuid);


        ICWSIResponse<InstrumentCollection> GetCalibratorInstrumentList(string calibratorId, Guid sourceGuid);
        /// <summary>
        /// Adding an instrument returns the new collection item, unlike the adds for data, users
        /// and references, which return only Status.
        /// </summary>
        ICWSIResponse<InstrumentCollectionItem> AddCalibratorInstrument(Instrument instrument, string calibratorId, Guid sourceGuid);
        ICWSIResponse DeleteAllCalibratorInstruments(string calibratorId, Guid sourceGuid);
        ICWSIResponse<Instrument> GetCalibratorInstrument(string calibratorId, string instrumentId, Guid sourceGuid);
        /// <summary>
        /// Updates take their arguments in the order payload, calibratorId, item id, sourceGuid.
        /// </summary>
        ICWSIResponse UpdateCalibratorInstrument(Instrument instrument, string calibratorId, string instrumentId, Guid sourceGuid);
        ICWSIResponse DeleteCalibratorInstrument(string calibratorId, string instrumentId, Guid sourceGuid);

        ICWSIResponse<ResultCollection> GetCalibratorResultList(string calibratorId, Guid sourceGuid);
        ICWSIResponse<Result> GetCalibratorResult(string calibratorId, string resultId, Guid sourceGuid);
        ICWSIResponse DeleteCalibratorResult(string calibratorId, string resultId, Guid sourceGuid);

        ICWSIResponse<Data> GetCalibratorData(string calibratorId, Guid sourceGuid);
        ICWSIResponse AddCalibratorData(Data data, string calibratorId, Guid sourceGuid);
        ICWSIResponse DeleteCalibratorData(string calibratorId, Guid sourceGuid);

        ICWSIResponse<FileCollection> GetCalibratorFileList(string calibratorId, Guid sourceGuid);
        ICWSIResponse<File> GetCalibratorFile(string calibratorId, string fileId, Guid sourceGuid);
        ICWSIResponse<FileCollectionItem> AddCalibratorFile(File file, string calibratorId, Guid sourceGuid);
        ICWSIResponse DeleteCalibratorFile(string calibratorId, string fileId, Guid sourceGuid);

        /// <summary>
        /// The result carries an Instrument in DtoResult. The result-aware check below returns only
        /// Status, so its answer can come back only there.
        /// </summary>
        ICWSIResponse<Instrument> DoesCalibratorInstrumentExist(Instrument instrument, string calibratorId, Guid sourceGuid);

        ICWSIResponse RefreshCalibratorInstrumentList(string calibratorId, Guid sourceGuid);

        ICWSIResponse<UserCollection> GetCalibratorUserList(string calibratorId, Guid sourceGuid);
        ICWSIResponse<User> GetCalibratorUser(string calibratorId, string userId, Guid sourceGuid);
        ICWSIResponse AddCalibratorUser(User user, string calibratorId, Guid sourceGuid);
        /// <summary>
        /// Users are updated only as a whole collection; no call updates a single user.
        /// </summary>
        ICWSIResponse UpdateCalibratorUserList(UserCollection userCollection, string calibratorId, Guid sourceGuid);
        ICWSIResponse DeleteCalibratorUser(string calibratorId, string userId, Guid sourceGuid);

        ICWSIResponse DoesCalibratorInstrumentWithResultExist(Instrument instrument, string calibratorId, Guid sourceGuid);

        ICWSIResponse SetCalibratorDatabaseInfo(DatabaseInfo databaseInfo, string calibratorId, Guid sourceGuid);

        ICWSIResponse<ReferenceCollection> GetCalibratorReferenceList(string calibratorId, Guid sourceGuid);
        ICWSIResponse<Reference> GetCalibratorReference(string calibratorId, string referenceId, Guid sourceGuid);
        ICWSIResponse AddCalibratorReference(Reference reference, string calibratorId, Guid sourceGuid);
        /// <summary>
        /// References have a per-item update and a whole-collection update, and a delete for the
        /// whole list as well as per item.
        /// </summary>
        ICWSIResponse UpdateCalibratorReference(Reference reference, string calibratorId, string referenceId, Guid sourceGuid);
        ICWSIResponse UpdateCalibratorReferenceList(ReferenceCollection referenceCollection, string calibratorId, Guid sourceGuid);
        ICWSIResponse DeleteCalibratorReference(string calibratorId, string referenceId, Guid sourceGuid);
        ICWSIResponse DeleteCalibratorReferenceList(string calibratorId, Guid sourceGuid);
    }
    
}
