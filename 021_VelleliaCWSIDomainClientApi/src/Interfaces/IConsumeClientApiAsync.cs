/*
 * Declares the asynchronous consumer-side contract for operations addressed to a client's CWSI
 * API. Each operation comes as a pair of overloads that differ only by a trailing
 * CancellationToken. Every method is addressed by a destinationId Guid and a secret string. Most
 * methods also take a calibratorId string, and single-item methods add a second identifier after
 * it. Results are wrapped in ICWSIResponse: the generic form is typed with the entity being
 * returned, and the non-generic form is used where no entity comes back.
 */
using Vellelia.CWSI.Domain.ClientApi.Entities;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace Vellelia.CWSI.Domain.ClientApi.Interfaces
{
	/// <summary>
	/// Defines the (asynchronous) Consumer side methods for interacting with a Client's CWSI API.
	/// </summary>
	public interface IConsumeClientApiAsync
	{
		/// <summary>
		/// Together with SetApiVersionAsync and GetCalibratorInfoListAsync, this is one of only
		/// three operations that take no calibratorId, so they address the destination as a whole
		/// rather than one calibrator.
		/// </summary>
		Task<ICWSIResponse<ClientInfo>> GetClientInfoAsync(Guid destinationId, string secret);
		Task<ICWSIResponse<ClientInfo>> GetClientInfoAsync(Guid destinationId, string secret, CancellationToken cancellationToken);

		/// <summary>
		/// Returns the non-generic response, so the caller learns the outcome of the call but
		/// receives no entity in it.
		/// </summary>
		Task<ICWSIResponse> SetApiVersionAsync(Guid destinationId, string secret, ApiVersionInfo apiVersionInfo);
		Task<ICWSIResponse> SetApiVersionAsync(Guid destinationId, string secret, ApiVersionInfo apiVersionInfo, CancellationToken cancellationToken);

		/// <summary>
		/// Returns the whole CalibratorInfoCollection, while GetCalibratorInfoAsync below narrows
		/// the same data to one calibratorId.
		/// </summary>
		Task<ICWSIResponse<CalibratorInfoCollection>> GetCalibratorInfoListAsync(Guid destinationId, string secret);
		Task<ICWSIResponse<CalibratorInfoCollection>> GetCalibratorInfoListAsync(Guid destinationId, string secret, CancellationToken cancellationToken);

		Task<ICWSIResponse<CalibratorInfo>> GetCalibratorInfoAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse<CalibratorInfo>> GetCalibratorInfoAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		/// <summary>
		/// Reserve and Release take identical parameters, a calibratorId with no payload, and both
		/// return the non-generic response.
		/// </summary>
		Task<ICWSIResponse> ReserveCalibratorAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse> ReserveCalibratorAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		Task<ICWSIResponse> ReleaseCalibratorAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse> ReleaseCalibratorAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		/// <summary>
		/// Settings is both the payload returned here and the body passed to
		/// UpdateCalibratorSettingsAsync, so a fetched value can be changed and sent back with the
		/// same type.
		/// </summary>
		Task<ICWSIResponse<Settings>> GetCalibratorSettingsAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse<Settings>> GetCalibratorSettingsAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		Task<ICWSIResponse> UpdateCalibratorSettingsAsync(Guid destinationId, string secret, string calibratorId, Settings settings);
		Task<ICWSIResponse> UpdateCalibratorSettingsAsync(Guid destinationId, string secret, string calibratorId, Settings settings, CancellationToken cancellationToken);

		/// <summary>
		/// Set and Get share the Communication type in the same way, with the set form returning
		/// only the non-generic response.
		/// </summary>
		Task<ICWSIResponse> SetCalibratorCommunicationAsync(Guid destinationId, string secret, string calibratorId, Communication communication);
		Task<ICWSIResponse> SetCalibratorCommunicationAsync(Guid destinationId, string secret, string calibratorId, Communication communication, CancellationToken cancellationToken);

		Task<ICWSIResponse<Communication>> GetCalibratorCommunicationAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse<Communication>> GetCalibratorCommunicationAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		Task<ICWSIResponse<InstrumentCollection>> GetCalibratorInstrumentListAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse<InstrumentCollection>> GetCalibratorInstrumentListAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		/// <summary>
		/// Unlike AddCalibratorUserAsync and AddCalibratorReferenceAsync, which return the
		/// non-generic response, adding an instrument returns an InstrumentCollectionItem rather
		/// than echoing the Instrument passed in.
		/// </summary>
		Task<ICWSIResponse<InstrumentCollectionItem>> AddCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, Instrument instrument);
		Task<ICWSIResponse<InstrumentCollectionItem>> AddCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, Instrument instrument, CancellationToken cancellationToken);

		/// <summary>
		/// Takes no instrumentId and so targets every instrument of the calibrator, unlike
		/// DeleteCalibratorInstrumentAsync, which needs one.
		/// </summary>
		Task<ICWSIResponse> DeleteAllCalibratorInstrumentsAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse> DeleteAllCalibratorInstrumentsAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		Task<ICWSIResponse<Instrument>> GetCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, string instrumentId);
		Task<ICWSIResponse<Instrument>> GetCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, string instrumentId, CancellationToken cancellationToken);

		/// <summary>
		/// Needs both the instrumentId that selects the target and an Instrument body carrying the
		/// new content.
		/// </summary>
		Task<ICWSIResponse> UpdateCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, string instrumentId, Instrument instrument);
		Task<ICWSIResponse> UpdateCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, string instrumentId, Instrument instrument, CancellationToken cancellationToken);

		Task<ICWSIResponse> DeleteCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, string instrumentId);
		Task<ICWSIResponse> DeleteCalibratorInstrumentAsync(Guid destinationId, string secret, string calibratorId, string instrumentId, CancellationToken cancellationToken);

		/// <summary>
		/// Results only have list, get and delete operations; this interface declares no add or
		/// update for them.
		/// </summary>
		Task<ICWSIResponse<ResultCollection>> GetCalibratorResultListAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse<ResultCollection>> GetCalibratorResultListAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		Task<ICWSIResponse<Result>> GetCalibratorResultAsync(Guid destinationId, string secret, string calibratorId, string resultId);
		Task<ICWSIResponse<Result>> GetCalibratorResultAsync(Guid destinationId, string secret, string calibratorId, string resultId, CancellationToken cancellationToken);

		Task<ICWSIResponse> DeleteCalibratorResultAsync(Guid destinationId, string secret, string calibratorId, string resultId);
		Task<ICWSIResponse> DeleteCalibratorResultAsync(Guid destinationId, string secret, string calibratorId, string resultId, CancellationToken cancellationToken);

		/// <summary>
		/// Data is addressed by calibratorId alone, with no item id, for get, add and delete alike.
		/// </summary>
		Task<ICWSIResponse<Data>> GetCalibratorDataAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse<Data>> GetCalibratorDataAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		Task<ICWSIResponse> AddCalibratorDataAsync(Guid destinationId, string secret, string calibratorId, Data data);
		Task<ICWSIResponse> AddCalibratorDataAsync(Guid destinationId, string secret, string calibratorId, Data data, CancellationToken cancellationToken);

		Task<ICWSIResponse> DeleteCalibratorDataAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse> DeleteCalibratorDataAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		/// <summary>
		/// Files follow the list, get, add and delete shape, and the add form returns a
		/// FileCollectionItem as AddCalibratorInstrumentAsync does.
		/// </summary>
		Task<ICWSIResponse<FileCollection>> GetCalibratorFileListAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse<FileCollection>> GetCalibratorFileListAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		Task<ICWSIResponse<File>> GetCalibratorFileAsync(Guid destinationId, string secret, string calibratorId, string fileId);
		Task<ICWSIResponse<File>> GetCalibratorFileAsync(Guid destinationId, string secret, string calibratorId, string fileId, CancellationToken cancellationToken);

		Task<ICWSIResponse<FileCollectionItem>> AddCalibratorFileAsync(Guid destinationId, string secret, string calibratorId, File file);
		Task<ICWSIResponse<FileCollectionItem>> AddCalibratorFileAsync(Guid destinationId, string secret, string calibratorId, File file, CancellationToken cancellationToken);

		Task<ICWSIResponse> DeleteCalibratorFileAsync(Guid destinationId, string secret, string calibratorId, string fileId);
		Task<ICWSIResponse> DeleteCalibratorFileAsync(Guid destinationId, string secret, string calibratorId, string fileId, CancellationToken cancellationToken);

		/// <summary>
		/// Takes a whole Instrument rather than an instrumentId and returns a response typed with
		/// Instrument.
		/// </summary>
		Task<ICWSIResponse<Instrument>> DoesCalibratorInstrumentExistAsync(Guid destinationId, string secret, string calibratorId, Instrument instrument);
		Task<ICWSIResponse<Instrument>> DoesCalibratorInstrumentExistAsync(Guid destinationId, string secret, string calibratorId, Instrument instrument, CancellationToken cancellationToken);

		/// <summary>
		/// Takes no payload beyond the calibratorId and returns only the non-generic response.
		/// </summary>
		Task<ICWSIResponse> RefreshCalibratorInstrumentListAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse> RefreshCalibratorInstrumentListAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		/// <summary>
		/// Users have list, get, add and delete per item. Changes beyond that go through
		/// UpdateCalibratorUserListAsync, which replaces with a UserCollection, since no
		/// single-user update is declared.
		/// </summary>
		Task<ICWSIResponse<UserCollection>> GetCalibratorUserListAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse<UserCollection>> GetCalibratorUserListAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		Task<ICWSIResponse<User>> GetCalibratorUserAsync(Guid destinationId, string secret, string calibratorId, string userId);
		Task<ICWSIResponse<User>> GetCalibratorUserAsync(Guid destinationId, string secret, string calibratorId, string userId, CancellationToken cancellationToken);

		Task<ICWSIResponse> AddCalibratorUserAsync(Guid destinationId, string secret, string calibratorId, User user);
		Task<ICWSIResponse> AddCalibratorUserAsync(Guid destinationId, string secret, string calibratorId, User user, CancellationToken cancellationToken);

		Task<ICWSIResponse> UpdateCalibratorUserListAsync(Guid destinationId, string secret, string calibratorId, UserCollection userCollection);
		Task<ICWSIResponse> UpdateCalibratorUserListAsync(Guid destinationId, string secret, string calibratorId, UserCollection userCollection, CancellationToken cancellationToken);

		Task<ICWSIResponse> DeleteCalibratorUserAsync(Guid destinationId, string secret, string calibratorId, string userId);
		Task<ICWSIResponse> DeleteCalibratorUserAsync(Guid destinationId, string secret, string calibratorId, string userId, CancellationToken cancellationToken);

		/// <summary>
		/// Same parameters as DoesCalibratorInstrumentExistAsync, but it returns the non-generic
		/// response, so no Instrument is carried back.
		/// </summary>
		Task<ICWSIResponse> DoesCalibratorInstrumentWithResultExistAsync(Guid destinationId, string secret, string calibratorId, Instrument instrument);
		Task<ICWSIResponse> DoesCalibratorInstrumentWithResultExistAsync(Guid destinationId, string secret, string calibratorId, Instrument instrument, CancellationToken cancellationToken);

		/// <summary>
		/// Set-only: this interface declares no operation that reads DatabaseInfo back.
		/// </summary>
		Task<ICWSIResponse> SetCalibratorDatabaseInfoAsync(Guid destinationId, string secret, string calibratorId, DatabaseInfo databaseInfo);
		Task<ICWSIResponse> SetCalibratorDatabaseInfoAsync(Guid destinationId, string secret, string calibratorId, DatabaseInfo databaseInfo, CancellationToken cancellationToken);

		/// <summary>
		/// References have the fullest set of operations here: list, get, add, update by id,
		/// whole-list update and both single and whole-list delete.
		/// </summary>
		Task<ICWSIResponse<ReferenceCollection>> GetCalibratorReferenceListAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse<ReferenceCollection>> GetCalibratorReferenceListAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);

		Task<ICWSIResponse<Reference>> GetCalibratorReferenceAsync(Guid destinationId, string secret, string calibratorId, string referenceId);
		Task<ICWSIResponse<Reference>> GetCalibratorReferenceAsync(Guid destinationId, string secret, string calibratorId, string referenceId, CancellationToken cancellationToken);

		Task<ICWSIResponse> AddCalibratorReferenceAsync(Guid destinationId, string secret, string calibratorId, Reference reference);
		Task<ICWSIResponse> AddCalibratorReferenceAsync(Guid destinationId, string secret, string calibratorId, Reference reference, CancellationToken cancellationToken);

		/// <summary>
		/// Like UpdateCalibratorInstrumentAsync, this needs both the referenceId that selects the
		/// target and a Reference body.
		/// </summary>
		Task<ICWSIResponse> UpdateCalibratorReferenceAsync(Guid destinationId, string secret, string calibratorId, string referenceId, Reference reference);
		Task<ICWSIResponse> UpdateCalibratorReferenceAsync(Guid destinationId, string secret, string calibratorId, string referenceId, Reference reference, CancellationToken cancellationToken);

		Task<ICWSIResponse> UpdateCalibratorReferenceListAsync(Guid destinationId, string secret, string calibratorId, ReferenceCollection referenceCollection);
		Task<ICWSIResponse> UpdateCalibratorReferenceListAsync(Guid destinationId, string secret, string calibratorId, ReferenceCollection referenceCollection, CancellationToken cancellationToken);

		Task<ICWSIResponse> DeleteCalibratorReferenceAsync(Guid destinationId, string secret, string calibratorId, string referenceId);
		Task<ICWSIResponse> DeleteCalibratorReferenceAsync(Guid destinationId, string secret, string calibratorId, string referenceId, CancellationToken cancellationToken);

		/// <summary>
		/// Takes no referenceId, so it targets the calibrator's whole reference list, unlike
		/// DeleteCalibratorReferenceAsync.
		/// </summary>
		Task<ICWSIResponse> DeleteCalibratorReferenceListAsync(Guid destinationId, string secret, string calibratorId);
		Task<ICWSIResponse> DeleteCalibratorReferenceListAsync(Guid destinationId, string secret, string calibratorId, CancellationToken cancellationToken);
	}
}
