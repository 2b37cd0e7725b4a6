/*
 * Loads calibration procedures from the database through OleDb command fields that
 * InitializeComponent prepares, and builds typed procedure objects from them. GetAllProcedures
 * returns procedure codes for a position or a device. GetInstrumentByProcCode and
 * GetInstrumentData layer function, position and device data onto an instrument function before
 * loading its procedure. GetProcedureData reads the last calibration time, tries the active
 * procedure, and can fall back to GetNonActiveProcedureData. Both hand their reader to
 * GetProcedureBaseData, which builds a switch, scale, check-list or transmitter procedure from the
 * first row; point lists, check-list groups and document links are attached afterwards. The
 * command fields are shared by every call, so each method sets Connection, Transaction and
 * parameter values again before it executes.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using System.Text;
using AldeNex;
using ValtaRa;
using Constants = ValtaRa.Constants;
using PrivoTia;

namespace WelmeRex
{
	/// <summary>
	/// Class implementing extended ElvilixBench calibration procedure reading functionality.
	/// </summary>
	public partial class DbIOCalProcedureExt : Component
	{
		#region Data related Members ***************************************************

		/// <summary>
		/// Position database access object.
		/// </summary>
		private DbIOPositionExt DbIOPositionExt = null;

		/// <summary>
		/// Device database access object.
		/// </summary>
		private DbIODeviceExt DbIODeviceExt = null;

		/// <summary>
		/// Instrument database access object.
		/// </summary>
		private DbIOInstrumentExt DbIOInstrumentExt = null;

		/// <summary>
		/// Base calibration procedure database access object.
		/// </summary>
		private DbIOCalProcedure DbIOCalProcedure = null;

		/// <summary>
		///General database access object.
		/// </summary>
		private DbIOGeneralExt DbIOGeneralExt = null;

		#endregion

		#region Member Construction ****************************************************

		/// <summary>
		/// Constructor which links the component.
		/// </summary>
		/// <param name="Container">The parent container.</param>
		public DbIOCalProcedureExt(System.ComponentModel.IContainer Container) : this()
		{
			// Adding the component to the container lets the container dispose it along with its
			// other components; the parameterless constructor has already run through this().
			Container.Add(this);
		}

		/// <summary>
		/// Default constructor.
		/// </summary>
		public DbIOCalProcedureExt()
		{
			//
			// Required for Windows.Forms Class Composition Designer support
			//
			InitializeComponent();

			// These helpers are created once per instance and reused by every query method. Those
			// methods pass the caller's connection and transaction to them on each call.
			this.DbIOPositionExt = new DbIOPositionExt();
			this.DbIODeviceExt = new DbIODeviceExt();
			this.DbIOInstrumentExt = new DbIOInstrumentExt();
			this.DbIOCalProcedure = new DbIOCalProcedure();
			this.DbIOGeneralExt = new DbIOGeneralExt();
		}

		#endregion

		#region Component Designer generated code **************************************

		/// <summary>
		/// OleDb binds parameters by their position in the collection, not by name. The names given
		/// in InitializeComponent only let the methods below find each parameter through the
		/// indexer.
		/// </summary>
		internal System.Data.OleDb.OleDbCommand cmdSelectProcedure;
		/// <summary>
		/// Only OleDbConnection1 gets its ConnectionString and InfoMessage handler in
		/// InitializeComponent. Every query method below replaces a command's Connection with the
		/// caller's connection before it executes.
		/// </summary>
		internal System.Data.OleDb.OleDbConnection OleDbConnection1;
		/// <summary>
		/// Used only by GetNonActiveProcedureData, with a single FUNCCODE parameter.
		/// </summary>
		internal System.Data.OleDb.OleDbCommand cmdSelectProcedureNA;
		/// <summary>
		/// Read by GetProcedureData for the LASTCALNTIME column, keyed by FUNCCODE.
		/// </summary>
		internal System.Data.OleDb.OleDbCommand cmdGetLastCalnTime;
		/// <summary>
		/// Takes POSID, a VarWChar of size 65, and ISACTIVE as an integer flag; GetAllProcedures
		/// reads the CODE column from its rows.
		/// </summary>
		internal System.Data.OleDb.OleDbCommand cmdGetPosProcedureCodes;
		/// <summary>
		/// The device counterpart of cmdGetPosProcedureCodes: DEVID, a VarWChar of size 65, plus
		/// the same ISACTIVE flag.
		/// </summary>
		internal System.Data.OleDb.OleDbCommand cmdGetDevProcedureCodes;
		/// <summary>
		/// Selects a procedure row by its own CODE. The row is read by GetProcedureBaseData, so it
		/// must carry the columns that method expects for the instrument's type.
		/// </summary>
		internal System.Data.OleDb.OleDbCommand cmdSelectProcedureByCode;
		/// <summary>
		/// Its text is set inline: it selects FUNCCODE from CALPROCEDURE for one CODE, which lets
		/// GetInstrumentByProcCode go from a procedure code to its instrument function.
		/// </summary>
		internal System.Data.OleDb.OleDbCommand cmdGetFuncCodeByProcCode;
		#endregion **********************************************************************

		#region Misc Methods and Events *************************************************

		/// <summary>
		/// InitializeComponent wires this handler only to OleDbConnection1. Messages raised on the
		/// caller's connections, which the query methods actually use, do not reach it.
		/// </summary>
		private void OleDbConnection1_InfoMessage(object sender, System.Data.OleDb.OleDbInfoMessageEventArgs e)
		{

		}
		#endregion *********************************************************************

		#region Get Procedures Query and Execute ****************************************

		/// <summary>
		/// Gets calibration procedures for a position or device according to the
		/// specified criteria.
		/// </summary>
		/// <param name="posID">Position to get procedures for.</param>
		/// <param name="devID">Device to get procedures for.</param>
		/// <param name="activeProc">True if active procedure instruments.</param>
		/// <param name="connection"> An open database connection.</param>
		/// <param name="transaction">A transaction which has not been commited.</param>
		public List<int> GetAllProcedures(
			string posID,
			string devID,
			bool activeProc,
			IDbConnection connection,
			System.Data.IDbTransaction transaction)
		{
			// The list collects the CODE column of each returned row in reader order. Duplicates
			// are kept as returned, and no rows give an empty list.
			List<int> InstruFuncCodes = new List<int>();
			// Only one of the two branches below assigns the reader. posID is checked first, so
			// devID is ignored whenever posID is non-empty.
			IDataReader dbReader = null;
			// get all instruments to be tested
			if (!String.IsNullOrEmpty(posID))
			{
				// The connection must be an OleDbConnection; any other IDbConnection becomes null
				// through the as cast. If that connection has a pending transaction, it has to be
				// passed in as well, because OleDb requires the command to be enlisted in it.
				this.cmdGetPosProcedureCodes.Connection = connection as OleDbConnection;
				this.cmdGetPosProcedureCodes.Transaction = transaction as System.Data.OleDb.OleDbTransaction;
				this.cmdGetPosProcedureCodes.Parameters["POSID"].Value = posID;
				// ISACTIVE is declared as OleDbType.Integer, so the flag is sent as 1 for true and
				// 0 for false.
				if (activeProc)
				{
					this.cmdGetPosProcedureCodes.Parameters["ISACTIVE"].Value = 1;
				}
				else
				{
					this.cmdGetPosProcedureCodes.Parameters["ISACTIVE"].Value = 0;
				}

				// The reader keeps the connection busy until it is closed after the loop.
				dbReader = this.cmdGetPosProcedureCodes.ExecuteReader();
			}
			else if (!String.IsNullOrEmpty(devID))
			{
				// The device branch mirrors the position branch step for step, with DEVID in place
				// of POSID.
				this.cmdGetDevProcedureCodes.Connection = connection as OleDbConnection;
				this.cmdGetDevProcedureCodes.Transaction = transaction as System.Data.OleDb.OleDbTransaction;
				this.cmdGetDevProcedureCodes.Parameters["DEVID"].Value = devID;
				if (activeProc)
				{
					this.cmdGetDevProcedureCodes.Parameters["ISACTIVE"].Value = 1;
				}
				else
				{
					this.cmdGetDevProcedureCodes.Parameters["ISACTIVE"].Value = 0;
				}

				dbReader = this.cmdGetDevProcedureCodes.ExecuteReader();
			}
			// Every row is read, not just the first, unlike the single-row readers used elsewhere
			// in this class.
			while (dbReader.Read())
			{
				// Only the CODE column is taken from each row.
				InstruFuncCodes.Add(ReadDb.GetInt32(dbReader, "CODE"));
			}
			// The reader is closed before returning, so later commands on the same connection can
			// run.
			dbReader.Close();

			return InstruFuncCodes;
		}

		/// <summary>
		/// Gets the instrument function data and basic procedure data associated with the
		/// given instrument procedure code.
		/// </summary>
		/// <param name="posID">The position the instrument procedure is associated with.</param>
		/// <param name="devID">The device the instrument procedure is associated with.</param>
		/// <param name="calProcCode">The instrument procedure code to get the data for.</param>
		/// <param name="plantSeparator">Character separator used in the client application instrument tag number.</param>
		/// <param name="connection">An open database connection to the data source.</param>
		/// <param name="transaction">A transaction which has not been commited.</param>
		/// <returns>The instrument procedure and function data in a <see cref="CalnProcedure"/> object</returns>
		public CalnProcedure GetInstrumentByProcCode(string posID, string devID, int calProcCode, char plantSeparator, IDbConnection connection,
															System.Data.IDbTransaction transaction)
		{
			// dbReader is reused for each query in turn, and each reader is closed before the next
			// one opens.
			IDataReader dbReader;
			// instrufunc stays null when no CALPROCEDURE row matches calProcCode, and is then
			// passed on as null to the helper calls below.
			InstrumentFunction instrufunc = null;

			// get the associated instrument function code from the calibration procedure code
			this.cmdGetFuncCodeByProcCode.Connection = connection as OleDbConnection;
			// The transaction must be an OleDbTransaction on the same connection; the as cast
			// turns anything else into null.
			this.cmdGetFuncCodeByProcCode.Transaction = transaction as System.Data.OleDb.OleDbTransaction;
			// The procedure code is the only input to this lookup. posID and devID are not checked
			// against the database here.
			this.cmdGetFuncCodeByProcCode.Parameters["CODE"].Value = calProcCode;
			// The command text is visible in InitializeComponent: FUNCCODE from CALPROCEDURE where
			// CODE equals the parameter.
			dbReader = this.cmdGetFuncCodeByProcCode.ExecuteReader();
			// Only the first matching row is used; any further rows are ignored.
			if (dbReader.Read())
			{
				// A PelbeRia is built from the FUNCCODE and held as an InstrumentFunction. The
				// position and device IDs come from the caller, not from the database row.
				instrufunc = new PelbeRia(ReadDb.GetInt32(dbReader, "FUNCCODE"));
				instrufunc.PositionID = posID;
				instrufunc.DeviceID = devID;
			}
			// The reader must be closed here, because the helper calls below run their own
			// commands on the same connection.
			dbReader.Close();

			// Get the data for that instrument function
			instrufunc = DbIOInstrumentExt.GetFunctionData(instrufunc, false, true, connection, transaction);
			// Each helper returns the object that the next one receives, so function, position and
			// device data are layered onto one instrument function in that order. GetFunctionData
			// above is called with false and true as its flags.
			instrufunc = DbIOPositionExt.GetPositionData(instrufunc,
														plantSeparator, connection, transaction, true);
			// The returned object is what GetProcedureBaseData uses to pick the procedure type and
			// to build error limits from its input and output ranges.
			instrufunc = DbIODeviceExt.GetDeviceData(instrufunc, connection, transaction);

			// Get the procedure data
			DateTime LastCalnTime = new DateTime();
			// LastCalnTime is left at DateTime.MinValue, so any Fixed or None interval built below
			// starts from that value. GetProcedureData reads this time from the database instead.
			cmdSelectProcedureByCode.Connection = connection as OleDbConnection;
			cmdSelectProcedureByCode.Transaction = transaction as System.Data.OleDb.OleDbTransaction;
			// The procedure is selected by its own code, the same value used for the FUNCCODE
			// lookup above.
			cmdSelectProcedureByCode.Parameters["CODE"].Value = calProcCode;
			
			// GetProcedureBaseData reads at most one row and always closes this reader. It returns
			// null when no row matches, and then none of the type checks below apply.
			CalnProcedure calnProcedure = GetProcedureBaseData(cmdSelectProcedureByCode.ExecuteReader(), 
															instrufunc, LastCalnTime, Value.UseAwayFromZeroRounding);

			// The base object is built as a Bx subtype by GetProcedureBaseData, which is why the
			// later Bx casts for document links succeed on the objects it creates.
			if (calnProcedure is CalnProcedureXmtr)
			{
				// Only ScalabilityModes.Fixed sets bMeasurePoints to true; every other mode passes
				// false to the point-list query.
				bool bMeasurePoints = (((CalnProcedureXmtr)calnProcedure).Scalability == Constants.ScalabilityModes.Fixed);
				((CalnProcedureXmtr)calnProcedure).CalnPoints =
						DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.Linearity, connection, transaction);

				((BxCalnProcedureXmtr)calnProcedure).ProcedureDocumentLinks =
						DbIOGeneralExt.GetDocumentList(calnProcedure.DbCode, (int)Constants.ParentTypes.CALPROCEDURE, connection, transaction);

			
			}
			else if (calnProcedure is CalnProcedureScale)
			{
				// A scale gets four point lists, one per repeat type. Each is a separate query
				// with the same DbCode and the same bMeasurePoints flag.
				bool bMeasurePoints = (((CalnProcedureScale)calnProcedure).Scalability == Constants.ScalabilityModes.Fixed);
				((CalnProcedureScale)calnProcedure).LinearityCalnPoints =
						DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.Linearity, connection, transaction);
				((CalnProcedureScale)calnProcedure).EccentricityCalnPoints =
						DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.Eccentricity, connection, transaction);
				((CalnProcedureScale)calnProcedure).RepeatabilityCalnPoints =
						DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.Repeatability, connection, transaction);
				((CalnProcedureScale)calnProcedure).MinimumWeightCalnPoints =
						DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.MinimumWeight, connection, transaction);
	
				((BxCalnProcedureScale)calnProcedure).ProcedureDocumentLinks =
						DbIOGeneralExt.GetDocumentList(calnProcedure.DbCode, (int)Constants.ParentTypes.CALPROCEDURE, connection, transaction);

			}

			else if (calnProcedure is BxCalnProcedureSwitch)
			{

				((BxCalnProcedureSwitch)calnProcedure).ProcedureDocumentLinks =
						DbIOGeneralExt.GetDocumentList(calnProcedure.DbCode, (int)Constants.ParentTypes.CALPROCEDURE, connection, transaction);
			}
			else if (calnProcedure is BxCalnProcedureCheckList)
			{
				((CalnProcedureCheckList)(BxCalnProcedureCheckList)calnProcedure).CheckListGroups =
						DbIOCalProcedure.GetCheckListGroupByProcCode(calnProcedure.DbCode, connection, transaction);

				((BxCalnProcedureCheckList)calnProcedure).ProcedureDocumentLinks =
						DbIOGeneralExt.GetDocumentList(calnProcedure.DbCode, (int)Constants.ParentTypes.CALPROCEDURE, connection, transaction);
			}

			// The result is null when no procedure row exists for calProcCode. Otherwise it
			// carries the base data plus the type-specific lists.
			return calnProcedure;
		}

		/// <summary>
		/// Gets the function instrument data and procedure data.
		/// </summary>
		/// <param name="instruFunc">Instrument function object.</param>
		/// <param name="notActive">If true then a non-active procedure is looked up
		/// when no active procedure is found.</param>
		/// <param name="plantSeparator">Character separator used in the client application instrument tag number.</param>
		/// <param name="connection">An open database connection.</param>
		/// <param name="transaction">DB transaction where to run the above queries.</param>
		public CalnProcedure GetInstrumentData(
			InstrumentFunction instruFunc,
			bool notActive,
			char plantSeparator,
			IDbConnection connection,
			System.Data.IDbTransaction transaction)
		{
			// notActive is passed straight to GetFunctionData as well as to GetProcedureData, so
			// it affects both lookups.
			instruFunc = this.DbIOInstrumentExt.GetFunctionData(instruFunc, 
				false, notActive, connection, transaction);
			// The position lookup receives plantSeparator and true, the same arguments
			// GetInstrumentByProcCode uses.
			instruFunc = DbIOPositionExt.GetPositionData(instruFunc, 
				plantSeparator, connection, transaction, true);
			// Device data is applied last, after function and position data.
			instruFunc = DbIODeviceExt.GetDeviceData(instruFunc, connection, transaction);
			// When the helpers return null, GetProcedureData returns null without running a query.
			return GetProcedureData(instruFunc, notActive, connection, transaction);
		}

		/// <summary>
		/// Gets the procedure data from the database.
		/// </summary>
		/// <param name="instruFunc">Instrument function object.</param>
		/// <param name="notActive">If true then a non-active procedure is looked up
		/// when no active procedure is found.</param>
		/// <param name="connection">An open database connection.</param>
		/// <param name="transaction">A transaction which has not been commited.</param>
		public CalnProcedure GetProcedureData(InstrumentFunction instruFunc, bool notActive, IDbConnection connection, System.Data.IDbTransaction transaction)
		{
			// The default value, DateTime.MinValue, is kept when the last-calibration query
			// returns no row or a NULL LASTCALNTIME.
			DateTime dtLastCalnTime = new DateTime();


			// The catch below only rethrows, so errors propagate unchanged and the stack trace is
			// kept.
			try
			{
				// A null instrument function returns null before any query runs, and the inactive
				// fallback is not tried.
				if (instruFunc == null) return null;

				// Get the last calibration time (if any)
				OleDbParameterCollection cmdPars = this.cmdGetLastCalnTime.Parameters;
				// FUNCCODE is looked up by name just after this call, so it must still be in the
				// collection. A missing name throws to the caller.
				Helpers.ClearParameters(ref cmdPars);

				// The caller's connection replaces OleDbConnection1 for this command on every
				// call.
				this.cmdGetLastCalnTime.Connection = connection as OleDbConnection;
				this.cmdGetLastCalnTime.Transaction = transaction as System.Data.OleDb.OleDbTransaction;
				// FunCode is the only key for both the last-calibration query and the procedure
				// query that follows.
				this.cmdGetLastCalnTime.Parameters["FUNCCODE"].Value = instruFunc.FunCode;
				IDataReader dbReader = this.cmdGetLastCalnTime.ExecuteReader();
				// Only the first row counts; a second row would be ignored.
				if (dbReader.Read())
				{
					// NULL is tested first, so a row with no calibration yet keeps the default
					// time instead of being read as a date.
					if (dbReader["LASTCALNTIME"] != System.DBNull.Value)
					{
						// This time is what Fixed and None calibration intervals start from in
						// GetProcedureBaseData.
						dtLastCalnTime = ReadDb.GetDateTime(dbReader, "LASTCALNTIME");
					}
				}
				// The reader is closed before cmdSelectProcedure runs on the same connection.
				dbReader.Close();

				// The same parameter-clearing step is repeated for the procedure query before
				// FUNCCODE is set.
				cmdPars = this.cmdSelectProcedure.Parameters;
				Helpers.ClearParameters(ref cmdPars);
				// Get the procedure
				this.cmdSelectProcedure.Connection = connection as OleDbConnection;
				this.cmdSelectProcedure.Transaction = transaction as System.Data.OleDb.OleDbTransaction;
				this.cmdSelectProcedure.Parameters["FUNCCODE"].Value = instruFunc.FunCode;

				// This is the query for the active procedure. The reader is consumed and closed
				// inside GetProcedureBaseData.
				CalnProcedure calnProcedure = GetProcedureBaseData(
														this.cmdSelectProcedure.ExecuteReader(),
														instruFunc, dtLastCalnTime, Value.UseAwayFromZeroRounding);

				// The type-specific loading here matches GetInstrumentByProcCode and
				// GetNonActiveProcedureData; a change to one branch has to be made in all three
				// methods.
				if (calnProcedure is CalnProcedureXmtr)
				{
					// Only Fixed scalability sends true to GetCalPointsListByProcCode.
					bool bMeasurePoints = (((CalnProcedureXmtr)calnProcedure).Scalability == Constants.ScalabilityModes.Fixed);
					((CalnProcedureXmtr)calnProcedure).CalnPoints =
						DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints,
						Constants.RepeatTypes.Linearity, connection, transaction);

					((BxCalnProcedureXmtr)calnProcedure).ProcedureDocumentLinks =
						DbIOGeneralExt.GetDocumentList(calnProcedure.DbCode, (int)Constants.ParentTypes.CALPROCEDURE, connection, transaction);
				}

				else if (calnProcedure is CalnProcedureScale)
				{
					// The four scale lists are loaded in the order linearity, eccentricity,
					// repeatability, minimum weight, each through its own query.
					bool bMeasurePoints = (((CalnProcedureScale)calnProcedure).Scalability == Constants.ScalabilityModes.Fixed);
					((CalnProcedureScale)calnProcedure).LinearityCalnPoints =
							DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.Linearity, connection, transaction);
					((CalnProcedureScale)calnProcedure).EccentricityCalnPoints =
							DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.Eccentricity, connection, transaction);
					((CalnProcedureScale)calnProcedure).RepeatabilityCalnPoints =
							DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.Repeatability, connection, transaction);
					((CalnProcedureScale)calnProcedure).MinimumWeightCalnPoints =
							DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.MinimumWeight, connection, transaction);

					((BxCalnProcedureScale)calnProcedure).ProcedureDocumentLinks =
							DbIOGeneralExt.GetDocumentList(calnProcedure.DbCode, (int)Constants.ParentTypes.CALPROCEDURE, connection, transaction);
				}

				else if (calnProcedure is BxCalnProcedureSwitch)
				{
					((BxCalnProcedureSwitch)calnProcedure).ProcedureDocumentLinks =
							DbIOGeneralExt.GetDocumentList(calnProcedure.DbCode, (int)Constants.ParentTypes.CALPROCEDURE, connection, transaction);
				}
				else if (calnProcedure is BxCalnProcedureCheckList)
				{
					((CalnProcedureCheckList)(BxCalnProcedureCheckList)calnProcedure).CheckListGroups =
							DbIOCalProcedure.GetCheckListGroupByProcCode(calnProcedure.DbCode, connection, transaction);

					((BxCalnProcedureCheckList)calnProcedure).ProcedureDocumentLinks =
							DbIOGeneralExt.GetDocumentList(calnProcedure.DbCode, (int)Constants.ParentTypes.CALPROCEDURE, connection, transaction);
				}

				// The fallback runs only when no active procedure was built and notActive is true.
				// With notActive false and no row, null is returned. With notActive true and no
				// row, cmdSelectProcedureNA is queried, and the time read above is not passed on.
				if ((calnProcedure == null) & notActive)
					return GetNonActiveProcedureData(instruFunc, notActive, connection, transaction);
				else
					return calnProcedure;
			}
			catch
			{
				// Any exception in the active path, including failures while loading points,
				// check lists or documents, reaches the caller, and no inactive procedure is
				// returned in its place.
				throw;
			}
		}

		/// <summary>
		/// Gets procedure data from the database.
		/// </summary>
		/// <param name="instruFunc">Instrument function object.</param>
		/// <param name="notActive">If false then no procedure is looked up.</param>
		/// <param name="connection">An open database connection.</param>
		/// <param name="transaction">A transaction which has not been commited.</param>
		public CalnProcedure GetNonActiveProcedureData(InstrumentFunction instruFunc, bool notActive, IDbConnection connection, System.Data.IDbTransaction transaction)
		{
			// With notActive false, null is returned without any query, so this method only does
			// work when called with true.
			if (notActive)
			{
				// The catch below only rethrows; errors reach the caller as they are.
				try
				{
					// Get the procedure
					DateTime lastCalnTime = new DateTime();
					// The FUNCCODE parameter is cleared and then set again, as in
					// GetProcedureData.
					OleDbParameterCollection cmdPars = this.cmdSelectProcedureNA.Parameters;
					Helpers.ClearParameters(ref cmdPars);
					// The caller's connection and transaction are bound again here, because the
					// command fields are shared across calls.
					this.cmdSelectProcedureNA.Connection = connection as OleDbConnection;
					this.cmdSelectProcedureNA.Transaction = transaction as System.Data.OleDb.OleDbTransaction;
					// The inactive procedure is looked up by the same FunCode as the active one.
					this.cmdSelectProcedureNA.Parameters["FUNCCODE"].Value = instruFunc.FunCode;

					// lastCalnTime stays at DateTime.MinValue here, so Fixed and None intervals of
					// an inactive procedure start from that value.
					CalnProcedure calnProcedure = GetProcedureBaseData(
															this.cmdSelectProcedureNA.ExecuteReader(),
															instruFunc, lastCalnTime, Value.UseAwayFromZeroRounding);

					// The type dispatch matches the active path, so the same objects are filled in
					// the same way.
					if (calnProcedure is CalnProcedureXmtr)
					{
						// bMeasurePoints is true only for ScalabilityModes.Fixed.
						bool bMeasurePoints = (((CalnProcedureXmtr)calnProcedure).Scalability == Constants.ScalabilityModes.Fixed);
						((CalnProcedureXmtr)calnProcedure).CalnPoints =
							DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints,
							Constants.RepeatTypes.Linearity, connection, transaction);

						((BxCalnProcedureXmtr)calnProcedure).ProcedureDocumentLinks =
							DbIOGeneralExt.GetDocumentList(calnProcedure.DbCode, (int)Constants.ParentTypes.CALPROCEDURE, connection, transaction);
					}

					else if (calnProcedure is CalnProcedureScale)
					{
						// The four scale point lists are loaded as on the active path, each with
						// its own repeat type.
						bool bMeasurePoints = (((CalnProcedureScale)calnProcedure).Scalability == Constants.ScalabilityModes.Fixed);
						((CalnProcedureScale)calnProcedure).LinearityCalnPoints =
								DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.Linearity, connection, transaction);
						((CalnProcedureScale)calnProcedure).EccentricityCalnPoints =
								DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.Eccentricity, connection, transaction);
						((CalnProcedureScale)calnProcedure).RepeatabilityCalnPoints =
								DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.Repeatability, connection, transaction);
						((CalnProcedureScale)calnProcedure).MinimumWeightCalnPoints =
								DbIOCalProcedure.GetCalPointsListByProcCode(calnProcedure.DbCode, bMeasurePoints, Constants.RepeatTypes.MinimumWeight, connection, transaction);

						((BxCalnProcedureScale)calnProcedure).ProcedureDocumentLinks =
								DbIOGeneralExt.GetDocumentList(calnProcedure.DbCode, (int)Constants.ParentTypes.CALPROCEDURE, connection, transaction);
					}


					else if (calnProcedure is BxCalnProcedureSwitch)
					{
						((BxCalnProcedureSwitch)calnProcedure).ProcedureDocumentLinks =
								DbIOGeneralExt.GetDocumentList(calnProcedure.DbCode, (int)Constants.ParentTypes.CALPROCEDURE, connection, transaction);
					}


					else if (calnProcedure is BxCalnProcedureCheckList)
					{
						((CalnProcedureCheckList)(BxCalnProcedureCheckList)calnProcedure).CheckListGroups =
								DbIOCalProcedure.GetCheckListGroupByProcCode(calnProcedure.DbCode, connection, transaction);
						((BxCalnProcedureCheckList)calnProcedure).ProcedureDocumentLinks =
								DbIOGeneralExt.GetDocumentList(calnProcedure.DbCode, (int)Constants.ParentTypes.CALPROCEDURE, connection, transaction);
					}

					// The result is null when the inactive query returns no row.
					return calnProcedure;
				}
				catch
				{
					// Every failure reaches the caller, so it is not taken for a missing procedure.
					throw;
				}
			}
			else
				return null;
		}

		/// <summary>
		/// Puts the calibration procedure data into the object from the calProcedure
		/// data reader.
		/// </summary>
		public CalnProcedure GetProcedureBaseData(System.Data.IDataReader dbReader, InstrumentFunction instruFun, DateTime lastCalnTime, bool bRoundAwayFromZero)
		{
			// The finally block closes the reader on every path, including when there is no row
			// and when reading a column throws.
			try
			{
				// Remains null when the reader has no row, and the method then returns null.
				CalnProcedure calnProcedure = null;

				// Only the first row is turned into a procedure; any further rows are ignored.
				if (dbReader.Read())
				{
					// CODE and NAME are read before branching because every procedure type's
					// constructor takes them.
					int CalnProcedureCode = ReadDb.GetInt32(dbReader, "CODE");
					string CalnProcedureName = ReadDb.GetString(dbReader, "NAME");

					// The procedure type is chosen from the instrument function, not from a
					// column. The checks run in the order switch, scale, check list, and
					// everything else becomes a transmitter.
					if (instruFun.IsSwitch())
					{
						// The switch branch reads only SW-prefixed columns plus the four shared
						// scheduling columns further down.
						BxCalnProcedureSwitch calnProcedureSwitch = new BxCalnProcedureSwitch(instruFun, CalnProcedureCode, CalnProcedureName);

						// Switch procedures always reference input points; there is no
						// OUTPUTPOINTS lookup in this branch.
						calnProcedureSwitch.CalnPointsRef = Constants.EntityRoles.Input;
						calnProcedureSwitch.AutoTest = ReadDb.GetBool(dbReader, "SWAUTOTESTING");
						calnProcedureSwitch.Prescanning = ReadDb.GetBool(dbReader, "SWPRESCANNING");
						// A NULL scan limit leaves the property as the constructor set it, rather
						// than writing a value.
						if (dbReader["SWSCANLOLIM"] != System.DBNull.Value)
							calnProcedureSwitch.ScanLowLimit = ReadDb.GetDouble(dbReader, "SWSCANLOLIM");
						if (dbReader["SWSCANHILIM"] != System.DBNull.Value)
							calnProcedureSwitch.ScanHighLimit = ReadDb.GetDouble(dbReader, "SWSCANHILIM");
						// A NULL delay gives an empty TimeInterval, and the unit column is read
						// only when a value exists. For example, a delay of 5 with its unit code
						// becomes a TimeInterval of 5 in that unit, with DateTime.Now as its
						// reference.
						if (dbReader["SWPRESCANPOINTDELAY"] == System.DBNull.Value)
							calnProcedureSwitch.PrescanPntDelay = new TimeInterval();
						else
						{
							// The delay is read as an integer here, while scale and transmitter
							// delays are read as doubles.
							int delayValue = ReadDb.GetInt32(dbReader, "SWPRESCANPOINTDELAY");
							calnProcedureSwitch.PrescanPntDelay = new TimeInterval(delayValue,
									ReadDb.GetInt32(dbReader, "SWPRESCANPOINTDELAYUNITCODE"), DateTime.Now);
						}
						// Travel time follows the same NULL-or-value rule as the prescan delay,
						// with its own unit column.
						if (dbReader["SWTRAVELTIME"] == System.DBNull.Value)
							calnProcedureSwitch.TravelTime = new TimeInterval();
						else
						{
							int delayValue = ReadDb.GetInt32(dbReader, "SWTRAVELTIME");
							calnProcedureSwitch.TravelTime = new TimeInterval(delayValue,
									ReadDb.GetInt32(dbReader, "SWTRAVELTIMEUNITCODE"), DateTime.Now);
						}
						// The final ramp delay follows the same rule, using
						// SWFINALRAMPDELAYUNITCODE.
						if (dbReader["SWFINALRAMPDELAY"] == System.DBNull.Value)
							calnProcedureSwitch.FinalRampDelay = new TimeInterval();
						else
						{
							int delayValue = ReadDb.GetInt32(dbReader, "SWFINALRAMPDELAY");
							calnProcedureSwitch.FinalRampDelay = new TimeInterval(delayValue,
									ReadDb.GetInt32(dbReader, "SWFINALRAMPDELAYUNITCODE"), DateTime.Now);
						}
						// Integer codes are cast straight to the enum, so an unknown code is
						// stored as an unnamed enum value rather than rejected.
						calnProcedureSwitch.ErrDirecnSet = (CalnProcedureSwitch.ErrorDirections)(ReadDb.GetInt32(dbReader, "SWSETERRDIRCODE"));
						calnProcedureSwitch.ErrDirecnReset = (CalnProcedureSwitch.ErrorDirections)(ReadDb.GetInt32(dbReader, "SWRESETERRDIRCODE"));
						// A NULL reset multiplier leaves ResetErrMult unchanged.
						if (dbReader["SWRESETERRMULTIP"] != System.DBNull.Value)
							calnProcedureSwitch.ResetErrMult = ReadDb.GetDouble(dbReader, "SWRESETERRMULTIP");
						// The repeat count is read without a NULL check.
						calnProcedureSwitch.TestRepeatCount = ReadDb.GetInt32(dbReader, "SWREPEATCOUNT");

						// FIELDCAL, INTERVAL, INTERVALUNITCODE and WORKTIMENEEDED are set in each
						// of the four branches, on the concrete subtype, before the shared fields
						// below.
						calnProcedureSwitch.ProcedureFieldCal = ReadDb.GetBool(dbReader, "FIELDCAL");
						calnProcedureSwitch.ProcedureCalInterval = ReadDb.GetInt32(dbReader, "INTERVAL");
						calnProcedureSwitch.ProcedureCalIntervalUnit = ReadDb.GetInt32(dbReader, "INTERVALUNITCODE");
						calnProcedureSwitch.WorkTimeNeeded = ReadDb.GetDouble(dbReader, "WORKTIMENEEDED");

						// The switch object becomes the result that the common fields below are
						// applied to.
						calnProcedure = calnProcedureSwitch;
					}
					else if (instruFun.IsScale())
					{
						// SCALABILITYCODE is read before construction because the scale
						// constructor takes it; it is assigned to Scalability again below.
						Constants.ScalabilityModes scalabilityMode = (Constants.ScalabilityModes)(ReadDb.GetInt32(dbReader, "SCALABILITYCODE"));
						BxCalnProcedureScale calnProcedureScale = new BxCalnProcedureScale(instruFun, CalnProcedureCode, CalnProcedureName, scalabilityMode);

						// OUTPUTPOINTS true makes the calibration points reference the output;
						// false references the input.
						if (ReadDb.GetBool(dbReader, "OUTPUTPOINTS"))
							calnProcedureScale.CalnPointsRef = Constants.EntityRoles.Output;
						else
							calnProcedureScale.CalnPointsRef = Constants.EntityRoles.Input;
						
						// Acceptance and advancement codes are cast to their enums without range
						// checks.
						calnProcedureScale.RdnAcc = (Constants.RdngAccModes)(ReadDb.GetInt32(dbReader, "ACCEPTANCECODE"));
						calnProcedureScale.PntAdv = (Constants.PntAdvModes)(ReadDb.GetInt32(dbReader, "ADVANCEMENTCODE"));
						calnProcedureScale.Scalability = scalabilityMode;
						calnProcedureScale.Scale = (Constants.CalnPlanScales)(ReadDb.GetInt32(dbReader, "POINTSCALECODE"));
						// A NaN delay gives an empty TimeInterval. Otherwise DELAYUNITCODE is used
						// as read, even when it is 0, unlike the transmitter branch.
						double delayValue = ReadDb.GetDouble(dbReader, "CALPOINTDELAY");
						if (double.IsNaN(delayValue))
							calnProcedureScale.DelayTime = new TimeInterval();
						else
							calnProcedureScale.DelayTime = new TimeInterval(delayValue,
									ReadDb.GetInt32(dbReader, "DELAYUNITCODE"), DateTime.Now);

						// The accuracy class is cast from SCALEACCURACYCLASSCODE without a range
						// check.
						calnProcedureScale.AccuracyClass = (Constants.AccuracyClasses)(ReadDb.GetInt32(dbReader, "SCALEACCURACYCLASSCODE"));
						
						// The scale error limits are built with null as the first argument and the
						// instrument's ErrCalculation as the second.
						calnProcedureScale.ScaleErrorLimits = new ScaleErrorLimits(null, instruFun.ErrCalculation);
						calnProcedureScale.ScaleErrorLimits.ValuesType = (Constants.ErrorLimitTypes)(ReadDb.GetInt32(dbReader, "ERRORTYPECODE"));
						// Each of the ten reject thresholds pairs a value column with its own
						// resolution column. The first resolution column has no number suffix,
						// while the others end in 2 to 10.
						calnProcedureScale.ScaleErrorLimits.RejectIfScaleError1 = new Value(ReadDb.GetDouble(dbReader, "SCALEREJECTIFERROR1"), ReadDb.GetInt32(dbReader, "SCALEREJECTIFERRORRESOLUTION", 2), bRoundAwayFromZero);
						calnProcedureScale.ScaleErrorLimits.RejectIfScaleError2 = new Value(ReadDb.GetDouble(dbReader, "SCALEREJECTIFERROR2"), ReadDb.GetInt32(dbReader, "SCALEREJECTIFERRORRESOLUTION2", 2), bRoundAwayFromZero);
						calnProcedureScale.ScaleErrorLimits.RejectIfScaleError3 = new Value(ReadDb.GetDouble(dbReader, "SCALEREJECTIFERROR3"), ReadDb.GetInt32(dbReader, "SCALEREJECTIFERRORRESOLUTION3", 2), bRoundAwayFromZero);
						calnProcedureScale.ScaleErrorLimits.RejectIfScaleError4 = new Value(ReadDb.GetDouble(dbReader, "SCALEREJECTIFERROR4"), ReadDb.GetInt32(dbReader, "SCALEREJECTIFERRORRESOLUTION4", 2), bRoundAwayFromZero);
						calnProcedureScale.ScaleErrorLimits.RejectIfScaleError5 = new Value(ReadDb.GetDouble(dbReader, "SCALEREJECTIFERROR5"), ReadDb.GetInt32(dbReader, "SCALEREJECTIFERRORRESOLUTION5", 2), bRoundAwayFromZero);
						calnProcedureScale.ScaleErrorLimits.RejectIfScaleError6 = new Value(ReadDb.GetDouble(dbReader, "SCALEREJECTIFERROR6"), ReadDb.GetInt32(dbReader, "SCALEREJECTIFERRORRESOLUTION6", 2), bRoundAwayFromZero);
						calnProcedureScale.ScaleErrorLimits.RejectIfScaleError7 = new Value(ReadDb.GetDouble(dbReader, "SCALEREJECTIFERROR7"), ReadDb.GetInt32(dbReader, "SCALEREJECTIFERRORRESOLUTION7", 2), bRoundAwayFromZero);
						calnProcedureScale.ScaleErrorLimits.RejectIfScaleError8 = new Value(ReadDb.GetDouble(dbReader, "SCALEREJECTIFERROR8"), ReadDb.GetInt32(dbReader, "SCALEREJECTIFERRORRESOLUTION8", 2), bRoundAwayFromZero);
						calnProcedureScale.ScaleErrorLimits.RejectIfScaleError9 = new Value(ReadDb.GetDouble(dbReader, "SCALEREJECTIFERROR9"), ReadDb.GetInt32(dbReader, "SCALEREJECTIFERRORRESOLUTION9", 2), bRoundAwayFromZero);
						calnProcedureScale.ScaleErrorLimits.RejectIfScaleError10 = new Value(ReadDb.GetDouble(dbReader, "SCALEREJECTIFERROR10"), ReadDb.GetInt32(dbReader, "SCALEREJECTIFERRORRESOLUTION10", 2), bRoundAwayFromZero);
						// The repeatability standard deviation limit has no resolution column,
						// unlike the neighbouring limits.
						calnProcedureScale.ScaleErrorLimits.RejectIfRepeatabilityStdDevError = new Value(ReadDb.GetDouble(dbReader, "SCAREPEATABILITYSTDDEVLIMIT", double.NaN), bRoundAwayFromZero);
						calnProcedureScale.ScaleErrorLimits.RejectIfMinimumWeightUncertError = new Value(ReadDb.GetDouble(dbReader, "SCAMINIMUMWEIGHTUNCERTLIMIT", double.NaN), ReadDb.GetInt32(dbReader, "SCAMINWEIGHTUNCERTLIMITRESOL"), bRoundAwayFromZero);
						// The minimum-weight k value is read with 3 as the extra argument to
						// ReadDb.GetInt32.
						calnProcedureScale.ScaleErrorLimits.MinimumWeightKValue = ReadDb.GetInt32(dbReader, "SCAMINIMUMWEIGHTKVALUE", 3);
						// The two USP41 values each take their resolution from a column ending in
						// RESOL.
						calnProcedureScale.ScaleErrorLimits.USP41RepeatabilityAccuracyLimit = new Value(ReadDb.GetDouble(dbReader, "SCAREPACCURACYLIMIT", double.NaN), ReadDb.GetInt32(dbReader, "SCAREPACCURACYLIMITRESOL"), bRoundAwayFromZero);
						calnProcedureScale.ScaleErrorLimits.USP41STDReplacementFactor = new Value(ReadDb.GetDouble(dbReader, "SCASTDREPLACEMENTFACTOR", double.NaN), ReadDb.GetInt32(dbReader, "SCASTDREPLACEMENTFACTORRESOL"), bRoundAwayFromZero);
						// USP41REPEATABILITY is stored on the procedure itself, not on
						// ScaleErrorLimits.
						calnProcedureScale.USP41RepeatabilityTest = ReadDb.GetBool(dbReader, "USP41REPEATABILITY");

						// The ten error ranges are stored as plain doubles, with no Value wrapper
						// and no resolution.
						calnProcedureScale.ScaleErrorRange1 = ReadDb.GetDouble(dbReader, "SCALEERRORRANGE1");
						calnProcedureScale.ScaleErrorRange2 = ReadDb.GetDouble(dbReader, "SCALEERRORRANGE2");
						calnProcedureScale.ScaleErrorRange3 = ReadDb.GetDouble(dbReader, "SCALEERRORRANGE3");
						calnProcedureScale.ScaleErrorRange4 = ReadDb.GetDouble(dbReader, "SCALEERRORRANGE4");
						calnProcedureScale.ScaleErrorRange5 = ReadDb.GetDouble(dbReader, "SCALEERRORRANGE5");
						calnProcedureScale.ScaleErrorRange6 = ReadDb.GetDouble(dbReader, "SCALEERRORRANGE6");
						calnProcedureScale.ScaleErrorRange7 = ReadDb.GetDouble(dbReader, "SCALEERRORRANGE7");
						calnProcedureScale.ScaleErrorRange8 = ReadDb.GetDouble(dbReader, "SCALEERRORRANGE8");
						calnProcedureScale.ScaleErrorRange9 = ReadDb.GetDouble(dbReader, "SCALEERRORRANGE9");
						calnProcedureScale.ScaleErrorRange10 = ReadDb.GetDouble(dbReader, "SCALEERRORRANGE10");


						// The following scale modes are all integer codes cast to their enums
						// without validation.
						calnProcedureScale.ServiceErrors = ReadDb.GetBool(dbReader, "SCALESERVICEERROR");
						calnProcedureScale.Mass = (Constants.MassModes)(ReadDb.GetInt32(dbReader, "SCALEMASSCODE"));
						calnProcedureScale.EccentricityUncertainty = (Constants.EccentricityUncertaintyModes)(ReadDb.GetInt32(dbReader, "ECCENTRICITYUNCERTAINTYCODE"));
						calnProcedureScale.UncertaintyAtNoLoadPoint = (Constants.UncertaintyAtNoLoadPointModes)(ReadDb.GetInt32(dbReader, "UNCERTATNOLOADPOINTCODE"));
						calnProcedureScale.NoLoadUncertaintyFormula = (Constants.NoLoadUncertaintyFormulas)(ReadDb.GetInt32(dbReader, "NOLOADRESOLUNCERTCODE"));
						// The hysteresis flag is read as a boolean column.
						calnProcedureScale.UseHystInUncertCalc = ReadDb.GetBool(dbReader, "HYSTERESISUNCERTAINTYINCLUDED");

						// These are the same four scheduling columns that every branch reads.
						calnProcedureScale.ProcedureFieldCal = ReadDb.GetBool(dbReader, "FIELDCAL");
						calnProcedureScale.ProcedureCalInterval = ReadDb.GetInt32(dbReader, "INTERVAL");
						calnProcedureScale.ProcedureCalIntervalUnit = ReadDb.GetInt32(dbReader, "INTERVALUNITCODE");
						calnProcedureScale.WorkTimeNeeded = ReadDb.GetDouble(dbReader, "WORKTIMENEEDED");

						// The scale object becomes the result for the shared fields below.
						calnProcedure = calnProcedureScale;
					}
					else if (instruFun.IsCheckList())
					{
						// Check lists read only a description and a note requirement of their own;
						// they get no points role, delay or error limits.
						BxCalnProcedureCheckList calnProcedureCheckList = new BxCalnProcedureCheckList(instruFun, CalnProcedureCode, CalnProcedureName);

						// The description column is read as a string.
						calnProcedureCheckList.CheckListDescription = ReadDb.GetString(dbReader, "CHECKLISTDESCRIPTION");
						// REQUIRERESULTNOTE is an integer code cast to
						// Constants.RequireResultNote.
						calnProcedureCheckList.RequireResultNote = (Constants.RequireResultNote)ReadDb.GetInt32(dbReader, "REQUIRERESULTNOTE");

						// These are the four shared scheduling columns, as in the other branches.
						calnProcedureCheckList.ProcedureFieldCal = ReadDb.GetBool(dbReader, "FIELDCAL");
						calnProcedureCheckList.ProcedureCalInterval = ReadDb.GetInt32(dbReader, "INTERVAL");
						calnProcedureCheckList.ProcedureCalIntervalUnit = ReadDb.GetInt32(dbReader, "INTERVALUNITCODE");
						calnProcedureCheckList.WorkTimeNeeded = ReadDb.GetDouble(dbReader, "WORKTIMENEEDED");
						// The check-list object becomes the result for the shared fields below.
						calnProcedure = calnProcedureCheckList;
					}
					else
					{
						// Any instrument that is not a switch, scale or check list is handled as a
						// transmitter here.
						Constants.ScalabilityModes scalabilityMode = (Constants.ScalabilityModes)(ReadDb.GetInt32(dbReader, "SCALABILITYCODE"));
						BxCalnProcedureXmtr calnProcedureXmtr = new BxCalnProcedureXmtr(instruFun, CalnProcedureCode, CalnProcedureName, scalabilityMode);

						// The points role follows OUTPUTPOINTS, as in the scale branch.
						if (ReadDb.GetBool(dbReader, "OUTPUTPOINTS"))
							calnProcedureXmtr.CalnPointsRef = Constants.EntityRoles.Output;
						else
							calnProcedureXmtr.CalnPointsRef = Constants.EntityRoles.Input;
						
						// Acceptance, advancement and point-scale codes are cast without range
						// checks.
						calnProcedureXmtr.RdnAcc = (Constants.RdngAccModes)(ReadDb.GetInt32(dbReader, "ACCEPTANCECODE"));
						calnProcedureXmtr.PntAdv = (Constants.PntAdvModes)(ReadDb.GetInt32(dbReader, "ADVANCEMENTCODE"));
						calnProcedureXmtr.Scalability = scalabilityMode;
						calnProcedureXmtr.Scale = (Constants.CalnPlanScales)(ReadDb.GetInt32(dbReader, "POINTSCALECODE"));
						// The delay is read as a double, and NaN means no delay.
						double delayValue = (ReadDb.GetDouble(dbReader, "CALPOINTDELAY"));
						if (double.IsNaN(delayValue))
							calnProcedureXmtr.DelayTime = new TimeInterval();
						else
						{
							// A unit code of 0 leaves DelayTime unassigned. For example,
							// CALPOINTDELAY 5 with DELAYUNITCODE 0 keeps whatever DelayTime the
							// constructor set, while any non-zero unit builds a TimeInterval of 5
							// in that unit.
							int unitCode = ReadDb.GetInt32(dbReader, "DELAYUNITCODE");
							if (unitCode != 0)
								calnProcedureXmtr.DelayTime = new TimeInterval(delayValue, unitCode, DateTime.Now);
						}

						// These are the same four scheduling columns as in the other branches.
						calnProcedureXmtr.ProcedureFieldCal = ReadDb.GetBool(dbReader, "FIELDCAL");
						calnProcedureXmtr.ProcedureCalInterval = ReadDb.GetInt32(dbReader, "INTERVAL");
						calnProcedureXmtr.ProcedureCalIntervalUnit = ReadDb.GetInt32(dbReader, "INTERVALUNITCODE");
						calnProcedureXmtr.WorkTimeNeeded = ReadDb.GetDouble(dbReader, "WORKTIMENEEDED");

						// The transmitter object becomes the result for the shared fields below.
						calnProcedure = calnProcedureXmtr;
					}

					// Fields common to all procedures instances
					if (!ReadDb.IsNull(dbReader, "ISACTIVE") && ReadDb.GetInt32(dbReader, "ISACTIVE") == 1)
						calnProcedure.Active = true;
					else
						calnProcedure.Active = false;

					// Active was set just above; only an ISACTIVE value of exactly 1 makes it
					// true, and NULL, 0 or any other number leave it false.
					calnProcedure.AssignTo = ReadDb.GetString(dbReader, "ASSIGNEDPERSONNAME");
					// Check lists get no ErrLimits, so ErrLimits is not built for them.
					if (instruFun.IsCheckList() == false)
					{
						// The limits use the input and output ranges of the instrument function
						// held by the procedure, so those must already be loaded on the function.
						calnProcedure.ErrLimits = new MaximumErrorLimits(null, instruFun.ErrCalculation, calnProcedure.InstruFunction.Input.Range, calnProcedure.InstruFunction.Output.Range);
						calnProcedure.ErrLimits.ValuesType = (Constants.ErrorLimitTypes)(ReadDb.GetInt32(dbReader, "ERRORTYPECODE"));
						// The two reject limits pass 0 as the extra argument to ReadDb.GetDouble,
						// while the adjust and exception limits pass double.NaN.
						calnProcedure.ErrLimits.RejectIfConstant = new Value(ReadDb.GetDouble(dbReader, "REJECTIFBASEERROR", 0), bRoundAwayFromZero);
						calnProcedure.ErrLimits.RejectIfRelative = new Value(ReadDb.GetDouble(dbReader, "REJECTIFRELATIVEERROR", 0), bRoundAwayFromZero);
						calnProcedure.ErrLimits.AdjustIf = new Value(ReadDb.GetDouble(dbReader, "ADJUSTIFERROR", double.NaN), bRoundAwayFromZero);
						calnProcedure.ErrLimits.DoNotAdjustIf = new Value(ReadDb.GetDouble(dbReader, "DONTADJUSTIFERROR", double.NaN), bRoundAwayFromZero);
						calnProcedure.ErrLimits.AdjustTo = new Value(ReadDb.GetDouble(dbReader, "ADJUSTTOERROR", double.NaN), bRoundAwayFromZero);
						calnProcedure.ErrLimits.ExceptionTrigger = new Value(ReadDb.GetDouble(dbReader, "EXCEPTIONTRIGGERERROR", double.NaN), bRoundAwayFromZero);
						// The error resolution is read with 2 as the extra argument.
						calnProcedure.ErrLimits.Resolution = ReadDb.GetInt32(dbReader, "ERRORRESOLUTION", 2);
					} 

					// From here on, the fields apply to every procedure type.
					calnProcedure.CalibrationStrategy = ReadDb.GetString(dbReader, "CALIBRATIONSTRATEGY");
					calnProcedure.WorkOrderNumber = ReadDb.GetString(dbReader, "WORKORDERNUMBER");
					// WORKORDERSTATUSCODE is read only when the query returns a column with
					// exactly that name, since the array Contains compares case-sensitively.
					// Queries without the column leave WorkOrderStatus at its default.
					if (Enumerable.Range(0, dbReader.FieldCount).Select(i => dbReader.GetName(i)).ToArray().Contains("WORKORDERSTATUSCODE"))
						calnProcedure.WorkOrderStatus = (Constants.WorkOrderStatuses)(ReadDb.GetInt32(dbReader, "WORKORDERSTATUSCODE"));
					// The work-order dates are read without a NULL check at this level.
					calnProcedure.WorkOrderStartDate = ReadDb.GetDateTime(dbReader, "WORKORDERSTARTDATE");
					calnProcedure.WorkOrderEndDate = ReadDb.GetDateTime(dbReader, "WORKORDERENDDATE");
					calnProcedure.Classification = ReadDb.GetString(dbReader, "CLASSIFICATION");
					calnProcedure.QualitySys = ReadDb.GetBool(dbReader, "QUALITY");
					calnProcedure.Environment = ReadDb.GetBool(dbReader, "ENVIRONMENT");
					// There are two loop-supply codes: this one, and the input one on the next
					// line.
					calnProcedure.LoopSupply = (Constants.LoopSupplys)(ReadDb.GetInt32(dbReader, "LOOPSUPPLYCODE"));
					calnProcedure.LoopSupplyInput = (Constants.LoopSupplys)(ReadDb.GetInt32(dbReader, "INPUTLOOPSUPPLYCODE"));
					// The two boolean columns are read as flags.
					calnProcedure.RequireStableOutput = ReadDb.GetBool(dbReader, "REQUIRESTABLEOUTPUT");
					calnProcedure.RejectIfCalibratorOverdue = ReadDb.GetBool(dbReader, "REJECTIFCALIBRATOROVERDUE");
					// A NULL interval mode gives an empty interval rather than a null one, so the
					// start and due date modes below still apply.
					if (ReadDb.IsNull(dbReader, "INTERVALMODECODE"))
					{
						// The empty interval takes DUEDATE only when the column is not NULL.
						CalnIntrvlEmpty calIntrvl = new CalnIntrvlEmpty();
						if (!ReadDb.IsNull(dbReader, "DUEDATE"))
							calIntrvl.DueDate = ReadDb.GetDateTime(dbReader, "DUEDATE");
						// This is the empty interval that the start and due date modes below are
						// applied to.
						calnProcedure.CalnIntrvl = calIntrvl;
					}
					else
					{
						// Fixed and None are built from the same three inputs: the last
						// calibration time passed in, INTERVAL and INTERVALUNITCODE.
						switch ((Constants.CalnIntervalModes)ReadDb.GetInt32(dbReader, "INTERVALMODECODE"))
						{
							// Restart assigns nothing, so CalnIntrvl keeps whatever the procedure
							// already held.
							case Constants.CalnIntervalModes.Restart:
								break;
							// A Fixed interval starts from lastCalnTime, which is
							// DateTime.MinValue on the paths that do not read it from the
							// database.
							case Constants.CalnIntervalModes.Fixed:
								calnProcedure.CalnIntrvl = new CalnIntrvlFixed(lastCalnTime,
															ReadDb.GetInt32(dbReader, "INTERVAL"),
															ReadDb.GetInt32(dbReader, "INTERVALUNITCODE"));
								break;
							// A None interval is built the same way as Fixed, from the same
							// columns.
							case Constants.CalnIntervalModes.None:
								calnProcedure.CalnIntrvl = new CalnIntrvlNone(lastCalnTime,
															ReadDb.GetInt32(dbReader, "INTERVAL"),
															ReadDb.GetInt32(dbReader, "INTERVALUNITCODE"));
								break;
							// An unknown mode code clears the interval, so the start and due date
							// settings below are skipped.
							default:
								calnProcedure.CalnIntrvl = null;
								break;
						}
					}

					// StartDateMode and DueDateMode are only set when an interval exists.
					if (calnProcedure.CalnIntrvl != null)
					{
						calnProcedure.CalnIntrvl.StartDateMode = (Constants.StartDateModes)ReadDb.GetInt32(dbReader, "STARTDATEMODECODE");
						calnProcedure.CalnIntrvl.DueDateMode = (Constants.DueDateModes)ReadDb.GetInt32(dbReader, "DUEDATEMODECODE");
					}
					// The five user text fields and the five user check fields map one-to-one onto
					// UFTEXT1 to UFTEXT5 and UFBOOLEAN1 to UFBOOLEAN5.
					calnProcedure.ProcedureUFText1 = ReadDb.GetString(dbReader, "UFTEXT1");
					calnProcedure.ProcedureUFText2 = ReadDb.GetString(dbReader, "UFTEXT2");
					calnProcedure.ProcedureUFText3 = ReadDb.GetString(dbReader, "UFTEXT3");
					calnProcedure.ProcedureUFText4 = ReadDb.GetString(dbReader, "UFTEXT4");
					calnProcedure.ProcedureUFText5 = ReadDb.GetString(dbReader, "UFTEXT5");
					calnProcedure.ProcedureUFCheck1 = ReadDb.GetBool(dbReader, "UFBOOLEAN1");
					calnProcedure.ProcedureUFCheck2 = ReadDb.GetBool(dbReader, "UFBOOLEAN2");
					calnProcedure.ProcedureUFCheck3 = ReadDb.GetBool(dbReader, "UFBOOLEAN3");
					calnProcedure.ProcedureUFCheck4 = ReadDb.GetBool(dbReader, "UFBOOLEAN4");
					calnProcedure.ProcedureUFCheck5 = ReadDb.GetBool(dbReader, "UFBOOLEAN5");
					// The as-found and as-left repeat counts are read as integers without a NULL
					// check.
					calnProcedure.AsFoundRepeatCount = ReadDb.GetInt32(dbReader, "ASFOUNDCNT");
					calnProcedure.AsLeftRepeatCount = ReadDb.GetInt32(dbReader, "ASLEFTCNT");
					// The previous-points flag comes from USEPREVIOUSCALIBRATIONPOINTS.
					calnProcedure.UsePreviousCalibrationValuesInManualEntry = ReadDb.GetBool(dbReader, "USEPREVIOUSCALIBRATIONPOINTS");
					// The before, adjustment and after notes are read as strings.
					calnProcedure.BeforeCalnNote = ReadDb.GetString(dbReader, "BEFORENOTE");
					calnProcedure.AdjustmentNote = ReadDb.GetString(dbReader, "ADJUSTNOTE");
					calnProcedure.AfterCalnNote = ReadDb.GetString(dbReader, "AFTERNOTE");
					// The procedure's own DueDate is read from DUEDATE regardless of interval
					// mode; the empty interval above reads the same column separately.
					calnProcedure.DueDate = ReadDb.GetDateTime(dbReader, "DUEDATE");
					// Each user-defined parameter pairs an integer column number with a header
					// string.
					calnProcedure.UsrDefParam1 = new UsrDefParam(ReadDb.GetInt32(dbReader, "USER1COLUMN"), ReadDb.GetString(dbReader, "USER1HEADER"));
					calnProcedure.UsrDefParam2 = new UsrDefParam(ReadDb.GetInt32(dbReader, "USER2COLUMN"), ReadDb.GetString(dbReader, "USER2HEADER"));
					calnProcedure.UsrDefParam3 = new UsrDefParam(ReadDb.GetInt32(dbReader, "USER3COLUMN"), ReadDb.GetString(dbReader, "USER3HEADER"));
					// INITCALDATE becomes the interval's start date only when an interval exists,
					// after its modes have been set.
					if (calnProcedure.CalnIntrvl != null)
						calnProcedure.CalnIntrvl.StartDate = ReadDb.GetDateTime(dbReader, "INITCALDATE");
					// The reader is closed as soon as the row has been read, so the finally block
					// finds it closed and does not close it again.
					dbReader.Close();
				}
				// The result is null when the reader had no row.
				return calnProcedure;
			}
			finally
			{
				// The IsClosed check avoids a second Close after the explicit one above.
				if (!dbReader.IsClosed)
					dbReader.Close();
			}
		}

		#endregion

		#region Procedures Selection for Specific Function Codes ***********************

		/// <summary>
		/// Gets calibration procedure objects associated with instruments.
		/// </summary>
		/// <param name="funcCodeArray">Instruments function code array.</param>
		/// <param name="activeProc">True to select only active calibration procedures.</param>
		/// <param name="connection">DB connection to get the data from.</param>
		/// <returns><see cref="CalnProcsList"/></returns>
		public CalnProcsList GetProcedureListByFuncCodes(int[] funcCodeArray, bool activeProc,
																IDbConnection connection)
		{
			// Create list with desired instrument functions
			InstruFunsList instruFunList = this.DbIOInstrumentExt.GetInstruFuncList(funcCodeArray, connection);
			// activeProc is inverted into notActive. true asks for active procedures only; false
			// tries the active one first and then falls back to the inactive one for each
			// instrument.
			return GetProcedureList(instruFunList, !activeProc, connection);
		}

		/// <summary>
		/// Gets calibration procedure objects associated with instruments.
		/// </summary>
		/// <param name="instruFunList">List or Array of instruments.</param>
		/// <param name="notActive">True if non-active calibration procedures are also looked up.</param>
		/// <param name="connection">DB connection to get the data from.</param>
		/// <returns><see cref="CalnProcsList"/></returns>
		public CalnProcsList GetProcedureList(
										InstruFunsList instruFunList,
										bool notActive,
										IDbConnection connection)
		{
			// The list gets one entry per instrument, in the same order as instruFunList.
			CalnProcsList calProcList = new CalnProcsList();

			// Each instrument is passed to GetProcedureData as given; no position or device data
			// is added here, unlike GetInstrumentData.
			foreach (InstrumentFunction instruFun in instruFunList)
			{
				// A null result is still added when an instrument has no procedure, so positions
				// in the list keep matching the input. No transaction is used.
				calProcList.Add(GetProcedureData(instruFun, notActive, connection, null));
			}
			// An empty instrument list gives an empty procedure list.
			return calProcList;
		}

		/// <summary>
		/// Gets the calibration procedure belonging to an instrument.
		/// </summary>
		/// <param name="instruFun">Instrument object</param>
		/// <param name="connection">DB connection to get the data from.</param>
		/// <param name="transaction">A transaction which has not been commited.</param>
		/// <returns>Calibration procedure object</returns>
		public CalnProcedure GetProcedureTemplate(InstrumentFunction instruFun, IDbConnection connection, System.Data.IDbTransaction transaction)
		{
			// Any exception inside the try is turned into a null result, so callers cannot tell a
			// failure from a missing procedure.
			try
			{
				// The transaction is set on the base helper for the duration of this call and is
				// also passed explicitly to GetProcedureData.
				this.DbIOCalProcedure.SetTransaction(transaction);
				// notActive is false, so only an active procedure is returned and the inactive
				// query is never run.
				return GetProcedureData(instruFun, false, connection, transaction);
			}
			catch
			{
				// Any failure, in SetTransaction or while reading the procedure, returns null.
				return null;
			}
			finally
			{
				// Runs after success and after failure alike, so the helper never keeps this
				// transaction for later calls.
				this.DbIOCalProcedure.SetTransaction(null);
			}

		}

		#endregion

	} // End of Class
} // End of Namespace
