/*
 * Rebuilds a stored calibration event, with its function, procedure, repeats, result points and
 * averages, from the database into the in-memory result model; it also serves last-repeat lookups,
 * history trend lists and approval and signature reads. Every public method runs fields that hold
 * prepared OleDb commands on the caller's connection, so the commands are shared state: each use
 * first passes the command's parameters through AldeNex.Helpers.ClearParameters, then sets its key
 * and executes. GetEventResult sets the order: function code and rounding flag, function data,
 * entities, scale data, position and device data, procedure, event row, repeats, then points per
 * repeat and averages last. Readers are opened and closed inside each method.
 */
namespace WelmeRex
{
    using System;
    using System.Data;
    using System.Data.OleDb;
    using System.Collections;
    using System.Collections.Generic;
    using System.Globalization;
    using System.Linq;
    using System.Text;

    using ValleRo;

    using AldeNex;
    using ValtaRa;
    using Constants = ValtaRa.Constants;
    using PrivoTia;
    using Information = Microsoft.VisualBasic.Information;

    public partial class DbIOResultExt : System.ComponentModel.Component
    {
		/// <summary>
		/// Required by the Windows.Forms Component Designer
		/// </summary>
		public DbIOResultExt(System.ComponentModel.IContainer Container) : this()
		{
			// Adding the component to the container lets the container dispose it along with its
			// other components.
			Container.Add(this);
		}

        /// <summary>
        /// The parameterless constructor prepares the commands and the helper objects that the read
        /// methods delegate to.
        /// </summary>
        public DbIOResultExt()
		{
            // This must run first, because it creates the connection and every command field that
            // the later methods set parameters on and execute.
            InitializeComponent();

            // These three helpers are built only to be handed to the DbIOInstrument constructor
            // and are not kept in fields of their own.
            DbIOQuantity tempDbIOQuantity = new DbIOQuantity();
            DbIOCalibrator tempDbIOCalibrator = new DbIOCalibrator();
            DbIODevice tempDbIODevice = new DbIODevice();
            this.DbIOInstrument = new DbIOInstrument(tempDbIOQuantity, tempDbIOCalibrator, tempDbIODevice);            
            // Each helper below is created once per instance and reused by every call, so they
            // share whatever state they hold across reads.
            this.DbIOInstrumentExt = new DbIOInstrumentExt();
            this.DbIOCalProcedure = new DbIOCalProcedure();
            this.DbIOCalProcedureExt = new DbIOCalProcedureExt();
            this.DbIOPositionExt = new DbIOPositionExt();
            this.DbIODeviceExt = new DbIODeviceExt();
            this.DbIOResult = new DbIOResult();

		}

        /// <summary>
        /// Provider info messages from the connection in InitializeComponent arrive here and are
        /// ignored; errors still surface as exceptions from the commands.
        /// </summary>
        private void OleDbConnection1_InfoMessage(object sender, OleDbInfoMessageEventArgs e)
		{
		}

        /// <summary>
        /// Loads one event by its code and returns it as an EventResultWithAveragesCalculated. The
        /// steps run in a fixed order, because later steps read what earlier ones set: the function
        /// must exist before entities, position, device and procedure data are added to it, the
        /// procedure must exist before the result object is built, and the event row must be read
        /// before repeats, since it may change the rounding flag they use. uncertaintyDecimals is
        /// text; when it is not numeric, fixed resolutions are used for uncertainties.
        /// </summary>
        public ValtaRa.EventResult GetEventResult(int eventCode, string uncertaintyDecimals, IDbConnection connection)
        {
            OleDbParameterCollection cmdSelectParameters;
            // This starting value is replaced at once by the out parameter of
            // GetFunctionCodeByEventCode, which falls back to the same global default.
            bool bRoundAwayFromZero = Value.UseAwayFromZeroRounding;

            // An empty function object is kept when no function code is found, so the later calls
            // always get an object to fill.
            PelbeRia instrumentFunction = new PelbeRia();

            // The basket starts as the type's default and is passed by ref through both function
            // data readers, which fill it in turn.
            TemporaryDataBasket tempDataBasket = default(TemporaryDataBasket);

            // These commands are fields shared by every call, so their parameters are passed
            // through the helper before new values are set.
            cmdSelectParameters = this.cmdSelectFuncHistory.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);
            cmdSelectParameters = this.cmdSelectEntitiesHistory.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);
            cmdSelectParameters = this.cmdSelectProcedureHistory.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);

            // Start SELECT instrument function
            this.cmdSelectFuncHistory.Connection = connection as OleDbConnection;
            // The shared commands run on the caller's connection, which is expected to be an
            // OleDbConnection that is already open.
            this.cmdSelectFuncHistory.Parameters["EVENTCODE"].Value = eventCode;
            // GetFunctionCodeByEventCode reads the first row and closes the reader it is given, so
            // this execution is used only for the code and the rounding flag.
            int functionCode = GetFunctionCodeByEventCode(this.cmdSelectFuncHistory.ExecuteReader(), out bRoundAwayFromZero);
            // A code of 0 means no row was found, or neither function code column held a value. In
            // that case the empty PelbeRia from above is kept.
            if (functionCode != 0)
                instrumentFunction = new PelbeRia(functionCode);
            // The same query is executed a second time because the first reader has already been
            // consumed and closed; this fresh reader starts before the first row for
            // ReadFunctionBaseData.
            this.DbIOInstrumentExt.ReadFunctionBaseData(this.cmdSelectFuncHistory.ExecuteReader(), ref instrumentFunction, ref tempDataBasket);
            // End SELECT instrument function

            //start SELECT Entites
            this.cmdSelectEntitiesHistory.Connection = connection as OleDbConnection;
            this.cmdSelectEntitiesHistory.Parameters["EVENTCODE"].Value = eventCode;
            // Entities are added to the function object here and rounded with the flag read from
            // the function row, not yet with the one from the event row.
            this.DbIOInstrument.GetEntities(this.cmdSelectEntitiesHistory.ExecuteReader(), instrumentFunction, connection, bRoundAwayFromZero);
            // A ref argument must have exactly the declared parameter type, so the PelbeRia is
            // passed through a local typed as InstrumentFunction. Both locals refer to the same
            // object unless the callee replaces the reference.
            InstrumentFunction baseInstrumentFunction = instrumentFunction;
            // The function's additional data is read by event code rather than from a reader,
            // after the entities, so it can rely on what is already set on the object.
            this.DbIOInstrument.ReadFunctionAditionalData(true, eventCode, ref baseInstrumentFunction, ref tempDataBasket, connection);
            //end SELECT Entites

            // Start SELECT Scale Data
            if (instrumentFunction.EventClass == Constants.EventClasses.SCALE_CALIBRATION)
            {
                // Scale data is read only when the loaded function reports the scale calibration
                // event class; for other classes this command is not run.
                cmdSelectParameters = this.cmdSelectFuncScaleHistory.Parameters;
                AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);

                this.cmdSelectFuncScaleHistory.Connection = connection as OleDbConnection;
                this.cmdSelectFuncScaleHistory.Parameters["EVENTCODE"].Value = eventCode;
                // GetScaleData works on the same object as instrumentFunction, so the scale data
                // is visible through it afterwards.
                this.DbIOInstrument.GetScaleData(this.cmdSelectFuncScaleHistory.ExecuteReader(), instrumentFunction);
            }
            // End SELECT Scale Data

            // Start SELECT Make Ranges- minmax
            this.DbIOPositionExt.GetPositionData(true, eventCode, instrumentFunction, (char)0, connection, null, false);
            // End SELECT Make Ranges- minmax

            // Start SELECT Device data
            this.DbIODeviceExt.GetDeviceData(true, eventCode, instrumentFunction, connection, null);
            // End SELECT Device data

            //Start SELECT procedure
            this.cmdSelectProcedureHistory.Connection = connection as OleDbConnection;
            this.cmdSelectProcedureHistory.Parameters["EVENTCODE"].Value = eventCode;
            // The procedure is built from the procedure history row for this event, with
            // default(DateTime) as its date argument and the rounding flag from the function row.
            CalnProcedure calnProc = this.DbIOCalProcedureExt.GetProcedureBaseData(this.cmdSelectProcedureHistory.ExecuteReader(), instrumentFunction, default(DateTime), bRoundAwayFromZero);

            // The type check picks which overload loads the stored calibration points of the
            // procedure; a procedure of any other type gets no history points here.
            if (calnProc is CalnProcedureXmtr)
            {
                // Transmitter style procedures take their history points by event code.
                this.DbIOCalProcedure.GetCalnPointsHistoryList((CalnProcedureXmtr)calnProc, eventCode, connection);
            }
            else if (calnProc is CalnProcedureScale)
            {
                // Scale procedures use the overload for their own type; the cast is needed because
                // the overloads differ by procedure type.
                this.DbIOCalProcedure.GetCalnPointsHistoryList((CalnProcedureScale)calnProc, eventCode, connection);
            }

            // The result object is built around the procedure and starts with the rounding flag
            // from the function row; GetBasicEventResultData may replace it with the one stored on
            // the event row.
            EventResultWithAveragesCalculated evResult = new EventResultWithAveragesCalculated(calnProc) { RoundAwayFromZero = bRoundAwayFromZero };
           
            // end SELECT procedure

            this.GetBasicEventResultData(eventCode, evResult, connection);

            // Repeats must be read after the event row, because GetEventRepeats rounds every value
            // with eventResult.RoundAwayFromZero, and each repeat's RepeatCode is needed by the
            // point readers in the loop below.
            this.GetEventRepeats(eventCode, evResult, connection);

            // Each repeat gets its points from the table that matches the function kind; the kind
            // is tested in the order switch, scale, check list, and anything else is read as
            // regular points.
            foreach (CalnRepeatResult calnResult in evResult.Repeats)
            {
                // The checks are made on the loaded function object, so a function that says it is
                // a switch never reaches the scale or check list branches.
                if (instrumentFunction.IsSwitch())
                {
                    this.GetSwitchPoints(evResult, calnResult, uncertaintyDecimals, connection);
                }
                else if (instrumentFunction.IsScale())
                {
                    this.GetScalePoints(evResult, calnResult, uncertaintyDecimals, connection);
                }
                else if (instrumentFunction.IsCheckList())
                {
                    // Check list repeats have no numeric points; their groups and items are added
                    // to the repeat's result point list instead.
                    this.GetCheckListResults(evResult, calnResult, connection);
                }
                else
                {
                    // Regular points are the fallback for any function that is not a switch, scale
                    // or check list.
                    this.GetRegularPoints(evResult, calnResult, uncertaintyDecimals, connection);
                }
            }
            
            //get average results
            evResult.AverageResultList = this.DbIOResult.GetAverageResults(evResult, eventCode, connection, null);

            // Averages are computed last, after every repeat and its points are in the result, and
            // are stored on the result before it is returned.
            return evResult;
        }

        // Start datatable method SELECT the data from eventhistory database table
        private void GetBasicEventResultData(int eventCode, EventResult eventResult, IDbConnection connection)
        {
            // Fills the certificate number and the valid, rounding and locked flags from the
            // EVENTHISTORY row of the event. Any failure is swallowed, so on error or a missing
            // row the result keeps the values it already had.
            IDataReader dbReader = null;

            OleDbParameterCollection cmdSelectParameters;
            cmdSelectParameters = this.cmdSelectEventHistory.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);

            // This method casts directly, so a connection that is not an OleDbConnection throws
            // here instead of producing a null connection.
            this.cmdSelectEventHistory.Connection = (OleDbConnection)connection;
            this.cmdSelectEventHistory.Parameters["EVENTCODE"].Value = eventCode;

            // The event code is set before the query, so it is on the result even when the read
            // fails or finds no row.
            eventResult.EventCode = eventCode;

            // The empty catch means a failed query leaves the result without these fields and the
            // caller is not told.
            try
            {
                // SingleResult asks the provider for one result set, which is all this SELECT
                // returns.
                dbReader = this.cmdSelectEventHistory.ExecuteReader(CommandBehavior.SingleResult);
                // Only the first row is read; the query selects by event code, so any further rows
                // are ignored.
                if (dbReader != null && dbReader.Read())
                {
                    eventResult.CertNo = ReadDb.GetString(dbReader, "CERTIFICATENO");
                    eventResult.IsValid = ReadDb.GetBool(dbReader, "ISVALIDEVENT");
                    // This overwrites the rounding flag set from the function row, and every
                    // repeat value read afterwards uses this one.
                    eventResult.RoundAwayFromZero = ReadDb.GetBool(dbReader, "ROUNDAWAYFROMZERO");
                    eventResult.IsLocked = ReadDb.GetBool(dbReader, "LOCKED");
                }
            }
            catch
            {
            }
            finally
            {
                // The reader is closed in finally so the shared command and connection are free
                // for the next query even after an error.
                if (dbReader != null && !dbReader.IsClosed)
                {
                    dbReader.Close();
                }
            }
        }
        // End datatable method SELECT the data from eventhistory database table

        // Start datatable method SELECT the function code by the event code
        private int GetFunctionCodeByEventCode(IDataReader dbReader, out bool bRoundAwayFromZero)
        {
            // Gets the function code for event
            // Also gets RoundAwayFromZero if corresponding data is written already for event.

            int iFunCode = 0;
            // The out flag gets the global default first, so it has a value when no row is read,
            // when the column is null, or when an exception is swallowed.
            bRoundAwayFromZero = Value.UseAwayFromZeroRounding;

            // Errors from reading are swallowed; the caller then sees a code of 0 and the default
            // rounding flag.
            try
            {
                // Only the first row counts. For example, a row whose POSFUNCCODE is 42 gives 42,
                // whatever the other function code column holds.
                if (dbReader.Read() == true)
                {
                    // The position function code wins; the other function code column is looked at
                    // only when this one is null.
                    if (dbReader["POSFUNCCODE"] != System.DBNull.Value)
                    {
                        iFunCode = ReadDb.GetInt32(dbReader, "POSFUNCCODE");
                    }
                    else if (dbReader["DEVFUNCODE"] != System.DBNull.Value)
                    {
                        iFunCode = ReadDb.GetInt32(dbReader, "DEVFUNCODE");
                    }
                    // RoundAwayFromZero
                    if (dbReader["ROUNDAWAYFROMZERO"] != System.DBNull.Value)
                    {
                        // The stored rounding flag replaces the default only when the column holds
                        // a value.
                        bRoundAwayFromZero = ReadDb.GetBool(dbReader, "ROUNDAWAYFROMZERO");
                    }
                }
            }
            catch
            {
            }
            finally
            {
                if (dbReader != null && !dbReader.IsClosed)
                {
                    dbReader.Close();
                }
            }

            // 0 means no usable code; GetEventResult then keeps its empty function object.
            return iFunCode;
        }
        // End datatable method SELECT the function code by the event code

        // Start datatable method SELECT the event repeat
        private void GetEventRepeats(int eventCode, EventResultWithAveragesCalculated eventResult, IDbConnection connection)
        {
            // Reads every repeat row of the event and adds one CalnRepeatResult per row to
            // eventResult.Repeats. The summary values passed to the constructor depend on the
            // function kind, and the fields after it are common to all kinds.
            IDataReader dbReader;

            OleDbParameterCollection cmdSelectParameters;
            cmdSelectParameters = this.cmdSelectCalRepeatHistory.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);

            this.cmdSelectCalRepeatHistory.Connection = connection as OleDbConnection;
            this.cmdSelectCalRepeatHistory.Parameters["EVENTCODE"].Value = eventCode;

            // The caller must already have set eventResult.CalnProcedure, because the kind checks
            // below go through its instrument function.
            dbReader = this.cmdSelectCalRepeatHistory.ExecuteReader(CommandBehavior.SingleResult); // read the data from CalRepeat

            // Each row becomes one repeat, added in the order the query returns the rows.
            while (dbReader.Read())
            {
                CalnRepeatResult calnResult;
                MeasUnit tempMeasUnit;
                DateTime utcTime;

                // The kind of repeat follows the procedure's function, not anything in the row, so
                // all repeats of an event are built the same way.
                if (eventResult.CalnProcedure.InstruFunction.IsSwitch())
                {
                    // Each summary value is read from a value column paired with a resolution
                    // column and rounded with the event's flag.
                    Value swMaximumSetpoint = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWMAXIMUMSETPOINT", "SWMAXIMUMSETPOINTRESOL");
                    Value swMaximumResetpoint = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWMAXIMUMRESETPOINT", "SWMAXIMUMRESETPOINTRESOL");
                    Value swMaximumSetErr = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWMAXSETERR", "SWMAXSETERRRESOL");
                    Value swMaximumResetErr = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWMAXRESETERR", "SWMAXRESETERRRESOL");
                    Value swMeanSetErr = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWAVGSETERROR", "SWAVGSETERRORRESOL");
                    Value swMeanResetErr = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWAVGRESETERROR", "SWAVGRESETERRORRESOL");
                    Value swMeanSetpoint = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWAVERAGESETPOINT", "SWAVERAGESETPOINTRESOL");
                    Value swMeanResetpoint = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWAVERAGERESETPOINT", "SWAVERAGERESETPOINTRESOL");
                    Value swMinimumDeadband = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWMINIMUMDEADBAND", "SWMINIMUMDEADBANDRESOL");
                    Value swMaximumDeadband = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWMAXIMUMDEADBAND", "SWMAXIMUMDEADBANDRESOL");
                    Value swStdDevSetpoint = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWSTDDEVSETPOINT", "SWSTDDEVSETPOINTRESOL");
                    Value swStdDevResetpoint = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWSTDDEVRESETPOINT", "SWSTDDEVRESETPOINTRESOL");
                    Value swMeanDeadband = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWAVERAGEDEADBAND", "SWAVERAGEDEADBANDRESOL");
                    Value swStdDevDeadband = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWSTDDEVDEADBAND", "SWSTDDEVDEADBANDRESOL");
                    Value swMinimumSetpoint = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWMINIMUMSETPOINT", "SWMINIMUMSETPOINTRESOL");
                    Value swMinimumResetpoint = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWMINIMUMRESETPOINT", "SWMINIMUMRESETPOINTRESOL");
                    Value swMaximumPositiveSetErr = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWMAXPOSSETERR", "SWMAXPOSSETERRRESOL");
                    Value swMaximumNegativeSetErr = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWMAXNEGSETERR", "SWMAXNEGSETERRRESOL");
                    Value swMaximumPositiveResetErr = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWMAXPOSRESETERR", "SWMAXPOSRESETERRRESOL");
                    Value swMaximumNegativeResetErr = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWMAXNEGRESETERR", "SWMAXNEGRESETERRRESOL");
                    Value swStdDevOfGivenSetpoint = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWSTDDEVOFAVERAGESETPOINT", "SWSTDDEVOFAVGSETPOINTRESOL");
                    Value swStdDevOfGivenResetpoint = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWSTDDEVOFAVERAGERESETPOINT", "SWSTDDEVOFAVGRESETPOINTRESOL");
                    Value swStdDevOfGivenDeadband = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SWSTDDEVOFAVERAGEDEADBAND", "SWSTDDEVOFAVGDEADBANDRESOL");
                    // This flag and the status code below are read in every kind but the check
                    // list, which keeps only the incomplete flag.
                    bool incompleteCalibration = ReadDb.GetBool(dbReader, "INCOMPLETECALIBRATION");
                    // The stored integer is cast straight to the enum, so a number with no named
                    // member still comes through as that number.
                    Constants.AdditionalErrorStatuses additionalStatus = (Constants.AdditionalErrorStatuses)ReadDb.GetInt32(dbReader, "ADDITIONALERRORSTATUSCODE");

                    // The switch constructor takes the 23 switch statistics in this fixed order,
                    // followed by the incomplete flag and the status.
                    calnResult = new CalnRepeatResult(eventResult, swMaximumSetpoint, swMaximumResetpoint, swMaximumSetErr, swMaximumResetErr, swMeanSetErr, swMeanResetErr, swMeanSetpoint, swMeanResetpoint, swMinimumDeadband, swMaximumDeadband, swStdDevSetpoint, swStdDevResetpoint, swMeanDeadband, swStdDevDeadband, swMinimumSetpoint, swMinimumResetpoint, swMaximumPositiveSetErr, swMaximumNegativeSetErr, swMaximumPositiveResetErr, swMaximumNegativeResetErr, swStdDevOfGivenSetpoint, swStdDevOfGivenResetpoint, swStdDevOfGivenDeadband, incompleteCalibration, additionalStatus);

                }
                else if (eventResult.CalnProcedure.InstruFunction.IsScale())
                {
                    // Scale repeats share the first five columns with regular repeats and add
                    // repeatability and minimum weight values.
                    Value scaleMaxError = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "MAXERROR", "MAXERRORRESOL");
                    Value scaleAverageZeroError = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "AVERAGEZEROERROR", "AVERAGEZEROERRORRESOL");
                    Value scaleAverageSpanError = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "AVERAGESPANERROR", "AVERAGESPANERRORRESOL");
                    Value scaleMaximumHysteresis = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "MAXIMUMHYSTERESIS", "MAXIMUMHYSTERESISRESOL");
                    Value scaleMaximumNonlinearity = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "MAXIMUMNONLINEARITY", "MAXIMUMNONLINEARITYRESOL");
                    Value scaleRepeatability = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SCAREPEATABILITYSTDDEVIATION", "SCAREPEATABILITYSTDDEVRESOL");
                    Value scaleMinimumWeightStdDeviation = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SCAMINIMUMWEIGHTSTDDEVIATION", "SCAMINWEIGHTSTDDEVRESOL");
                    // This value takes its resolution from the procedure's scale error limits
                    // instead of a column, which requires the procedure to be a
                    // CalnProcedureScale.
                    Value scaleMinimumWeightUncertainty = new Value(ReadDb.GetDouble(dbReader, "SCAMINIMUMWEIGHTUNCERTAINTY"), ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertErrorResolution, eventResult.RoundAwayFromZero);
                    // The MAXERROR column is read a second time here and given the USP41 limit
                    // resolution from the procedure, so it can differ from scaleMaxError only in
                    // resolution.
                    Value scaleUSP41Uncertainty = new Value(ReadDb.GetDouble(dbReader, "MAXERROR"), ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.USP41RepeatabilityAccuracyLimitResolution, eventResult.RoundAwayFromZero);
                    Value scaleTheoreticalMinWeight = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SCATHEORETICALMINWEIGHT", "SCATHEORETICALMINWEIGHTRESOL");
                    Value scaleCalculatedMinWeight = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "SCACALCULATEDMINWEIGHT", "SCACALCULATEDMINWEIGHTRESOL");
                    bool incompleteCalibration = ReadDb.GetBool(dbReader, "INCOMPLETECALIBRATION");
                    Constants.AdditionalErrorStatuses additionalStatus = (Constants.AdditionalErrorStatuses)ReadDb.GetInt32(dbReader, "ADDITIONALERRORSTATUSCODE");

                    calnResult = new CalnRepeatResult(eventResult, scaleMaxError, scaleAverageZeroError, scaleAverageSpanError, scaleMaximumHysteresis, scaleMaximumNonlinearity, scaleRepeatability, scaleMinimumWeightStdDeviation, scaleMinimumWeightUncertainty, scaleUSP41Uncertainty, scaleTheoreticalMinWeight, scaleCalculatedMinWeight, incompleteCalibration, additionalStatus);

                }
                else if (eventResult.CalnProcedure.InstruFunction.IsCheckList())
                {
                    // Check list repeats store no numeric summary; only pass or fail and the
                    // incomplete flag are kept.
                    bool incompleteCalibration = ReadDb.GetBool(dbReader, "INCOMPLETECALIBRATION");

                    // CALPASSED true gives Passed and false gives Failed; there is no third state
                    // here.
                    calnResult = new CalnRepeatResult(eventResult, (ReadDb.GetBool(dbReader, "CALPASSED") ? Constants.CheckStatus.Passed : Constants.CheckStatus.Failed), incompleteCalibration);
                }
                else
                {
                    // Regular repeats keep five summary error values, each with its own resolution
                    // column.
                    Value maximumError = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "MAXERROR", "MAXERRORRESOL");
                    Value averageZeroError = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "AVERAGEZEROERROR", "AVERAGEZEROERRORRESOL");
                    Value averageSpanError = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "AVERAGESPANERROR", "AVERAGESPANERRORRESOL");
                    Value maximumHysteresis = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "MAXIMUMHYSTERESIS", "MAXIMUMHYSTERESISRESOL");
                    Value maximumNonlinearity = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "MAXIMUMNONLINEARITY", "MAXIMUMNONLINEARITYRESOL");
                    bool incompleteCalibration = ReadDb.GetBool(dbReader, "INCOMPLETECALIBRATION");
                    Constants.AdditionalErrorStatuses additionalStatus = (Constants.AdditionalErrorStatuses)ReadDb.GetInt32(dbReader, "ADDITIONALERRORSTATUSCODE");

                    calnResult = new CalnRepeatResult(eventResult, maximumError, averageZeroError, averageSpanError, maximumHysteresis, maximumNonlinearity, incompleteCalibration, additionalStatus);
                }


                tempMeasUnit = default(MeasUnit);
                // The repeat's own CODE is what the point queries later use as REPEATCODE, so it
                // has to be set before the points are loaded.
                calnResult.RepeatCode = ReadDb.GetInt32(dbReader, "CODE");
                // Only the value 1 means as found; 0 or any other stored number gives as left.
                if (ReadDb.GetInt32(dbReader, "ASFOUND") == 1)
                {
                    calnResult.CalnPhase = Constants.CalnPhases.AsFound;
                }
                else
                {
                    calnResult.CalnPhase = Constants.CalnPhases.AsLeft;
                }

                // The repeat type code is cast straight to the enum, the same as the status code
                // above.
                calnResult.RepeatType = (Constants.RepeatTypes)ReadDb.GetInt32(dbReader, "REPEATTYPECODE");
                calnResult.CalnTime = ReadDb.GetDateTime(dbReader, "REPEATTIME");
                utcTime = ReadDb.GetDateTime(dbReader, "UTCTIME");
                // The offset is set only when the UTC time differs from DateTime.MinValue. For
                // example, a REPEATTIME of 14:30 and a UTCTIME of 12:30 give an offset of +2:00;
                // otherwise the offset keeps its initial value.
                if (utcTime != DateTime.MinValue)
                {
                    calnResult.CalnTimeUTCOffset = calnResult.CalnTime - utcTime;
                }
                // These three columns are copied without conversion; WORKTIMEUSED is kept as a
                // plain double.
                calnResult.ShowDateOnly = ReadDb.GetBool(dbReader, "SHOWDATEONLY");
                calnResult.RepeatNr = ReadDb.GetInt32(dbReader, "REPEATNO");
                calnResult.TaskTime = ReadDb.GetDouble(dbReader, "WORKTIMEUSED");

                // Humidity always gets the percent unit, since no unit columns are read for it.
                Value envHumi = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "ENVHUMI", "ENVHUMIRESOL");
                calnResult.EnviHumidity = new ValtaRa.QuantityValue(ValtaRa.Unit.Percent, envHumi);

                // The pressure unit is rebuilt from six columns of the row, not looked up
                // elsewhere.
                tempMeasUnit = new MeasUnit(ReadDb.GetInt32(dbReader, "PRESSUNIT_QUANTITYCODE"), ReadDb.GetInt32(dbReader, "PRESSUNIT_SYSTEMCODE"), ReadDb.GetString(dbReader, "PRESSUNIT_SYMBOL"), ReadDb.GetDouble(dbReader, "PRESSUNIT_FACTOR"), ReadDb.GetDouble(dbReader, "PRESSUNIT_CONSTANT"), ReadDb.GetInt32(dbReader, "PRESSUNIT_REFERUNITCODE"));
                Value envPressure = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "ENVPRESSURE", "ENVPRESSURERESOL");
                calnResult.EnviPressure = new QuantityValue(tempMeasUnit, envPressure);

                // The temperature unit is also rebuilt from its own six columns and becomes the
                // unit of the first environment temperature.
                tempMeasUnit = new MeasUnit(ReadDb.GetInt32(dbReader, "TEMPUNIT_QUANTITYCODE"), ReadDb.GetInt32(dbReader, "TEMPUNIT_SYSTEMCODE"), ReadDb.GetString(dbReader, "TEMPUNIT_SYMBOL"), ReadDb.GetDouble(dbReader, "TEMPUNIT_FACTOR"), ReadDb.GetDouble(dbReader, "TEMPUNIT_CONSTANT"), ReadDb.GetInt32(dbReader, "TEMPUNIT_REFERUNITCODE"));
                Value envTemp = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "ENVTEMP", "ENVTEMPRESOL");
                calnResult.EnviTemp = new QuantityValue(tempMeasUnit, envTemp);

                // If cleared DB, MeasUnit can be null
                tempMeasUnit = calnResult.EnviTemp.Unit;
                // The later temperatures reuse the unit taken back from EnviTemp, so all six
                // temperature values share one unit.
                Value envTemp2 = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "ENVTEMPAFTER", "ENVTEMPAFTERRESOL");
                calnResult.EnviTemp2 = new QuantityValue(tempMeasUnit, envTemp2);

                Value devTemp = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "DEVTEMP", "DEVTEMPRESOL");
                calnResult.InstruTemp = new QuantityValue(tempMeasUnit, devTemp);

                Value iCalibTemp = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "ICALIBTEMP", "ICALIBTEMPRESOL");
                calnResult.InCalibratorTemp = new QuantityValue(tempMeasUnit, iCalibTemp);

                Value oCalibTemp = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "OCALIBTEMP", "OCALIBTEMPRESOL");
                calnResult.OutCalibratorTemp = new QuantityValue(tempMeasUnit, oCalibTemp);

                Value rJTemp = this.DbIOResult.GetResultPropertyAsValue(eventResult.RoundAwayFromZero, dbReader, "RJTEMP", "RJTEMPRESOL");
                calnResult.RJTemp = new QuantityValue(tempMeasUnit, rJTemp);

                // Technician names and IDs are copied as stored for both people who made the
                // repeat.
                calnResult.Technician = ReadDb.GetString(dbReader, "MADEBY");
                calnResult.Technician2 = ReadDb.GetString(dbReader, "MADEBY2");
                calnResult.TechnicianID = ReadDb.GetString(dbReader, "MADEBYUSERID");
                calnResult.TechnicianID2 = ReadDb.GetString(dbReader, "MADEBYUSERID2");
                calnResult.CalNote = ReadDb.GetString(dbReader, "CALNOTE");
                // The eight input and output uncertainty variables are built without a resolution
                // argument, unlike the summary values above.
                calnResult.InputUncertainty.Uncertainty1 = new Value(ReadDb.GetDouble(dbReader, "INPUTUNCERTAINTYVARIABLE1"), eventResult.RoundAwayFromZero);
                calnResult.InputUncertainty.Uncertainty2 = new Value(ReadDb.GetDouble(dbReader, "INPUTUNCERTAINTYVARIABLE2"), eventResult.RoundAwayFromZero);
                calnResult.InputUncertainty.Uncertainty3 = new Value(ReadDb.GetDouble(dbReader, "INPUTUNCERTAINTYVARIABLE3"), eventResult.RoundAwayFromZero);
                calnResult.InputUncertainty.Uncertainty4 = new Value(ReadDb.GetDouble(dbReader, "INPUTUNCERTAINTYVARIABLE4"), eventResult.RoundAwayFromZero);
                calnResult.OutputUncertainty.Uncertainty1 = new Value(ReadDb.GetDouble(dbReader, "OUTPUTUNCERTAINTYVARIABLE1"), eventResult.RoundAwayFromZero);
                calnResult.OutputUncertainty.Uncertainty2 = new Value(ReadDb.GetDouble(dbReader, "OUTPUTUNCERTAINTYVARIABLE2"), eventResult.RoundAwayFromZero);
                calnResult.OutputUncertainty.Uncertainty3 = new Value(ReadDb.GetDouble(dbReader, "OUTPUTUNCERTAINTYVARIABLE3"), eventResult.RoundAwayFromZero);
                calnResult.OutputUncertainty.Uncertainty4 = new Value(ReadDb.GetDouble(dbReader, "OUTPUTUNCERTAINTYVARIABLE4"), eventResult.RoundAwayFromZero);
                // The five user text and five user check fields are copied one to one from UFTEXT
                // and UFBOOLEAN columns.
                calnResult.RepeatUFText1 = ReadDb.GetString(dbReader, "UFTEXT1");
                calnResult.RepeatUFText2 = ReadDb.GetString(dbReader, "UFTEXT2");
                calnResult.RepeatUFText3 = ReadDb.GetString(dbReader, "UFTEXT3");
                calnResult.RepeatUFText4 = ReadDb.GetString(dbReader, "UFTEXT4");
                calnResult.RepeatUFText5 = ReadDb.GetString(dbReader, "UFTEXT5");
                calnResult.RepeatUFCheck1 = ReadDb.GetBool(dbReader, "UFBOOLEAN1");
                calnResult.RepeatUFCheck2 = ReadDb.GetBool(dbReader, "UFBOOLEAN2");
                calnResult.RepeatUFCheck3 = ReadDb.GetBool(dbReader, "UFBOOLEAN3");
                calnResult.RepeatUFCheck4 = ReadDb.GetBool(dbReader, "UFBOOLEAN4");
                calnResult.RepeatUFCheck5 = ReadDb.GetBool(dbReader, "UFBOOLEAN5");
                // The pass state stored in the database is kept in its own property, apart from
                // anything the result object computes.
                calnResult.PassedDatabase = ReadDb.GetBool(dbReader, "CALPASSED");

                // The repeat is added only after all its fields are set.
                eventResult.Repeats.Add(calnResult);

            }
            // The reader is closed after the loop, not in a finally block, so an exception during
            // the loop leaves it open.
            dbReader.Close();
        }
        // End datatable method SELECT the event repeat

        // Start datatable method SELECT switch points
        private void GetSwitchPoints(EventResult eventResult, CalnRepeatResult calnResult, string uncertaintyDecimals, IDbConnection connection)
        {
            // Loads the set and reset point pairs of one switch repeat into
            // calnResult.ResultPoints. The point query runs three times: once to build calibrator
            // references, once for module references, and once to read the points, because each
            // helper consumes the reader it is given. calnResult.RepeatCode must be set first.
            IDataReader dbReader;
            DataSet myCalibratorDataSet = new DataSet();
            DataSet myModuleDataSet = new DataSet();

            // The data sets use the invariant culture, so comparisons and conversions inside them
            // do not follow the user's locale.
            myCalibratorDataSet.Locale = CultureInfo.InvariantCulture;
            myModuleDataSet.Locale = CultureInfo.InvariantCulture;

            // get the calibrator and module references
            OleDbParameterCollection cmdSelectParameters;
            cmdSelectParameters = this.cmdSelectSwitchResultPoint.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);

            this.cmdSelectSwitchResultPoint.Connection = connection as OleDbConnection;
            this.cmdSelectSwitchResultPoint.Parameters["REPEATCODE"].Value = calnResult.RepeatCode;


            // The first run feeds only the calibrator references for all points of the repeat; the
            // "SWITCH" key tells the helper which point table they belong to.
            dbReader = this.cmdSelectSwitchResultPoint.ExecuteReader(CommandBehavior.SingleResult);
            myCalibratorDataSet = this.DbIOResult.GetAllCalibratorReferences(dbReader, "SWITCH", connection);
            dbReader.Close();

            dbReader = this.cmdSelectSwitchResultPoint.ExecuteReader(CommandBehavior.SingleResult);
            // The second run of the same query gives the module references, kept in a data set so
            // each point can look up its own rows later.
            myModuleDataSet = this.DbIOResult.GetAllModuleReferences(dbReader, "SWITCH", connection);
            dbReader.Close();

            // The third run reads the points themselves; each row is one switch point with both
            // set and reset data.
            dbReader = this.cmdSelectSwitchResultPoint.ExecuteReader(CommandBehavior.SingleResult);
            while (dbReader.Read())
            {
                List<Value> modUncertList;
                // These resolutions are set fresh for every row, so one point's values never carry
                // over to the next.
                int setErrorResolution = 0, resetErrorResolution = 0, setUncertaintyCalculatedResolution = 0, resetUncertaintyCalculatedResolution = 0;

                // A stored error resolution is used when present; otherwise the set value's
                // resolution is used, so an error resolution always exists.
                if (!ReadDb.IsNull(dbReader, "SETERRORVALUERESOL"))
                {
                    setErrorResolution = ReadDb.GetInt32(dbReader, "SETERRORVALUERESOL");
                }
                else
                {
                    setErrorResolution = ReadDb.GetInt32(dbReader, "SETRESOL");
                }

                if (!ReadDb.IsNull(dbReader, "RESETERRORVALUERESOL"))
                {
                    resetErrorResolution = ReadDb.GetInt32(dbReader, "RESETERRORVALUERESOL");
                }
                else
                {
                    resetErrorResolution = ReadDb.GetInt32(dbReader, "RESETRESOL");
                }

                // Set and reset errors are rounded with their own resolutions chosen above.
                Value resPointSetValueError = new Value(ReadDb.GetDouble(dbReader, "SETERRORVALUE"), setErrorResolution, eventResult.RoundAwayFromZero);
                Value resPointResetValueError = new Value(ReadDb.GetDouble(dbReader, "RESETERRORVALUE"), resetErrorResolution, eventResult.RoundAwayFromZero);

                Value setValue = new Value(ReadDb.GetDouble(dbReader, "SETVALUE"), ReadDb.GetInt32(dbReader, "SETRESOL"), eventResult.RoundAwayFromZero);
                double setValueReading = setValue.Reading;
                Value resetValue = new Value(ReadDb.GetDouble(dbReader, "RESETVALUE"), ReadDb.GetInt32(dbReader, "RESETRESOL"), eventResult.RoundAwayFromZero);
                // The deadband is the absolute gap between set and reset readings at the finer of
                // their two resolutions. For example, readings of 10.5 with SETRESOL 1 and 9.25
                // with RESETRESOL 2 give 1.25 at resolution 2.
                Value deadband = new Value(Math.Abs(setValueReading - resetValue.Reading), Math.Max(ReadDb.GetInt32(dbReader, "SETRESOL"), ReadDb.GetInt32(dbReader, "RESETRESOL")), eventResult.RoundAwayFromZero);

                // After this Add the new point is the list's LastPoint, which all the following
                // lines fill in; this requires ResultPoints to be a ResultPointsListSwitch.
                calnResult.ResultPoints.Add(new ResultPointPreDefCalcSwitch(eventResult, resPointSetValueError, resPointResetValueError, deadband, ReadDb.GetBool(dbReader, "SETPASSED"), ReadDb.GetBool(dbReader, "RESETPASSED")));

                // The uncertainty cap is the value resolution plus the requested decimals. For
                // example, SETRESOL 2 with "3" gives a cap of 5 for the set point.
                if (Information.IsNumeric(uncertaintyDecimals))
                {
                    setUncertaintyCalculatedResolution = ReadDb.GetInt32(dbReader, "SETRESOL") + Convert.ToInt32(uncertaintyDecimals, CultureInfo.InvariantCulture);
                    resetUncertaintyCalculatedResolution = ReadDb.GetInt32(dbReader, "RESETRESOL") + Convert.ToInt32(uncertaintyDecimals, CultureInfo.InvariantCulture);
                }
                else
                {
                    // When the decimals text is not numeric, both caps fall back to 5.
                    setUncertaintyCalculatedResolution = 5;
                    resetUncertaintyCalculatedResolution = 5;
                }

                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetPoint.Value = new Value(ReadDb.GetDouble(dbReader, "SETVALUE"), ReadDb.GetInt32(dbReader, "SETRESOL"), eventResult.RoundAwayFromZero);
                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetPoint.ReadingStatus = (Constants.ReadingStatuses)ReadDb.GetInt32(dbReader, "SETREADINGSTATUSCODE");
                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetPoint.CalibratorID = GetPointCalibratorReferences(true, "SWITCHRESULTPOINTCODE", "ISSETPOINT", dbReader, myCalibratorDataSet);

                // A new list per point receives the module uncertainties that
                // GetPointModuleReferences adds for the set side.
                modUncertList = new List<Value>();
                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetPoint.ModuleID = GetPointModuleReferences(true, "SWITCHRESULTPOINTCODE", "ISSETPOINT", setUncertaintyCalculatedResolution, dbReader, myModuleDataSet, ref modUncertList, eventResult.RoundAwayFromZero);
                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetPoint.ModuleUncertainty = modUncertList;
                // Both branches build the uncertainty from the text of the stored double; the
                // non-null branch formats it with the invariant culture and the null branch with
                // the current culture.
                if (!ReadDb.IsNull(dbReader, "SETUNCERT"))
                {
                    ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetPoint.Uncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "SETUNCERT"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetPoint.Uncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "SETUNCERT")), eventResult.RoundAwayFromZero);
                }

                // An uncertainty finer than the cap is rebuilt from its raw reading at the cap
                // resolution. For example, 0.012345 with resolution 6 and a cap of 5 becomes the
                // same raw number at resolution 5.
                if (((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetPoint.Uncertainty.Resolution > setUncertaintyCalculatedResolution)
                {
                    ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetPoint.Uncertainty = new Value(((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetPoint.Uncertainty.RawReading, setUncertaintyCalculatedResolution, eventResult.RoundAwayFromZero);
                }
                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetPoint.Stability = ReadDb.GetInt32(dbReader, "SETSTABILITY");

                if (!ReadDb.IsNull(dbReader, "SETEXPANDEDUNCERTAINTY"))
                {
                    ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetExpandedUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "SETEXPANDEDUNCERTAINTY"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetExpandedUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "SETEXPANDEDUNCERTAINTY")), eventResult.RoundAwayFromZero);
                }

                // The expanded uncertainty is capped the same way, but by setting its Resolution
                // directly instead of rebuilding it.
                if (((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetExpandedUncertainty.Resolution > setUncertaintyCalculatedResolution)
                {
                    ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.SetExpandedUncertainty.Resolution = setUncertaintyCalculatedResolution;
                }

                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetPoint.Value = new Value(ReadDb.GetDouble(dbReader, "RESETVALUE"), ReadDb.GetInt32(dbReader, "RESETRESOL"), eventResult.RoundAwayFromZero);
                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetPoint.ReadingStatus = (Constants.ReadingStatuses)ReadDb.GetInt32(dbReader, "RESETREADINGSTATUSCODE");
                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetPoint.CalibratorID = GetPointCalibratorReferences(false, "SWITCHRESULTPOINTCODE", "ISSETPOINT", dbReader, myCalibratorDataSet);

                // The reset side gets its own module uncertainty list, matched through ISSETPOINT
                // being 0 rather than 1.
                modUncertList = new List<Value>() { };
                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetPoint.ModuleID = GetPointModuleReferences(false, "SWITCHRESULTPOINTCODE", "ISSETPOINT", resetUncertaintyCalculatedResolution, dbReader, myModuleDataSet, ref modUncertList, eventResult.RoundAwayFromZero);
                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetPoint.ModuleUncertainty = modUncertList;
                // The reset uncertainty follows the same null pattern as the set uncertainty
                // above.
                if (!ReadDb.IsNull(dbReader, "RESETUNCERT"))
                {
                    ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetPoint.Uncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "RESETUNCERT"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetPoint.Uncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "RESETUNCERT")), eventResult.RoundAwayFromZero);
                }

                // The reset uncertainty is capped by the reset cap, which comes from RESETRESOL.
                if (((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetPoint.Uncertainty.Resolution > resetUncertaintyCalculatedResolution)
                {
                    ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetPoint.Uncertainty = new Value(((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetPoint.Uncertainty.RawReading, resetUncertaintyCalculatedResolution, eventResult.RoundAwayFromZero);
                }
                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetPoint.Stability = ReadDb.GetInt32(dbReader, "RESETSTABILITY");

                // The reset expanded uncertainty is read with the same null pattern.
                if (!ReadDb.IsNull(dbReader, "RESETEXPANDEDUNCERTAINTY"))
                {
                    ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetExpandedUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "RESETEXPANDEDUNCERTAINTY"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetExpandedUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "RESETEXPANDEDUNCERTAINTY")), eventResult.RoundAwayFromZero);
                }

                // Like the set side, this cap changes the resolution in place.
                if (((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetExpandedUncertainty.Resolution > resetUncertaintyCalculatedResolution)
                {
                    ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.ResetExpandedUncertainty.Resolution = resetUncertaintyCalculatedResolution;
                }

                ((ResultPointsListSwitch)calnResult.ResultPoints).LastPoint.Remark = ReadDb.GetString(dbReader, "REMARK");
            }
            // The point reader is closed after the loop; the two reference readers were closed as
            // soon as they were used.
            dbReader.Close();
        }
        // End datatable method SELECT switch points

        // Start datatable method SELECT scale points
        private void GetScalePoints(EventResult eventResult, CalnRepeatResult calnResult, string uncertaintyDecimals, IDbConnection connection)
        {
            // Loads the weighing points of one scale repeat, using the same three runs of one
            // query as GetSwitchPoints. Calibrator and module references are matched inline by
            // point code only, and several OIML load and uncertainty fields are read besides the
            // input and output values.
            IDataReader dbReader;
            DataSet myCalibratorDataSet = new DataSet();
            DataSet myModuleDataSet = new DataSet();

            myCalibratorDataSet.Locale = CultureInfo.InvariantCulture;
            myModuleDataSet.Locale = CultureInfo.InvariantCulture;

            OleDbParameterCollection cmdSelectParameters;
            cmdSelectParameters = this.cmdSelectScaleResultPoint.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);

            this.cmdSelectScaleResultPoint.Connection = connection as OleDbConnection;
            this.cmdSelectScaleResultPoint.Parameters["REPEATCODE"].Value = calnResult.RepeatCode;
            // The "WI" key selects the scale point tables in the reference helpers.
            dbReader = this.cmdSelectScaleResultPoint.ExecuteReader(CommandBehavior.SingleResult);
            myCalibratorDataSet = this.DbIOResult.GetAllCalibratorReferences(dbReader, "WI", connection);
            dbReader.Close();

            dbReader = this.cmdSelectScaleResultPoint.ExecuteReader(CommandBehavior.SingleResult);
            myModuleDataSet = this.DbIOResult.GetAllModuleReferences(dbReader, "WI", connection);
            dbReader.Close();

            // The final run reads the points; each row is one scale point.
            dbReader = this.cmdSelectScaleResultPoint.ExecuteReader(CommandBehavior.SingleResult);
            while (dbReader.Read())
            {
                Value resPointErr;
                int resultErrorResolution = 0;
                int inputUncertaintyCalculatedResolution = 0;
                int outputUncertaintyCalculatedResolution = 0;
                int confidentialUncertaintyCalculatedResolution = 0;
                // With no stored error resolution, the finer of the input and output resolutions
                // is used. For example, INPUTRESOL 2 and OUTPUTRESOL 3 give 3.
                if (!ReadDb.IsNull(dbReader, "ERRORVALUERESOL"))
                {
                    resultErrorResolution = ReadDb.GetInt32(dbReader, "ERRORVALUERESOL");
                }
                else
                {
                    resultErrorResolution = Math.Max(ReadDb.GetInt32(dbReader, "INPUTRESOL"), ReadDb.GetInt32(dbReader, "OUTPUTRESOL"));
                }

                // Three caps come from three bases. For example, an error resolution of 3,
                // INPUTRESOL 2, OUTPUTRESOL 3 and "2" give 5 for expanded uncertainty, 4 for input
                // uncertainties and 5 for output uncertainty.
                if (Information.IsNumeric(uncertaintyDecimals))
                {
                    outputUncertaintyCalculatedResolution = resultErrorResolution + Convert.ToInt32(uncertaintyDecimals, CultureInfo.InvariantCulture);
                    inputUncertaintyCalculatedResolution = ReadDb.GetInt32(dbReader, "INPUTRESOL") + Convert.ToInt32(uncertaintyDecimals, CultureInfo.InvariantCulture);
                    confidentialUncertaintyCalculatedResolution = ReadDb.GetInt32(dbReader, "OUTPUTRESOL") + Convert.ToInt32(uncertaintyDecimals, CultureInfo.InvariantCulture);
                }
                else
                {
                    // Scale points fall back to a cap of 7 when the decimals text is not numeric,
                    // where switch and regular points use 5.
                    outputUncertaintyCalculatedResolution = 7;
                    inputUncertaintyCalculatedResolution = 7;
                    confidentialUncertaintyCalculatedResolution = 7;
                }

                // The point error uses the resolution chosen above and the event's rounding flag.
                resPointErr = new Value(ReadDb.GetDouble(dbReader, "ERRORVALUE"), resultErrorResolution, eventResult.RoundAwayFromZero);

                // This NaN start is always replaced in one of the two branches below.
                Value resPointExpandedUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                //limit expanded uncertainty resolution to output uncertainty calculated resolution
                if (!ReadDb.IsNull(dbReader, "EXPANDEDUNCERTAINTY"))
                {
                    resPointExpandedUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "EXPANDEDUNCERTAINTY"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    resPointExpandedUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "EXPANDEDUNCERTAINTY")), eventResult.RoundAwayFromZero);
                }
                // The cap shortens the resolution only; a coarser stored resolution is left as it
                // is.
                if (resPointExpandedUncertainty.Resolution > outputUncertaintyCalculatedResolution)
                {
                    resPointExpandedUncertainty.Resolution = outputUncertaintyCalculatedResolution;
                }

                // After this Add the new point is LastPoint of the list, which requires
                // ResultPoints to be a ResultPointsListScale.
                calnResult.ResultPoints.Add(new ResultPointPreDefCalcScale(eventResult, resPointErr, resPointExpandedUncertainty, ReadDb.GetBool(dbReader, "POINTPASSED")));

                ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.Value = new Value(ReadDb.GetDouble(dbReader, "INPUT"), ReadDb.GetInt32(dbReader, "INPUTRESOL"), eventResult.RoundAwayFromZero);
                ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.RoundAwayFromZero = eventResult.RoundAwayFromZero;
                ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.ReadingStatus = (Constants.ReadingStatuses)ReadDb.GetInt32(dbReader, "INPUTREADINGSTATUSCODE");

                // The input uncertainty is read from the text of the stored double, invariant when
                // the column is not null and current culture when it is.
                if (!ReadDb.IsNull(dbReader, "IUNCERT"))
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.Uncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "IUNCERT"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.Uncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "IUNCERT")), eventResult.RoundAwayFromZero);
                }

                // The input uncertainty is rebuilt at the input cap when its resolution is finer
                // than that cap.
                if (((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.Uncertainty.Resolution > inputUncertaintyCalculatedResolution)
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.Uncertainty = new Value(((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.Uncertainty.RawReading, inputUncertaintyCalculatedResolution, eventResult.RoundAwayFromZero);
                }
                
                // For scale points the module uncertainty is one value from its own column, not a
                // list built from module rows.
                if (!ReadDb.IsNull(dbReader, "IWEIGHTUNCERTAINTY"))
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.ModuleUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "IWEIGHTUNCERTAINTY"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.ModuleUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "IWEIGHTUNCERTAINTY")), eventResult.RoundAwayFromZero);
                }

                // The module uncertainty is capped in place at the input cap.
                if (((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.ModuleUncertainty.Resolution > inputUncertaintyCalculatedResolution)
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.ModuleUncertainty.Resolution = inputUncertaintyCalculatedResolution;
                }

                // These lists are built here rather than by the helper methods, because scale rows
                // are matched by point code alone and carry no input or set flag column.
                ArrayList calibratorList = new ArrayList();
                ArrayList moduleList = new ArrayList();
                // Only the first table of each data set is searched, row by row, for every point.
                foreach (DataRow calibratorRow in myCalibratorDataSet.Tables[0].Rows)
                {
                    // A reference row belongs to this point when its SCALERESULTPOINTCODE equals
                    // the CODE of the current point row.
                    if (ReadDb.GetInt32(dbReader, "CODE") == Convert.ToInt32(calibratorRow["SCALERESULTPOINTCODE"], CultureInfo.InvariantCulture))
                    {
                        CalibratorID calID = null;

                        try
                        {
                            calID = new CalibratorID(Convert.ToString(calibratorRow["MANUFACTURER"], CultureInfo.InvariantCulture), Convert.ToString(calibratorRow["MODEL"], CultureInfo.InvariantCulture), Convert.ToString(calibratorRow["SERNO"], CultureInfo.InvariantCulture));
                        }
                        catch { }
                        if (calID != null)
                        {
                            bool add = false;
                            // A calibrator equal to one already listed is not added again, so each
                            // appears once per point.
                            foreach (CalibratorID calibratorId in calibratorList)
                            {
                                if (calID.Equals(calibratorId))
                                {
                                    add = true;
                                }
                            }
                            if (!add)
                            {
                                calibratorList.Add(calID);
                            }
                        }
                    }
                }

                // Modules are not deduplicated, so a module listed twice for the point appears
                // twice.
                foreach (DataRow moduleRow in myModuleDataSet.Tables[0].Rows)
                {
                    if (ReadDb.GetInt32(dbReader, "CODE") == Convert.ToInt32(moduleRow["SCALERESULTPOINTCODE"], CultureInfo.InvariantCulture))
                    {
                        ModuleID modID = null;

                        try
                        {
                            modID = new ModuleID(Convert.ToString(moduleRow["MANUFACTURER"], CultureInfo.InvariantCulture), Convert.ToString(moduleRow["MODEL"], CultureInfo.InvariantCulture), Convert.ToString(moduleRow["SERNO"], CultureInfo.InvariantCulture));
                        }
                        catch { }
                        if (modID != null)
                        {
                            moduleList.Add(modID);
                        }
                    }
                }

                ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.CalibratorID = calibratorList;
                ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.InputVar.ModuleID = moduleList;

                ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.OutputVar.Value = new Value(ReadDb.GetDouble(dbReader, "OUTPUT"), ReadDb.GetInt32(dbReader, "OUTPUTRESOL"), eventResult.RoundAwayFromZero);
                ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.OutputVar.RoundAwayFromZero = eventResult.RoundAwayFromZero;
                ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.OutputVar.ReadingStatus = (Constants.ReadingStatuses)ReadDb.GetInt32(dbReader, "OUTPUTREADINGSTATUSCODE");

                // The output uncertainty follows the same null pattern as the input side.
                if (!ReadDb.IsNull(dbReader, "OUNCERT"))
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.OutputVar.Uncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "OUNCERT"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.OutputVar.Uncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "OUNCERT")), eventResult.RoundAwayFromZero);
                }

                // The output uncertainty is capped with the cap from OUTPUTRESOL, not with the
                // expanded uncertainty cap.
                if (((ResultPointsListScale)calnResult.ResultPoints).LastPoint.OutputVar.Uncertainty.Resolution > confidentialUncertaintyCalculatedResolution)
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.OutputVar.Uncertainty = new Value(((ResultPointsListScale)calnResult.ResultPoints).LastPoint.OutputVar.Uncertainty.RawReading, confidentialUncertaintyCalculatedResolution, eventResult.RoundAwayFromZero);
                }

                ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.OutputVar.Stability = ReadDb.GetInt32(dbReader, "OUTPUTSTABILITY");

                ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.Remark = ReadDb.GetString(dbReader, "REMARK");

                //start OIML data
                if (!ReadDb.IsNull(dbReader, "SUBSTITUTIONLOAD"))
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.SubstitutionLoad = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "SUBSTITUTIONLOAD"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.SubstitutionLoad = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "SUBSTITUTIONLOAD")), eventResult.RoundAwayFromZero);
                }

                // These load and uncertainty fields follow the same null pattern as the values
                // above, but get no resolution cap.
                if (!ReadDb.IsNull(dbReader, "SUBSTITUTIONLOADUNCERTAINTY"))
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.SubstitutionLoadUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "SUBSTITUTIONLOADUNCERTAINTY"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.SubstitutionLoadUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "SUBSTITUTIONLOADUNCERTAINTY")), eventResult.RoundAwayFromZero);
                }

                // Tare weight is read with the same pattern.
                if (!ReadDb.IsNull(dbReader, "TAREWEIGHT"))
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.TareWeight = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "TAREWEIGHT"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.TareWeight = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "TAREWEIGHT")), eventResult.RoundAwayFromZero);
                }

                // Additional weight is read with the same pattern.
                if (!ReadDb.IsNull(dbReader, "ADDITIONALWEIGHT"))
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.AdditionalWeight = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "ADDITIONALWEIGHT"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.AdditionalWeight = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "ADDITIONALWEIGHT")), eventResult.RoundAwayFromZero);
                }

                // The load resolution uncertainty goes to LoadResolutionUncertainty.
                if (!ReadDb.IsNull(dbReader, "RESOLUTIONUNCERTAINTY"))
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.LoadResolutionUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "RESOLUTIONUNCERTAINTY"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.LoadResolutionUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "RESOLUTIONUNCERTAINTY")), eventResult.RoundAwayFromZero);
                }

                // The no-load resolution uncertainty is read the same way.
                if (!ReadDb.IsNull(dbReader, "NOLOADRESOLUTIONUNCERTAINTY"))
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.NoLoadResolutionUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "NOLOADRESOLUTIONUNCERTAINTY"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.NoLoadResolutionUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "NOLOADRESOLUTIONUNCERTAINTY")), eventResult.RoundAwayFromZero);
                }

                // Eccentricity uncertainty is read the same way.
                if (!ReadDb.IsNull(dbReader, "ECCENTRICITYUNCERTAINTY"))
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.EccentricityUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "ECCENTRICITYUNCERTAINTY"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.EccentricityUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "ECCENTRICITYUNCERTAINTY")), eventResult.RoundAwayFromZero);
                }

                // Repeatability uncertainty is read the same way.
                if (!ReadDb.IsNull(dbReader, "REPEATABILITYUNCERTAINTY"))
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.RepeatabilityUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "REPEATABILITYUNCERTAINTY"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.RepeatabilityUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "REPEATABILITYUNCERTAINTY")), eventResult.RoundAwayFromZero);
                }

                // Hysteresis uncertainty is the last of these fields; the centric flag and point
                // number are copied after it.
                if (!ReadDb.IsNull(dbReader, "HYSTERESISUNCERTAINTY"))
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.HysteresisUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "HYSTERESISUNCERTAINTY"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.HysteresisUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "HYSTERESISUNCERTAINTY")), eventResult.RoundAwayFromZero);
                }

                ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.IsCentricPoint = ReadDb.GetBool(dbReader, "CENTRICPOINT");

                ((ResultPointsListScale)calnResult.ResultPoints).LastPoint.PointNumber = ReadDb.GetInt32(dbReader, "POINTNO");
            }
            // The point reader is closed once all rows are read.
            dbReader.Close();
        }
        // End datatable method SELECT scale points

        // Start datatable method SELECT regular points
        private void GetRegularPoints(EventResult eventResult, CalnRepeatResult calnResult, string uncertaintyDecimals, IDbConnection connection)
        {
            // Loads the input and output points of one regular repeat, with the same three query
            // runs as the switch and scale readers. Calibrator and module references are matched
            // through the shared helpers, with ISINPUTPOINT telling input rows from output rows.
            IDataReader dbReader;
            DataSet myCalibratorDataSet = new DataSet();
            DataSet myModuleDataSet = new DataSet();

            myCalibratorDataSet.Locale = CultureInfo.InvariantCulture;
            myModuleDataSet.Locale = CultureInfo.InvariantCulture;

            OleDbParameterCollection cmdSelectParameters;
            cmdSelectParameters = this.cmdSelectRegularResultPoint.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);

            this.cmdSelectRegularResultPoint.Connection = connection as OleDbConnection;
            this.cmdSelectRegularResultPoint.Parameters["REPEATCODE"].Value = calnResult.RepeatCode;
            // "XMTR" selects the regular point tables in the reference helpers.
            dbReader = this.cmdSelectRegularResultPoint.ExecuteReader(CommandBehavior.SingleResult);
            myCalibratorDataSet = this.DbIOResult.GetAllCalibratorReferences(dbReader, "XMTR", connection);
            dbReader.Close();

            dbReader = this.cmdSelectRegularResultPoint.ExecuteReader(CommandBehavior.SingleResult);
            myModuleDataSet = this.DbIOResult.GetAllModuleReferences(dbReader, "XMTR", connection);
            dbReader.Close();

            dbReader = this.cmdSelectRegularResultPoint.ExecuteReader(CommandBehavior.SingleResult);
            while (dbReader.Read())
            {
                List<Value> modUncertList;
                int resultErrorResolution = 0;
                int inputUncertaintyCalculatedResolution = 0;
                int outputUncertaintyCalculatedResolution = 0;
                int confidentialUncertaintyCalculatedResolution = 0;
                // The error resolution falls back to the finer of input and output resolutions, as
                // for scale points.
                if (!ReadDb.IsNull(dbReader, "ERRORVALUERESOL"))
                {
                    resultErrorResolution = ReadDb.GetInt32(dbReader, "ERRORVALUERESOL");
                }
                else
                {

                    resultErrorResolution = Math.Max(ReadDb.GetInt32(dbReader, "INPUTRESOL"), ReadDb.GetInt32(dbReader, "OUTPUTRESOL"));
                }

                // The caps are derived the same way as for scale points: from the error
                // resolution, INPUTRESOL and OUTPUTRESOL, each plus the decimals.
                if (Information.IsNumeric(uncertaintyDecimals))
                {
                    outputUncertaintyCalculatedResolution = resultErrorResolution + Convert.ToInt32(uncertaintyDecimals, CultureInfo.InvariantCulture);
                    inputUncertaintyCalculatedResolution = ReadDb.GetInt32(dbReader, "INPUTRESOL") + Convert.ToInt32(uncertaintyDecimals, CultureInfo.InvariantCulture);
                    confidentialUncertaintyCalculatedResolution = ReadDb.GetInt32(dbReader, "OUTPUTRESOL") + Convert.ToInt32(uncertaintyDecimals, CultureInfo.InvariantCulture);
                }
                else
                {
                    // The non-numeric fallback for regular points is 5.
                    outputUncertaintyCalculatedResolution = 5;
                    inputUncertaintyCalculatedResolution = 5;
                    confidentialUncertaintyCalculatedResolution = 5;
                }

                // The point error keeps the resolution chosen above.
                Value resPointErr = new Value(ReadDb.GetDouble(dbReader, "ERRORVALUE"), resultErrorResolution, eventResult.RoundAwayFromZero);

                Value resPointExpandedUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                //limit expanded uncertainty resolution to output uncertainty calculated resolution
                if (!ReadDb.IsNull(dbReader, "EXPANDEDUNCERTAINTY"))
                {
                    resPointExpandedUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "EXPANDEDUNCERTAINTY"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    resPointExpandedUncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "EXPANDEDUNCERTAINTY")), eventResult.RoundAwayFromZero);
                }
                if (resPointExpandedUncertainty.Resolution > outputUncertaintyCalculatedResolution)
                {
                    resPointExpandedUncertainty.Resolution = outputUncertaintyCalculatedResolution;
                }

                // The error limit and error significance are built without a resolution argument,
                // and the new point becomes LastPoint of a list that must be a
                // ResultPointsListXmtr.
                calnResult.ResultPoints.Add(new ResultPointPreDefCalcXmtr(eventResult, resPointErr, resPointExpandedUncertainty, ReadDb.GetBool(dbReader, "POINTPASSED"), new Value(ReadDb.GetDouble(dbReader, "ERRORLIMIT"), eventResult.RoundAwayFromZero), new Value(ReadDb.GetDouble(dbReader, "ERRORSIGNIFICANCE"), eventResult.RoundAwayFromZero)));

                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.InputVar.Value = new Value(ReadDb.GetDouble(dbReader, "INPUT"), ReadDb.GetInt32(dbReader, "INPUTRESOL"), eventResult.RoundAwayFromZero);
                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.InputVar.RoundAwayFromZero = eventResult.RoundAwayFromZero;
                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.InputVar.ReadingStatus = (Constants.ReadingStatuses)ReadDb.GetInt32(dbReader, "INPUTREADINGSTATUSCODE");
                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.InputVar.CalibratorID = GetPointCalibratorReferences(true, "REGULARRESULTPOINTCODE", "ISINPUTPOINT", dbReader, myCalibratorDataSet);
                // The input side gets its own module uncertainty list, filled by the helper for
                // rows whose ISINPUTPOINT is 1.
                modUncertList = new List<Value>();
                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.InputVar.ModuleID = GetPointModuleReferences(true, "REGULARRESULTPOINTCODE", "ISINPUTPOINT", inputUncertaintyCalculatedResolution, dbReader, myModuleDataSet, ref modUncertList, eventResult.RoundAwayFromZero);
                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.InputVar.ModuleUncertainty = modUncertList;
                if (!ReadDb.IsNull(dbReader, "IUNCERT"))
                {
                    ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.InputVar.Uncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "IUNCERT"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.InputVar.Uncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "IUNCERT")), eventResult.RoundAwayFromZero);
                }

                // The input uncertainty is capped at the input cap like the other readers do.
                if (((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.InputVar.Uncertainty.Resolution > inputUncertaintyCalculatedResolution)
                {
                    ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.InputVar.Uncertainty = new Value(((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.InputVar.Uncertainty.RawReading, inputUncertaintyCalculatedResolution, eventResult.RoundAwayFromZero);
                }
                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.InputVar.Stability = ReadDb.GetInt32(dbReader, "INPUTSTABILITY");

                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.OutputVar.Value = new Value(ReadDb.GetDouble(dbReader, "OUTPUT"), ReadDb.GetInt32(dbReader, "OUTPUTRESOL"), eventResult.RoundAwayFromZero);
                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.OutputVar.RoundAwayFromZero = eventResult.RoundAwayFromZero;
                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.OutputVar.ReadingStatus = (Constants.ReadingStatuses)ReadDb.GetInt32(dbReader, "OUTPUTREADINGSTATUSCODE");
                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.OutputVar.CalibratorID = GetPointCalibratorReferences(false, "REGULARRESULTPOINTCODE", "ISINPUTPOINT", dbReader, myCalibratorDataSet);

                // The output side uses rows whose ISINPUTPOINT is 0 and caps module uncertainties
                // at the cap from OUTPUTRESOL.
                modUncertList = new List<Value>();
                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.OutputVar.ModuleID = GetPointModuleReferences(false, "REGULARRESULTPOINTCODE", "ISINPUTPOINT", confidentialUncertaintyCalculatedResolution, dbReader, myModuleDataSet, ref modUncertList, eventResult.RoundAwayFromZero);
                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.OutputVar.ModuleUncertainty = modUncertList;
                if (!ReadDb.IsNull(dbReader, "OUNCERT"))
                {
                    ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.OutputVar.Uncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "OUNCERT"), CultureInfo.InvariantCulture), eventResult.RoundAwayFromZero);
                }
                else
                {
                    ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.OutputVar.Uncertainty = new Value(Convert.ToString(ReadDb.GetDouble(dbReader, "OUNCERT")), eventResult.RoundAwayFromZero);
                }

                // The output uncertainty is capped at the same output cap.
                if (((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.OutputVar.Uncertainty.Resolution > confidentialUncertaintyCalculatedResolution)
                {
                    ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.OutputVar.Uncertainty = new Value(((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.OutputVar.Uncertainty.RawReading, confidentialUncertaintyCalculatedResolution, eventResult.RoundAwayFromZero);
                }
                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.OutputVar.Stability = ReadDb.GetInt32(dbReader, "OUTPUTSTABILITY");

                ((ResultPointsListXmtr)calnResult.ResultPoints).LastPoint.Remark = ReadDb.GetString(dbReader, "REMARK");

            }
            // The point reader is closed after all rows are read.
            dbReader.Close();
        }
        // End datatable method SELECT regular points

        // Start datatable method SELECT check list group and items results
        private void GetCheckListResults(EventResult eventResult, CalnRepeatResult calnResult, IDbConnection connection)
        {
            // Loads the check list groups of one repeat, each with its items, and adds each group
            // to the repeat's result point list. Groups come in GROUPORDERINDEX order and items in
            // ITEMINDEX order, as the queries sort them. Unlike the other readers, these commands
            // do not pass their parameters through ClearParameters first.
            this.cmdSelectCheckListGroupResult.Connection = connection as OleDbConnection;
            this.cmdSelectCheckListGroupResult.Parameters["REPEATCODE"].Value = calnResult.RepeatCode;
            // The group reader stays open while each group's item query runs, so two readers are
            // open on the connection at once.
            IDataReader dbReader = this.cmdSelectCheckListGroupResult.ExecuteReader(CommandBehavior.SingleResult);
            // A null reader leaves the repeat with no groups.
            if (dbReader != null)
            {
                // One ResultCheckListGroup is built per group row.
                while (dbReader.Read())
                {
                    ResultCheckListGroup oResultCheckListGroup = new ResultCheckListGroup();
                    oResultCheckListGroup.Name = ReadDb.GetString(dbReader, "GROUPNAME");
                    oResultCheckListGroup.Index = ReadDb.GetInt32(dbReader, "GROUPORDERINDEX");

                    this.cmdSelectCheckListItemResult.Connection = connection as OleDbConnection;
                    // The item query is keyed by the group row's own CODE.
                    this.cmdSelectCheckListItemResult.Parameters["CHECKLISTGROUPRESULTCODE"].Value = ReadDb.GetInt32(dbReader, "CODE");
                    // Items are read to the end before the next group row is read.
                    IDataReader itemReader = this.cmdSelectCheckListItemResult.ExecuteReader(CommandBehavior.SingleResult);

                    if (itemReader != null)
                    {
                        // Every item row becomes one ResultCheckListItem in the group.
                        while (itemReader.Read())
                        {
                            ResultCheckListItem oResultCheckListItem = new ResultCheckListItem();

                            oResultCheckListItem.ID = ReadDb.GetString(itemReader, "ID");
                            oResultCheckListItem.Description = ReadDb.GetString(itemReader, "DESCRIPTION");
                            oResultCheckListItem.Index = ReadDb.GetInt32(itemReader, "ITEMINDEX");
                            oResultCheckListItem.Note = ReadDb.GetString(itemReader, "NOTE");
                            // The stored status code is cast straight to the check status enum.
                            oResultCheckListItem.Status = (Constants.CheckStatus)ReadDb.GetInt32(itemReader, "STATUSCODE");
                            oResultCheckListGroup.ResultCheckListItems.Add(oResultCheckListItem);
                        }
                        // The item reader is closed before the group reader moves on.
                        itemReader.Close();
                    }
                    // The group is added after its items, so it is complete when it enters the
                    // list.
                    calnResult.ResultPoints.Add(oResultCheckListGroup);
                }
                // The group reader is closed only after all groups are done.
                dbReader.Close();
            }
        }
        // End datatable method SELECT check list group and items results

        private List<CalibratorID> GetPointCalibratorReferences(bool bInput, string sFieldName, string sFieldName2, IDataReader dbReader, DataSet dsCalibrators)
        {
            // Returns the distinct calibrators for one side of the current point. A reference row
            // matches when sFieldName equals the reader's CODE and sFieldName2 equals 1 for the
            // input or set side and 0 for the other side. For example, a switch point with CODE 7
            // takes reset calibrators from rows with SWITCHRESULTPOINTCODE 7 and ISSETPOINT 0.
            List<CalibratorID> calibratorList = new List<CalibratorID>();
            int setPointValue = 0;

            // bInput chooses 1 or 0 as the flag value a row must carry.
            if (bInput == true)
            {
                setPointValue = 1;
            }
            else
            {
                setPointValue = 0;
            }

            // Only the first table of the data set is searched, and every row of it is checked for
            // each point.
            foreach (DataRow calibratorRow in dsCalibrators.Tables[0].Rows)
            {
                // The point code comes from the current row of the reader, so the reader must be
                // positioned on the point being filled.
                if (ReadDb.GetInt32(dbReader, "CODE") == Convert.ToInt32(calibratorRow[sFieldName], CultureInfo.InvariantCulture) && Convert.ToInt32(calibratorRow[sFieldName2], CultureInfo.InvariantCulture) == setPointValue)
                {
                    CalibratorID calID = null;

                    // A row whose ID cannot be built is skipped silently.
                    try
                    {
                        calID = new CalibratorID(Convert.ToString(calibratorRow["MANUFACTURER"], CultureInfo.InvariantCulture), Convert.ToString(calibratorRow["MODEL"], CultureInfo.InvariantCulture), Convert.ToString(calibratorRow["SERNO"], CultureInfo.InvariantCulture));
                    }
                    catch { }
                    if (calID != null)
                    {
                        // The flag turns true when an equal calibrator is already listed, and only
                        // then is the new one left out.
                        bool add = false;
                        foreach (CalibratorID calibratorId in calibratorList)
                        {
                            if (calID.Equals(calibratorId))
                            {
                                add = true;
                            }
                        }
                        if (!add)
                        {
                            calibratorList.Add(calID);
                        }
                    }
                }
            }

            // An empty list means no row matched.
            return calibratorList;
        }
        private List<ModuleID> GetPointModuleReferences(bool bInput, string sFieldName, string sFieldName2, int uncertaintyResolution, IDataReader dbReader, DataSet dsModules, ref List<Value> modUncertList, bool roundAwayFromZero)
        {
            // Returns the modules for one side of the current point and adds a module uncertainty
            // to modUncertList for each matching row. Rows match by the same code and flag rule as
            // GetPointCalibratorReferences. Modules are not deduplicated, and the uncertainty is
            // added even when the ModuleID cannot be built, so the two lists line up only when
            // every construction succeeds.
            List<ModuleID> moduleList = new List<ModuleID>();
            int setPointValue = 0;

            if (bInput == true)
            {
                setPointValue = 1;
            }
            else
            {
                setPointValue = 0;
            }

            // Every row of the first table is checked against the current point.
            foreach (DataRow moduleRow in dsModules.Tables[0].Rows)
            {
                // The match needs both the point code and the side flag, as in the calibrator
                // helper.
                if (ReadDb.GetInt32(dbReader, "CODE") == Convert.ToInt32(moduleRow[sFieldName], CultureInfo.InvariantCulture) && Convert.ToInt32(moduleRow[sFieldName2], CultureInfo.InvariantCulture) == setPointValue)
                {
                    ModuleID modID = null;

                    try
                    {
                        modID = new ModuleID(Convert.ToString(moduleRow["MANUFACTURER"], CultureInfo.InvariantCulture), Convert.ToString(moduleRow["MODEL"], CultureInfo.InvariantCulture), Convert.ToString(moduleRow["SERNO"], CultureInfo.InvariantCulture));
                    }
                    catch { }
                    // A module whose ID failed to build is left out, but its uncertainty below is
                    // still read.
                    if (modID != null)
                    {
                        moduleList.Add(modID);
                    }
                    // The uncertainty is built from the text of the MODULEUNCERTAINTY column.
                    Value moduleMeanUncertainty = new Value(Convert.ToString(moduleRow["MODULEUNCERTAINTY"], CultureInfo.InvariantCulture), roundAwayFromZero);
                    // Resolutions finer than uncertaintyResolution are shortened to it in place.
                    if (moduleMeanUncertainty.Resolution > uncertaintyResolution)
                    {
                        moduleMeanUncertainty.Resolution = uncertaintyResolution;
                    }
                    // The caller's list gets one entry per matching row, in table order.
                    modUncertList.Add(moduleMeanUncertainty);
                }
            }
            // The module list is returned and the uncertainties reach the caller through the ref
            // list.
            return moduleList;
        }

        // Start datatable method Get the last CalnRepeatResult 
        public CalnRepeatResult GetLastCalnRepeatResult(InstrumentFunction instruFun, Constants.RepeatTypes repeatType, string uncertaintyDecimals, IDbConnection connection)
        {
            // Finds the latest repeat of a given type for a function and returns it with its
            // points but without summary values. Events come from cmdGetEventCodes and the last
            // one returned is used; among that event's repeats the first with the wanted type is
            // taken. Returns null when there is no event or no such repeat.
            IDataReader dbReader;
            int lRepeatCode;
            CalnRepeatResult calnResult = new CalnRepeatResult();
            ArrayList eventCodeList = new ArrayList();


            OleDbParameterCollection cmdGetEventCodesParameters;
            cmdGetEventCodesParameters = this.cmdGetEventCodes.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdGetEventCodesParameters);

            this.cmdGetEventCodes.Connection = connection as OleDbConnection;
            // Both parameters get the same function code, so the query can match the function in
            // either of its two columns.
            this.cmdGetEventCodes.Parameters["POSFUNCCODE"].Value = instruFun.FunCode;
            this.cmdGetEventCodes.Parameters["DEVFUNCCODE"].Value = instruFun.FunCode;

            // All event codes are collected first; only the last one read is used.
            dbReader = this.cmdGetEventCodes.ExecuteReader(CommandBehavior.SingleResult);
            while (dbReader.Read())
            {
                eventCodeList.Add(ReadDb.GetInt32(dbReader, "EVENTCODE"));
            }
            dbReader.Close();

            // With no event for the function, there is nothing to load and null is returned.
            if (eventCodeList.Count < 1)
            {
                return null;
            }

            OleDbParameterCollection cmdSelectParameters;
            cmdSelectParameters = this.cmdSelectCalRepeatHistory.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);

            this.cmdSelectCalRepeatHistory.Connection = connection as OleDbConnection;
            // The event returned last by the query is the one whose repeats are searched.
            this.cmdSelectCalRepeatHistory.Parameters["EVENTCODE"].Value = eventCodeList[eventCodeList.Count - 1];

            dbReader = this.cmdSelectCalRepeatHistory.ExecuteReader(CommandBehavior.SingleResult); // read the data from CalRepeat
            // The list is reused to hold repeat codes of the wanted type from here on.
            eventCodeList.Clear();
            while (dbReader.Read())
            {
                // Only repeats whose stored type code equals the requested type are kept. For
                // example, with rows of types 1, 2, 1 and a request for 1, the codes of the first
                // and third rows are kept.
                if (ReadDb.GetInt32(dbReader, "REPEATTYPECODE") == (int)repeatType)
                {
                    eventCodeList.Add(ReadDb.GetInt32(dbReader, "CODE"));
                }
            }
            dbReader.Close();

            // An event with no repeat of the wanted type also gives null.
            if (eventCodeList.Count < 1)
            {
                return null;
            }

            // The first matching repeat in query order is the one loaded.
            lRepeatCode = (int)eventCodeList[0];
            // One zero value fills every summary slot of the placeholder repeat; only its points
            // are read from the database.
            Value val = new Value(0, Value.UseAwayFromZeroRounding);
            // Switch functions load switch points, scale functions load scale points, and any
            // other function loads regular points.
            if (instruFun.IsSwitch())
            {
                // Start SELECT switch result point
                EventResult eventResult = new EventResult(new CalnProcedureSwitch(instruFun, 0, ""));
                // The switch placeholder takes 23 zero values, matching the switch constructor
                // used in GetEventRepeats.
                calnResult = new CalnRepeatResult(new EventResult(), val, val, val, val, val, val, val, val, val, val, val, val, val, val, val, val, val, val, val, val, val, val, val, false, Constants.AdditionalErrorStatuses.NoAdditionalError);
                calnResult.RepeatCode = lRepeatCode;
                // The points are rounded with the rounding flag of the EventResult built around a
                // new switch procedure.
                this.GetSwitchPoints(eventResult, calnResult, uncertaintyDecimals, connection);
                // End SELECT switch result point
            }
            else if (instruFun.IsScale())
            {
                // Start SELECT scale result point
                EventResult eventResult = new EventResult(new CalnProcedureScale(instruFun, 0, "", Constants.ScalabilityModes.Undefined));
                // The scale placeholder takes 11 zero values, matching the scale constructor.
                calnResult = new CalnRepeatResult(eventResult, val, val, val, val, val, val, val, val, val, val, val, false, Constants.AdditionalErrorStatuses.NoAdditionalError);
                calnResult.RepeatCode = lRepeatCode;
                this.GetScalePoints(eventResult, calnResult, uncertaintyDecimals, connection);
                // End SELECT scale result point
            }
            else
            {
                // Start SELECT regular result point
                EventResult eventResult = new EventResult(new CalnProcedureXmtr(instruFun, 0, "", Constants.ScalabilityModes.Undefined));
                // The regular placeholder takes five zero values.
                calnResult = new CalnRepeatResult(new EventResult(), val, val, val, val, val, false, Constants.AdditionalErrorStatuses.NoAdditionalError);
                calnResult.RepeatCode = lRepeatCode;
                // Regular points are loaded against an EventResult built around a new transmitter
                // procedure.
                this.GetRegularPoints(eventResult, calnResult, uncertaintyDecimals, connection);
                // End SELECT regular result point
            }
            // Only RepeatCode and the points are filled; phase, time, environment and technician
            // data are left at their defaults.
            return calnResult;
        }
        // End datatable method Get the last CalnRepeatResult 

        public ArrayList GetHistoryTrendData(int funcCode, IDbConnection connection)
        {
            // Builds one EventResult per event of the function for trend display, with the
            // procedure, event row and repeat summaries but no result points. All history tables
            // are loaded once for every event code, and each event's rows are then taken from
            // those data sets as readers, which avoids running each query per event.
            OleDbParameterCollection cmdSelectParameters;
            cmdSelectParameters = this.cmdGetEventCodes.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);
            cmdSelectParameters = this.cmdSelectFuncHistory.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);
            cmdSelectParameters = this.cmdSelectEntitiesHistory.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);
            cmdSelectParameters = this.cmdSelectProcedureHistory.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);
            cmdSelectParameters = this.cmdSelectEventHistory.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);
            cmdSelectParameters = this.cmdSelectCalRepeatHistory.Parameters;
            AldeNex.Helpers.ClearParameters(ref cmdSelectParameters);

            // Results are returned in the order of the event code list.
            ArrayList retEventResultList = new ArrayList();
            ArrayList eventCodeList = new ArrayList();
            // This flag is declared outside the loop, so an event with no function row keeps the
            // value from the event before it.
            bool bRoundAwayFromZero = Value.UseAwayFromZeroRounding;

            this.cmdGetEventCodes.Connection = connection as OleDbConnection;
            this.cmdGetEventCodes.Parameters["POSFUNCCODE"].Value = funcCode;
            this.cmdGetEventCodes.Parameters["DEVFUNCCODE"].Value = funcCode;

            // Event codes are read with the function code in both parameters, as in
            // GetLastCalnRepeatResult.
            IDataReader dbReader = this.cmdGetEventCodes.ExecuteReader(CommandBehavior.SingleResult);
            while (dbReader.Read())
            {
                eventCodeList.Add(ReadDb.GetInt32(dbReader, "EVENTCODE"));
            }
            dbReader.Close();
            
            DataSet myProcDs = null;
            DataSet myFuncDs = null;
            DataSet myEntDs = null;
            DataSet myEventDs = null;
            DataSet myCalDs = null;
            DataSet myQuantDs = null;
            // The batch queries run only when there is at least one event; with none, the data
            // sets stay null and the loop below does not run.
            if (eventCodeList.Count > 0)
            {
                // PROCEDURE
                myProcDs = this.DbIOResult.SelectAllProcedureHistory(eventCodeList, connection);
                // FUNCTION
                myFuncDs = this.DbIOResult.SelectAllFuncHistory(eventCodeList, connection);
                // ENTITIES
                myEntDs = this.DbIOResult.SelectAllEntitiesHistory(eventCodeList, connection);
                // EVENT
                myEventDs = this.DbIOResult.SelectAllEventHistory(eventCodeList, connection);
                // CALREPEAT
                myCalDs = this.DbIOResult.SelectAllCalRepeatHistory(eventCodeList, connection);
                // Pre-select quantities
                myQuantDs = this.DbIOResult.QueryAllMeasUnitByDbCode(connection);
            }

            // Each pass rebuilds the function, procedure and result of one event from the
            // preloaded data sets.
            foreach (int e in eventCodeList)
            {
                // FindAndConvertDatasetToIDatareader gives a reader over the rows of the data set
                // that belong to this event.
                IDataReader currentProcDbReader = this.DbIOResult.FindAndConvertDatasetToIDatareader(myProcDs, e, connection);
                IDataReader currentFuncDbReader = this.DbIOResult.FindAndConvertDatasetToIDatareader(myFuncDs, e, connection);
                IDataReader currentEntDbReader = this.DbIOResult.FindAndConvertDatasetToIDatareader(myEntDs, e, connection);
                PelbeRia currentInstrFunc = new PelbeRia();

                TemporaryDataBasket tempDataBasket = default(TemporaryDataBasket);

                // Reading the first row to get the rounding flag advances the reader, so a new
                // reader for the same event is made; ReadFunctionBaseData then starts before the
                // first row.
                if (currentFuncDbReader.Read())
                {
                    bRoundAwayFromZero = ReadDb.GetBool(currentFuncDbReader, "ROUNDAWAYFROMZERO");
                    currentFuncDbReader = this.DbIOResult.FindAndConvertDatasetToIDatareader(myFuncDs, e, connection);
                }

                // Function data is read in the same order as in GetEventResult: base data,
                // entities, additional data, position, device.
                this.DbIOInstrumentExt.ReadFunctionBaseData(currentFuncDbReader, ref currentInstrFunc, ref tempDataBasket);
                // This GetEntities overload also takes the preloaded unit data set.
                this.DbIOInstrument.GetEntities(currentEntDbReader, currentInstrFunc, myQuantDs, connection, bRoundAwayFromZero);
                InstrumentFunction baseInstrFunc = currentInstrFunc;
                this.DbIOInstrument.ReadFunctionAditionalData(true, e, ref baseInstrFunc, ref tempDataBasket, connection);
                this.DbIOPositionExt.GetPositionData(true, e, currentInstrFunc, (char)0, connection, null, false);
                this.DbIODeviceExt.GetDeviceData(true, e, currentInstrFunc, connection, null);

                // The procedure is built from this event's procedure rows and wrapped in a plain
                // EventResult, with no averages.
                EventResult tempEventResult = new EventResult(this.DbIOCalProcedureExt.GetProcedureBaseData(currentProcDbReader, currentInstrFunc, default(DateTime), bRoundAwayFromZero));

                // Only the certificate number and rounding flag are read from the event row here.
                dbReader = this.DbIOResult.FindAndConvertDatasetToIDatareader(myEventDs, e, connection);
                if (dbReader.Read())
                {
                    tempEventResult.CertNo = ReadDb.GetString(dbReader, "CERTIFICATENO");
                    // The stored rounding flag replaces the one from the procedure and is used for
                    // all repeats of this event.
                    tempEventResult.RoundAwayFromZero = ReadDb.GetBool(dbReader, "ROUNDAWAYFROMZERO");
                }
                dbReader.Close();

                // Each repeat row of the event is turned into a summary repeat result.
                dbReader = this.DbIOResult.FindAndConvertDatasetToIDatareader(myCalDs, e, connection);
                while (dbReader.Read())
                {
                    CalnRepeatResult calnResult;
                    MeasUnit tempMeasUnit;
                    DateTime utcTime;

                    // There is no check list branch here; a function that is neither switch nor
                    // scale is read with the regular columns.
                    if (currentInstrFunc.IsSwitch())
                    {
                        Value swMaximumSetpoint = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWMAXIMUMSETPOINT", "SWMAXIMUMSETPOINTRESOL");
                        Value swMaximumResetpoint = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWMAXIMUMRESETPOINT", "SWMAXIMUMRESETPOINTRESOL");
                        Value swMaximumSetErr = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWMAXSETERR", "SWMAXSETERRRESOL");
                        Value swMaximumResetErr = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWMAXRESETERR", "SWMAXRESETERRRESOL");
                        Value swMeanSetErr = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWAVGSETERROR", "SWAVGSETERRORRESOL");
                        Value swMeanResetErr = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWAVGRESETERROR", "SWAVGRESETERRORRESOL");
                        Value swMeanSetpoint = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWAVERAGESETPOINT", "SWAVERAGESETPOINTRESOL");
                        Value swMeanResetpoint = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWAVERAGERESETPOINT", "SWAVERAGERESETPOINTRESOL");
                        Value swMinimumDeadband = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWMINIMUMDEADBAND", "SWMINIMUMDEADBANDRESOL");
                        Value swMaximumDeadband = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWMAXIMUMDEADBAND", "SWMAXIMUMDEADBANDRESOL");
                        Value swStdDevSetpoint = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWSTDDEVSETPOINT", "SWSTDDEVSETPOINTRESOL");
                        Value swStdDevResetpoint = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWSTDDEVRESETPOINT", "SWSTDDEVRESETPOINTRESOL");
                        Value swMeanDeadband = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWAVERAGEDEADBAND", "SWAVERAGEDEADBANDRESOL");
                        Value swStdDevDeadband = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWSTDDEVDEADBAND", "SWSTDDEVDEADBANDRESOL");
                        Value swMinimumSetpoint = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWMINIMUMSETPOINT", "SWMINIMUMSETPOINTRESOL");
                        Value swMinimumResetpoint = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWMINIMUMRESETPOINT", "SWMINIMUMRESETPOINTRESOL");
                        Value swMaximumPositiveSetErr = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWMAXPOSSETERR", "SWMAXPOSSETERRRESOL");
                        Value swMaximumNegativeSetErr = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWMAXNEGSETERR", "SWMAXNEGSETERRRESOL");
                        Value swMaximumPositiveResetErr = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWMAXPOSRESETERR", "SWMAXPOSRESETERRRESOL");
                        Value swMaximumNegativeResetErr = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWMAXNEGRESETERR", "SWMAXNEGRESETERRRESOL");
                        Value swStdDevOfGivenSetpoint = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWSTDDEVOFAVERAGESETPOINT", "SWSTDDEVOFAVGSETPOINTRESOL");
                        Value swStdDevOfGivenResetpoint = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWSTDDEVOFAVERAGERESETPOINT", "SWSTDDEVOFAVGRESETPOINTRESOL");
                        Value swStdDevOfGivenDeadband = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SWSTDDEVOFAVERAGEDEADBAND", "SWSTDDEVOFAVGDEADBANDRESOL");
                        bool incompleteCalibration = ReadDb.GetBool(dbReader, "INCOMPLETECALIBRATION");
                        Constants.AdditionalErrorStatuses additionalStatus = (Constants.AdditionalErrorStatuses)ReadDb.GetInt32(dbReader, "ADDITIONALERRORSTATUSCODE");
                        calnResult = new CalnRepeatResult(tempEventResult, swMaximumSetpoint, swMaximumResetpoint, swMaximumSetErr, swMaximumResetErr, swMeanSetErr, swMeanResetErr, swMeanSetpoint, swMeanResetpoint, swMinimumDeadband, swMaximumDeadband, swStdDevSetpoint, swStdDevResetpoint, swMeanDeadband, swStdDevDeadband, swMinimumSetpoint, swMinimumResetpoint, swMaximumPositiveSetErr, swMaximumNegativeSetErr, swMaximumPositiveResetErr, swMaximumNegativeResetErr, swStdDevOfGivenSetpoint, swStdDevOfGivenResetpoint, swStdDevOfGivenDeadband, incompleteCalibration, additionalStatus);
                    }
                    else if (currentInstrFunc.IsScale())
                    {
                        Value scaleMaxError = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "MAXERROR", "MAXERRORRESOL");
                        Value scaleAverageZeroError = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "AVERAGEZEROERROR", "AVERAGEZEROERRORRESOL");
                        Value scaleAverageSpanError = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "AVERAGESPANERROR", "AVERAGESPANERRORRESOL");
                        Value scaleMaximumHysteresis = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "MAXIMUMHYSTERESIS", "MAXIMUMHYSTERESISRESOL");
                        Value scaleMaximumNonlinearity = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "MAXIMUMNONLINEARITY", "MAXIMUMNONLINEARITYRESOL");
                        Value scaleRepeatability = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SCAREPEATABILITYSTDDEVIATION", "SCAREPEATABILITYSTDDEVRESOL");
                        Value scaleMinimumWeightStdDeviation = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SCAMINIMUMWEIGHTSTDDEVIATION", "SCAMINWEIGHTSTDDEVRESOL");
                        // As in GetEventRepeats, these two values take their resolutions from the
                        // procedure's scale limits, so the procedure must be a CalnProcedureScale.
                        Value scaleMinimumWeightUncertainty = new Value(ReadDb.GetDouble(dbReader, "SCAMINIMUMWEIGHTUNCERTAINTY"), ((CalnProcedureScale)tempEventResult.CalnProcedure).ScaleErrorLimits.RejectIfMinimumWeightUncertErrorResolution, tempEventResult.RoundAwayFromZero);
                        Value scaleUSP41Uncertainty = new Value(ReadDb.GetDouble(dbReader, "MAXERROR"), ((CalnProcedureScale)tempEventResult.CalnProcedure).ScaleErrorLimits.USP41RepeatabilityAccuracyLimitResolution, tempEventResult.RoundAwayFromZero);
                        Value scaleTheoreticalMinWeight = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SCATHEORETICALMINWEIGHT", "SCATHEORETICALMINWEIGHTRESOL");
                        Value scaleCalculatedMinWeight = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "SCACALCULATEDMINWEIGHT", "SCACALCULATEDMINWEIGHTRESOL");
                        bool incompleteCalibration = ReadDb.GetBool(dbReader, "INCOMPLETECALIBRATION");
                        Constants.AdditionalErrorStatuses additionalStatus = (Constants.AdditionalErrorStatuses)ReadDb.GetInt32(dbReader, "ADDITIONALERRORSTATUSCODE");
                        calnResult = new CalnRepeatResult(tempEventResult, scaleMaxError, scaleAverageZeroError, scaleAverageSpanError, scaleMaximumHysteresis, scaleMaximumNonlinearity, scaleRepeatability, scaleMinimumWeightStdDeviation, scaleMinimumWeightUncertainty, scaleUSP41Uncertainty, scaleTheoreticalMinWeight, scaleCalculatedMinWeight, incompleteCalibration, additionalStatus);
                    }
                    else
                    {
                        Value maximumError = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "MAXERROR", "MAXERRORRESOL");
                        Value averageZeroError = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "AVERAGEZEROERROR", "AVERAGEZEROERRORRESOL");
                        Value averageSpanError = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "AVERAGESPANERROR", "AVERAGESPANERRORRESOL");
                        Value maximumHysteresis = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "MAXIMUMHYSTERESIS", "MAXIMUMHYSTERESISRESOL");
                        Value maximumNonlinearity = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "MAXIMUMNONLINEARITY", "MAXIMUMNONLINEARITYRESOL");
                        bool incompleteCalibration = ReadDb.GetBool(dbReader, "INCOMPLETECALIBRATION");
                        Constants.AdditionalErrorStatuses additionalStatus = (Constants.AdditionalErrorStatuses)ReadDb.GetInt32(dbReader, "ADDITIONALERRORSTATUSCODE");
                        calnResult = new CalnRepeatResult(tempEventResult, maximumError, averageZeroError, averageSpanError, maximumHysteresis, maximumNonlinearity, incompleteCalibration, additionalStatus);
                    }

                    // The fields below match GetEventRepeats up to the technician IDs; uncertainty
                    // variables, user fields and the stored pass state are not read.
                    tempMeasUnit = default(MeasUnit);
                    calnResult.RepeatCode = ReadDb.GetInt32(dbReader, "CODE");
                    // Only 1 means as found; any other value means as left.
                    if (ReadDb.GetInt32(dbReader, "ASFOUND") == 1)
                    {
                        calnResult.CalnPhase = Constants.CalnPhases.AsFound;
                    }
                    else
                    {
                        calnResult.CalnPhase = Constants.CalnPhases.AsLeft;
                    }

                    calnResult.CalnTime = ReadDb.GetDateTime(dbReader, "REPEATTIME");
                    utcTime = ReadDb.GetDateTime(dbReader, "UTCTIME");
                    // The UTC offset is set only when a UTC time other than DateTime.MinValue is
                    // read, as in GetEventRepeats.
                    if (utcTime != DateTime.MinValue)
                    {
                        calnResult.CalnTimeUTCOffset = calnResult.CalnTime - utcTime;
                    }
                    calnResult.ShowDateOnly = ReadDb.GetBool(dbReader, "SHOWDATEONLY");
                    calnResult.RepeatNr = ReadDb.GetInt32(dbReader, "REPEATNO");
                    calnResult.TaskTime = ReadDb.GetDouble(dbReader, "WORKTIMEUSED");
                    calnResult.RepeatType = (Constants.RepeatTypes)ReadDb.GetInt32(dbReader, "REPEATTYPECODE");

                    // Environment values are read the same way as in GetEventRepeats.
                    Value envHumi = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "ENVHUMI", "ENVHUMIRESOL");
                    calnResult.EnviHumidity = new ValtaRa.QuantityValue(ValtaRa.Unit.Percent, envHumi);

                    tempMeasUnit = new MeasUnit(ReadDb.GetInt32(dbReader, "PRESSUNIT_QUANTITYCODE"), ReadDb.GetInt32(dbReader, "PRESSUNIT_SYSTEMCODE"), ReadDb.GetString(dbReader, "PRESSUNIT_SYMBOL"), ReadDb.GetDouble(dbReader, "PRESSUNIT_FACTOR"), ReadDb.GetDouble(dbReader, "PRESSUNIT_CONSTANT"), ReadDb.GetInt32(dbReader, "PRESSUNIT_REFERUNITCODE"));
                    Value envPressure = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "ENVPRESSURE", "ENVPRESSURERESOL");
                    calnResult.EnviPressure = new QuantityValue(tempMeasUnit, envPressure);

                    tempMeasUnit = new MeasUnit(ReadDb.GetInt32(dbReader, "TEMPUNIT_QUANTITYCODE"), ReadDb.GetInt32(dbReader, "TEMPUNIT_SYSTEMCODE"), ReadDb.GetString(dbReader, "TEMPUNIT_SYMBOL"), ReadDb.GetDouble(dbReader, "TEMPUNIT_FACTOR"), ReadDb.GetDouble(dbReader, "TEMPUNIT_CONSTANT"), ReadDb.GetInt32(dbReader, "TEMPUNIT_REFERUNITCODE"));
                    Value envTemp = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "ENVTEMP", "ENVTEMPRESOL");
                    calnResult.EnviTemp = new QuantityValue(tempMeasUnit, envTemp);

                    // If cleared DB, MeasUnit can be null
                    tempMeasUnit = calnResult.EnviTemp.Unit;
                    // The later temperatures take the unit of EnviTemp.
                    Value envTemp2 = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "ENVTEMPAFTER", "ENVTEMPAFTERRESOL");
                    calnResult.EnviTemp2 = new QuantityValue(tempMeasUnit, envTemp2);

                    Value devTemp = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "DEVTEMP", "DEVTEMPRESOL");
                    calnResult.InstruTemp = new QuantityValue(tempMeasUnit, devTemp);

                    Value iCalibTemp = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "ICALIBTEMP", "ICALIBTEMPRESOL");
                    calnResult.InCalibratorTemp = new QuantityValue(tempMeasUnit, iCalibTemp);

                    Value oCalibTemp = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "OCALIBTEMP", "OCALIBTEMPRESOL");
                    calnResult.OutCalibratorTemp = new QuantityValue(tempMeasUnit, oCalibTemp);

                    Value rJTemp = this.DbIOResult.GetResultPropertyAsValue(tempEventResult.RoundAwayFromZero, dbReader, "RJTEMP", "RJTEMPRESOL");
                    calnResult.RJTemp = new QuantityValue(tempMeasUnit, rJTemp);

                    calnResult.Technician = ReadDb.GetString(dbReader, "MADEBY");
                    calnResult.Technician2 = ReadDb.GetString(dbReader, "MADEBY2");
                    calnResult.TechnicianID = ReadDb.GetString(dbReader, "MADEBYUSERID");
                    calnResult.TechnicianID2 = ReadDb.GetString(dbReader, "MADEBYUSERID2");
                    // The note is left empty for trend results.
                    calnResult.CalNote = "";

                    // Repeats are added in the order the data set gives them.
                    tempEventResult.Repeats.Add(calnResult);
                }
                // The data set reader is closed before the next event.
                dbReader.Close();
                // Every event in the list gets a result, even when it has no repeats.
                retEventResultList.Add(tempEventResult);
            }
            // The list holds EventResult objects typed only as object, since it is an ArrayList.
            return retEventResultList;
        }

        /// <summary>
        /// Returns the approver names joined by "/", or an empty string when the read fails; the
        /// UTC approval time comes back through the out parameter.
        /// </summary>
        public string GetApprovalData(int eventCode, out DateTime? approvalTimeUtc, IDbConnection connection)
        {
            string strPreviousName, strPreviousId, approvalName, signatureBy;
            DateTime? approvalTime;

            // The third out argument receives the approver names from the full overload; the other
            // outputs are discarded.
            if (!GetApprovalData(eventCode, out approvalTime, out approvalTimeUtc, connection, out strPreviousName, out strPreviousId, out approvalName, out signatureBy)) return "";

            // This is the approver name string filled by the overload, not a separator.
            return strPreviousName;
        }

        /// <summary>
        /// Reads the signatures of an event, newest sign version first as the query sorts them, and
        /// splits them into approvers and other signers. Approved rows are taken while each version
        /// is exactly one below the one before; a gap of more than one stops the scan. For example,
        /// versions 3 approved, 2 approved and 1 not approved give "A/B" as approvers and "C" as
        /// signers, with the approval time from version 3.
        /// </summary>
        public bool GetApprovalData(int eventCode, out DateTime? approvalTime, out DateTime? approvalTimeUtc, IDbConnection connection, out string approvalBy, out string approvalByID, out string signatureBy, out string signatureByID)
        {
            IDataReader dbReader;

            // All outputs get empty or null values first, so they are set even when the read
            // fails.
            approvalBy = "";
            approvalByID = "";
            signatureBy = "";
            signatureByID = "";

            string strPreviousName = "";
            string strPreviousId = "";
            approvalTime = null;
            approvalTimeUtc = null;
            int signVersionNr = 0;
            bool isApproved = false;
            int previousSignVersionNr = 0;
            // This flag makes the approval times come from the first approved row only, which has
            // the highest version.
            bool bFilledtime = true;

            bool bSuccess = true;

            try
            {
                OleDbParameterCollection cmdSelectCalRepParameters;
                cmdSelectCalRepParameters = this.cmdGetApproval.Parameters;
                AldeNex.Helpers.ClearParameters(ref cmdSelectCalRepParameters);
                this.cmdGetApproval.Connection = connection as OleDbConnection;
                this.cmdGetApproval.Parameters["EVENTCODE"].Value = eventCode;
                // The rows come ordered by SIGNVERSION descending.
                dbReader = this.cmdGetApproval.ExecuteReader();

                // previousSignVersionNr starts at 0, which the first approved row uses to pass the
                // version check.
                while (dbReader.Read())
                {
                    signVersionNr = ReadDb.GetInt32(dbReader, "SIGNVERSION");
                    isApproved = ReadDb.GetBool(dbReader, "ISAPPROVED");

                    // A drop of more than one version ends the scan. For example, after version 5
                    // a row with version 3 stops it, while version 4 continues.
                    if (signVersionNr < previousSignVersionNr - 1)
                    {
                        break;
                    }
                    else if ((previousSignVersionNr == 0 || signVersionNr == previousSignVersionNr - 1) && isApproved)
                    {
                        // A row is taken as an approval when it is the first row read or exactly
                        // one version below the previous row; an approved row with the same
                        // version as the previous one is skipped.
                        approvalBy = approvalBy + strPreviousName + ReadDb.GetString(dbReader, "SIGNEDBYNAME");
                        // The ID string uses the same separator as the name string, so both gain
                        // "/" between entries from the second approver on.
                        approvalByID = approvalByID + strPreviousName + ReadDb.GetString(dbReader, "SIGNEDBYID");
                        // The separator is empty for the first approver and "/" from then on.
                        if (strPreviousName == "")
                        {
                            strPreviousName = "/";
                        }
                        if (bFilledtime)
                        {
                            // SpecifyKind only marks the stored values as local and UTC; it does
                            // not convert them.
                            approvalTime = DateTime.SpecifyKind(ReadDb.GetDateTime(dbReader, "SIGNTIME"), DateTimeKind.Local);
                            approvalTimeUtc = DateTime.SpecifyKind(ReadDb.GetDateTime(dbReader, "SIGNUTCTIME"), DateTimeKind.Utc);
                            bFilledtime = false;
                        }
                    }
                    else if (!isApproved)
                    {
                        // Unapproved rows are collected as signers with their own separator,
                        // whatever their version.
                        signatureBy = signatureBy + strPreviousId + ReadDb.GetString(dbReader, "SIGNEDBYNAME");
                        signatureByID = signatureByID + strPreviousId + ReadDb.GetString(dbReader, "SIGNEDBYID");
                        if (strPreviousId == "")
                        {
                            strPreviousId = "/";
                        }
                    }
                    // The version of every row read, approved or not, becomes the reference for
                    // the next row.
                    previousSignVersionNr = signVersionNr;
                }
                dbReader.Close();
            }
            catch
            {
                // Any failure in opening or reading gives false, with the outputs holding whatever
                // was filled so far.
                bSuccess = false;
            }

            // true means the rows were read without an exception, even if none were found.
            return bSuccess;
        }

        /// <summary>
        /// Returns every signature of the event as a SignatureDto, in the query's order of sign
        /// version descending. Unlike GetApprovalData, no rows are filtered and failures are
        /// rethrown.
        /// </summary>
        public List<SignatureDto> GetSignaturesByEventCode(int eventCode, IDbConnection connection)
        {
            try
            {
                OleDbParameterCollection cmdSelectCalRepParameters;
                cmdSelectCalRepParameters = this.cmdGetApproval.Parameters;
                AldeNex.Helpers.ClearParameters(ref cmdSelectCalRepParameters);
                // The direct cast throws when the connection is not an OleDbConnection, and that
                // exception is wrapped below like any other.
                this.cmdGetApproval.Connection = (OleDbConnection)connection;
                this.cmdGetApproval.Parameters["EVENTCODE"].Value = eventCode;

                var signatureDtos = new List<SignatureDto>();
                // The using block closes the reader even when mapping a row throws.
                using (var dbReader = this.cmdGetApproval.ExecuteReader())
                {
                    while (dbReader.Read())
                    {
                        // The times are marked local and UTC without conversion, and STATUS is the
                        // value joined from SIGNSTATUS.
                        signatureDtos.Add(new SignatureDto
                        {
                            Id = ReadDb.GetString(dbReader, "SIGNEDBYID"),
                            Name = ReadDb.GetString(dbReader, "SIGNEDBYNAME"),
                            SignatureTime = DateTime.SpecifyKind(ReadDb.GetDateTime(dbReader, "SIGNTIME"), DateTimeKind.Local),
                            SignatureTimeUtc = DateTime.SpecifyKind(ReadDb.GetDateTime(dbReader, "SIGNUTCTIME"), DateTimeKind.Utc),
                            IsApproved = ReadDb.GetBool(dbReader, "ISAPPROVED"),
                            Status = ReadDb.GetString(dbReader, "STATUS")
                        });
                    }
                }

                return signatureDtos;
            }
            catch (Exception ex)
            {
                // Any failure is rethrown as a new exception that names the event code and keeps
                // the original as its inner exception.
                throw new Exception($"Could not get event signatures for event with event code: {eventCode}.", ex);
            }
            
        }
    }
}
