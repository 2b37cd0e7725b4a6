/*
 * Enumerates the message kinds a client can send or receive, as a protobuf-net enum that
 * MessageMetadata carries in its field 3. Members come in request/callback pairs: each request has
 * an odd value and its _CB reply sits at the next even value, from 1/2 up to 83/84. Zero marks an
 * unset method, and the error callback sits alone at 1000000000, so new pairs can be appended at
 * 85/86 onward without reaching it. Protobuf writes an enum as its integer, so peers agree on the
 * Value numbers, not on the C# names.
 */
namespace Vellelia.CWSI.Domain.CommonApi.Entities
{
	using ProtoBuf;

	/// <summary>
	/// The Name given here and in each ProtoEnum sets the identifier protobuf-net uses for this
	/// enum and its members when it emits a schema. Renaming a C# member leaves the wire format
	/// unchanged, but changing any Value breaks decoding by a peer that still uses the old number.
	/// </summary>
	[ProtoContract(Name = "ClientMethod")]
	public enum ClientMethod
	{
		// Undefined
		[ProtoEnum(Name = "UNDEFINED_CLIENT_METHOD", Value = 0)]
		UndefinedClientMethod = 0,

		/// <summary>
		/// Value 0 belongs to the undefined member, so the first real request starts at 1. A
		/// MessageMetadata whose field 3 was never set keeps the default 0 and reads as
		/// UndefinedClientMethod, not as this member.
		/// </summary>
		[ProtoEnum(Name = "GET_CLIENT_INFO", Value = 1)]
		GetClientInfo = 1,

		[ProtoEnum(Name = "GET_CLIENT_INFO_CB", Value = 2)]
		GetClientInfoCb = 2,

		[ProtoEnum(Name = "SET_API_VERSION", Value = 3)]
		SetApiVersion = 3,

		[ProtoEnum(Name = "SET_API_VERSION_CB", Value = 4)]
		SetApiVersionCb = 4,

		/// <summary>
		/// List and single-item requests are separate pairs: the list pair is 5/6 and the
		/// single-item pair is 7/8. The same list-then-single order repeats for instruments (21/22
		/// then 27/28), results (33/34 then 35/36), files (45/46 then 47/48), users (57/58 then
		/// 59/60) and references (71/72 then 73/74).
		/// </summary>
		[ProtoEnum(Name = "GET_CALIBRATOR_INFO_LIST", Value = 5)]
		GetCalibratorInfoList = 5,

		[ProtoEnum(Name = "GET_CALIBRATOR_INFO_LIST_CB", Value = 6)]
		GetCalibratorInfoListCb = 6,

		[ProtoEnum(Name = "GET_CALIBRATOR_INFO", Value = 7)]
		GetCalibratorInfo = 7,

		[ProtoEnum(Name = "GET_CALIBRATOR_INFO_CB", Value = 8)]
		GetCalibratorInfoCb = 8,

		/// <summary>
		/// Reserve and release are two neighbouring pairs, 9/10 and 11/12. Each has its own
		/// callback value, so the number on a reply is enough to tell which of the two requests it
		/// answers.
		/// </summary>
		[ProtoEnum(Name = "RESERVE_CALIBRATOR", Value = 9)]
		ReserveCalibrator = 9,

		[ProtoEnum(Name = "RESERVE_CALIBRATOR_CB", Value = 10)]
		ReserveCalibratorCb = 10,

		[ProtoEnum(Name = "RELEASE_CALIBRATOR", Value = 11)]
		ReleaseCalibrator = 11,

		[ProtoEnum(Name = "RELEASE_CALIBRATOR_CB", Value = 12)]
		ReleaseCalibratorCb = 12,

		[ProtoEnum(Name = "GET_CALIBRATOR_SETTINGS", Value = 13)]
		GetCalibratorSettings = 13,

		[ProtoEnum(Name = "GET_CALIBRATOR_SETTINGS_CB", Value = 14)]
		GetCalibratorSettingsCb = 14,

		[ProtoEnum(Name = "UPDATE_CALIBRATOR_SETTINGS", Value = 15)]
		UpdateCalibratorSettings = 15,

		[ProtoEnum(Name = "UPDATE_CALIBRATOR_SETTINGS_CB", Value = 16)]
		UpdateCalibratorSettingsCb = 16,

		[ProtoEnum(Name = "SET_CALIBRATOR_COMMUNICATION", Value = 17)]
		SetCalibratorCommunication = 17,

		[ProtoEnum(Name = "SET_CALIBRATOR_COMMUNICATION_CB", Value = 18)]
		SetCalibratorCommunicationCb = 18,

		[ProtoEnum(Name = "GET_CALIBRATOR_COMMUNICATION", Value = 19)]
		GetCalibratorCommunication = 19,

		[ProtoEnum(Name = "GET_CALIBRATOR_COMMUNICATION_CB", Value = 20)]
		GetCalibratorCommunicationCb = 20,

		[ProtoEnum(Name = "GET_CALIBRATOR_INSTRUMENT_LIST", Value = 21)]
		GetCalibratorInstrumentList = 21,

		[ProtoEnum(Name = "GET_CALIBRATOR_INSTRUMENT_LIST_CB", Value = 22)]
		GetCalibratorInstrumentListCb = 22,

		[ProtoEnum(Name = "ADD_CALIBRATOR_INSTRUMENT", Value = 23)]
		AddCalibratorInstrument = 23,

		[ProtoEnum(Name = "ADD_CALIBRATOR_INSTRUMENT_CB", Value = 24)]
		AddCalibratorInstrumentCb = 24,

		/// <summary>
		/// The bulk delete uses 25/26 and the single instrument delete uses 31/32. The two need
		/// distinct values because only the number travels on the wire.
		/// </summary>
		[ProtoEnum(Name = "DELETE_ALL_CALIBRATOR_INSTRUMENTS", Value = 25)]
		DeleteAllCalibratorInstruments = 25,

		[ProtoEnum(Name = "DELETE_ALL_CALIBRATOR_INSTRUMENTS_CB", Value = 26)]
		DeleteAllCalibratorInstrumentsCb = 26,

		[ProtoEnum(Name = "GET_CALIBRATOR_INSTRUMENT", Value = 27)]
		GetCalibratorInstrument = 27,

		[ProtoEnum(Name = "GET_CALIBRATOR_INSTRUMENT_CB", Value = 28)]
		GetCalibratorInstrumentCb = 28,

		[ProtoEnum(Name = "UPDATE_CALIBRATOR_INSTRUMENT", Value = 29)]
		UpdateCalibratorInstrument = 29,

		[ProtoEnum(Name = "UPDATE_CALIBRATOR_INSTRUMENT_CB", Value = 30)]
		UpdateCalibratorInstrumentCb = 30,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_INSTRUMENT", Value = 31)]
		DeleteCalibratorInstrument = 31,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_INSTRUMENT_CB", Value = 32)]
		DeleteCalibratorInstrumentCb = 32,

		[ProtoEnum(Name = "GET_CALIBRATOR_RESULT_LIST", Value = 33)]
		GetCalibratorResultList = 33,

		[ProtoEnum(Name = "GET_CALIBRATOR_RESULT_LIST_CB", Value = 34)]
		GetCalibratorResultListCb = 34,

		[ProtoEnum(Name = "GET_CALIBRATOR_RESULT", Value = 35)]
		GetCalibratorResult = 35,

		[ProtoEnum(Name = "GET_CALIBRATOR_RESULT_CB", Value = 36)]
		GetCalibratorResultCb = 36,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_RESULT", Value = 37)]
		DeleteCalibratorResult = 37,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_RESULT_CB", Value = 38)]
		DeleteCalibratorResultCb = 38,

		[ProtoEnum(Name = "GET_CALIBRATOR_DATA", Value = 39)]
		GetCalibratorData = 39,

		[ProtoEnum(Name = "GET_CALIBRATOR_DATA_CB", Value = 40)]
		GetCalibratorDataCb = 40,

		[ProtoEnum(Name = "ADD_CALIBRATOR_DATA", Value = 41)]
		AddCalibratorData = 41,

		[ProtoEnum(Name = "ADD_CALIBRATOR_DATA_CB", Value = 42)]
		AddCalibratorDataCb = 42,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_DATA", Value = 43)]
		DeleteCalibratorData = 43,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_DATA_CB", Value = 44)]
		DeleteCalibratorDataCb = 44,

		[ProtoEnum(Name = "GET_CALIBRATOR_FILE_LIST", Value = 45)]
		GetCalibratorFileList = 45,

		[ProtoEnum(Name = "GET_CALIBRATOR_FILE_LIST_CB", Value = 46)]
		GetCalibratorFileListCb = 46,

		[ProtoEnum(Name = "GET_CALIBRATOR_FILE", Value = 47)]
		GetCalibratorFile = 47,

		[ProtoEnum(Name = "GET_CALIBRATOR_FILE_CB", Value = 48)]
		GetCalibratorFileCb = 48,

		[ProtoEnum(Name = "ADD_CALIBRATOR_FILE", Value = 49)]
		AddCalibratorFile = 49,

		[ProtoEnum(Name = "ADD_CALIBRATOR_FILE_CB", Value = 50)]
		AddCalibratorFileCb = 50,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_FILE", Value = 51)]
		DeleteCalibratorFile = 51,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_FILE_CB", Value = 52)]
		DeleteCalibratorFileCb = 52,

		/// <summary>
		/// The existence checks at 53/54 and 67/68 come after the file pairs, not beside the other
		/// instrument pairs at 21 to 32. Numeric order therefore does not group members by subject,
		/// and a range test over 21 to 32 would miss them.
		/// </summary>
		[ProtoEnum(Name = "DOES_CALIBRATOR_INSTRUMENT_EXIST", Value = 53)]
		DoesCalibratorInstrumentExist = 53,

		[ProtoEnum(Name = "DOES_CALIBRATOR_INSTRUMENT_EXIST_CB", Value = 54)]
		DoesCalibratorInstrumentExistCb = 54,

		[ProtoEnum(Name = "REFRESH_CALIBRATOR_INSTRUMENT_LIST", Value = 55)]
		RefreshCalibratorInstrumentList = 55,

		[ProtoEnum(Name = "REFRESH_CALIBRATOR_INSTRUMENT_LIST_CB", Value = 56)]
		RefreshCalibratorInstrumentListCb = 56,

		[ProtoEnum(Name = "GET_CALIBRATOR_USER_LIST", Value = 57)]
		GetCalibratorUserList = 57,

		[ProtoEnum(Name = "GET_CALIBRATOR_USER_LIST_CB", Value = 58)]
		GetCalibratorUserListCb = 58,

		[ProtoEnum(Name = "GET_CALIBRATOR_USER", Value = 59)]
		GetCalibratorUser = 59,

		[ProtoEnum(Name = "GET_CALIBRATOR_USER_CB", Value = 60)]
		GetCalibratorUserCb = 60,

		[ProtoEnum(Name = "ADD_CALIBRATOR_USER", Value = 61)]
		AddCalibratorUser = 61,

		[ProtoEnum(Name = "ADD_CALIBRATOR_USER_CB", Value = 62)]
		AddCalibratorUserCb = 62,

		[ProtoEnum(Name = "UPDATE_CALIBRATOR_USER_LIST", Value = 63)]
		UpdateCalibratorUserList = 63,

		[ProtoEnum(Name = "UPDATE_CALIBRATOR_USER_LIST_CB", Value = 64)]
		UpdateCalibratorUserListCb = 64,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_USER", Value = 65)]
		DeleteCalibratorUser = 65,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_USER_CB", Value = 66)]
		DeleteCalibratorUserCb = 66,

		[ProtoEnum(Name = "DOES_CALIBRATOR_INSTRUMENT_WITH_RESULT_EXIST", Value = 67)]
		DoesCalibratorInstrumentWithResultExist = 67,

		[ProtoEnum(Name = "DOES_CALIBRATOR_INSTRUMENT_WITH_RESULT_EXIST_CB", Value = 68)]
		DoesCalibratorInstrumentWithResultExistCb = 68,

		[ProtoEnum(Name = "SET_CALIBRATOR_DATABASE_INFO", Value = 69)]
		SetCalibratorDatabaseInfo = 69,

		[ProtoEnum(Name = "SET_CALIBRATOR_DATABASE_INFO_CB", Value = 70)]
		SetCalibratorDatabaseInfoCb = 70,

		[ProtoEnum(Name = "GET_CALIBRATOR_REFERENCE_LIST", Value = 71)]
		GetCalibratorReferenceList = 71,

		[ProtoEnum(Name = "GET_CALIBRATOR_REFERENCE_LIST_CB", Value = 72)]
		GetCalibratorReferenceListCb = 72,

		[ProtoEnum(Name = "GET_CALIBRATOR_REFERENCE", Value = 73)]
		GetCalibratorReference = 73,

		[ProtoEnum(Name = "GET_CALIBRATOR_REFERENCE_CB", Value = 74)]
		GetCalibratorReferenceCb = 74,

		[ProtoEnum(Name = "ADD_CALIBRATOR_REFERENCE", Value = 75)]
		AddCalibratorReference = 75,

		[ProtoEnum(Name = "ADD_CALIBRATOR_REFERENCE_CB", Value = 76)]
		AddCalibratorReferenceCb = 76,

		[ProtoEnum(Name = "UPDATE_CALIBRATOR_REFERENCE", Value = 77)]
		UpdateCalibratorReference = 77,

		[ProtoEnum(Name = "UPDATE_CALIBRATOR_REFERENCE_CB", Value = 78)]
		UpdateCalibratorReferenceCb = 78,

		/// <summary>
		/// Reference updates and deletes each have a single-item pair and a list pair: update uses
		/// 77/78 and 79/80, and delete uses 81/82 and 83/84. 84 is the highest paired value, so the
		/// next free pair is 85/86.
		/// </summary>
		[ProtoEnum(Name = "UPDATE_CALIBRATOR_REFERENCE_LIST", Value = 79)]
		UpdateCalibratorReferenceList = 79,

		[ProtoEnum(Name = "UPDATE_CALIBRATOR_REFERENCE_LIST_CB", Value = 80)]
		UpdateCalibratorReferenceListCb = 80,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_REFERENCE", Value = 81)]
		DeleteCalibratorReference = 81,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_REFERENCE_CB", Value = 82)]
		DeleteCalibratorReferenceCb = 82,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_REFERENCE_LIST", Value = 83)]
		DeleteCalibratorReferenceList = 83,

		[ProtoEnum(Name = "DELETE_CALIBRATOR_REFERENCE_LIST_CB", Value = 84)]
		DeleteCalibratorReferenceListCb = 84,

		/// <summary>
		/// The error callback lies far above the paired range and has no request partner, so the
		/// odd/even rule does not apply to it. 1000000000 still fits in a 32-bit int. ServerMethod
		/// uses the same number for its own error callback, and this causes no ambiguity because
		/// MessageMetadata holds the two enums in separate fields, 3 and 4.
		/// </summary>
		[ProtoEnum(Name = "CLIENT_API_ERROR_CB", Value = 1000000000)]
		ClientApiErrorCb = 1000000000,
	}
}
